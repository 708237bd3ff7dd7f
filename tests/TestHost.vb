Imports System.Reflection
Imports Act.Framework
Imports Act.UI

''' <summary>
''' The host window, shown, on a small database in a folder of its own, with an ActManager whose
''' settings go to an INI file there; and helpers that answer the windows a test opens.
''' </summary>
Public Class TestHost
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public ReadOnly Host As ActApplication
    Public ReadOnly AM As ActManager
    Public ReadOnly IniFile As String = Path.Combine(Folder, "ActCounter.ini")

    Public Sub New()
        Directory.CreateDirectory(Folder)
        File.WriteAllLines(Path.Combine(Folder, "contacts.txt"), {"Name" & vbTab & "CustomerNo", "Anna" & vbTab, "Ben" & vbTab & "K12-B3", "Clara" & vbTab})
        File.WriteAllLines(Path.Combine(Folder, "companies.txt"), {"Name" & vbTab & "AccountNo", "Nordlicht" & vbTab, "Carter" & vbTab & "7", "Sol" & vbTab})
        Host = New ActApplication(New ActFramework(Folder))
        Host.Show()
        AM = New ActManager(Host)
        AM.Config = New Config(AM, IniFile)
    End Sub

    ''' <summary>The plug-in, loaded as the host loads it, with its settings in this folder.</summary>
    Public Function LoadPlugin() As Plugin
        Dim plugin As New Plugin()
        plugin.OnLoad(Host)
        PluginManager(plugin).Config = New Config(AM, IniFile)
        Return plugin
    End Function

    Public Shared Function PluginManager(ByVal plugin As Plugin) As ActManager
        Return CType(GetType(Plugin).GetField("AM", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(plugin), ActManager)
    End Function

    ''' <summary>The second field of each record of a database file, as saved.</summary>
    Public Function Saved(ByVal fileName As String) As String
        Return String.Join(",", File.ReadAllLines(Path.Combine(Folder, fileName)).Skip(1).Select(Function(l) l.Split(ControlChars.Tab)(1)))
    End Function

    Public Function OpenDialog(ByVal isCompany As Boolean) As formMain
        Dim form As New formMain(AM, isCompany)
        form.Show()
        Return form
    End Function

    Public Shared Function Find(Of T As Control)(ByVal form As Control, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Runs action; each window that match finds while it runs goes to handle, which
    ''' must close it. Returns whether there was one.</summary>
    Public Shared Function WhileShown(ByVal action As Action, ByVal match As Func(Of Form, Boolean), ByVal handle As Action(Of Form)) As Boolean
        Dim failure As Exception = Nothing
        Dim seen As New List(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim form As Form = Windows.Forms.Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso match(f) AndAlso Not seen.Contains(f))
                                   If form Is Nothing Then Return
                                   seen.Add(form)
                                   Try
                                       handle(form)
                                   Catch ex As Exception
                                       failure = ex
                                       form.Close()
                                   End Try
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Return seen.Any()
    End Function

    ''' <summary>Runs action and answers the message boxes it shows; gives back the last one's
    ''' message, or Nothing when there was none.</summary>
    Public Shared Function Answer(ByVal result As DialogResult, ByVal action As Action) As String
        Dim message As String = Nothing
        WhileShown(action, Function(f) f.GetType().Name = "MessageBoxForm",
                   Sub(box)
                       message = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                       box.DialogResult = result
                   End Sub)
        Return message
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Dispose()
        Directory.Delete(Folder, True)
    End Sub
End Class
