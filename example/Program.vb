Imports System.Windows.Forms
Imports Act.Framework
Imports Act.UI

''' <summary>
''' Does the host's part: opens the database folder named on the command line, creates the host
''' window, loads the plug-in and runs the window until it is closed.
''' </summary>
Module Program
    Sub Main(ByVal args As String())
        Dim host As New ActApplication(New ActFramework(args(0)))
        Dim plugin As New Act7Counter.Plugin()
        plugin.OnLoad(host)
        Application.Run(host)
        plugin.OnUnLoad()
    End Sub
End Module
