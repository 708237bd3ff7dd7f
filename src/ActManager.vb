Imports System.IO
Imports Act.UI
Imports Act.Framework

''' <summary>
''' The plug-in's link to the host: its framework, current records, language, version and detail
''' toolbars. It also holds the licence (key file ActCounter.key) and the settings (INI file
''' ActCounter.ini), both beside the plug-in's DLL.
''' </summary>
Public Class ActManager

	Public Delegate Sub ButtonClickHandler(ByVal Text As String)

	Private Const ProductID As Int32 = 7
	Private _App As ActApplication
	Public gLicenser As Licenser
	Public Config As Config

	Public Sub New(ByVal actApp As ActApplication)
		_App = actApp
		Dim Folder As String = Path.GetDirectoryName(GetType(ActManager).Assembly.Location)
		gLicenser = New Licenser(ProductID, Path.Combine(Folder, "ActCounter.key"))
		Config = New Config(Me, Path.Combine(Folder, "ActCounter.ini"))
	End Sub

	Public ReadOnly Property ActVersion() As Integer
		Get
			Return _App.Version
		End Get
	End Property

	Public ReadOnly Property AppFramework() As ActFramework
		Get
			Return _App.ActFramework
		End Get
	End Property

	''' <summary>The current contact and company and the current lookups.</summary>
	Public ReadOnly Property AppState() As ActApplication
		Get
			Return _App
		End Get
	End Property

	Public Function GetLanguage() As Act.Framework.Application.ApplicationLanguage
		Return _App.ApplicationLanguage
	End Function

	Public Sub RefreshCurrentView()
		_App.RefreshCurrentView()
	End Sub

	''' <summary>The host's name of a view or toolbar.</summary>
	Public Function ActNames(ByVal Name As enumNames) As String
		Return Name.ToString()
	End Function

	''' <summary>Puts a button on the named toolbar; its click calls Handler with the button's text.</summary>
	Public Sub AddButton(ByVal ToolBarName As String, ByVal ButtonName As String, ByVal Text As String, ByVal ToolTip As String, ByVal Icon As Icon, ByVal Handler As ButtonClickHandler)
		Dim Button As New ToolStripButton(Text, Icon.ToBitmap()) With {.Name = ButtonName, .ToolTipText = ToolTip}
		AddHandler Button.Click, Sub(sender, e) Handler(Button.Text)
		_App.GetToolBar(ToolBarName).Items.Add(Button)
	End Sub

	Public Function ButtonExists(ByVal ToolBarName As String, ByVal ButtonName As String) As Boolean
		Return _App.GetToolBar(ToolBarName).Items.ContainsKey(ButtonName)
	End Function

	Public Sub RemoveButton(ByVal ToolBarName As String, ByVal ButtonName As String)
		_App.GetToolBar(ToolBarName).Items.RemoveByKey(ButtonName)
	End Sub

	''' <summary>An icon embedded in the plug-in under its file name.</summary>
	Public Function GetIconFromRessource(ByVal Name As String) As Icon
		Return New Icon(GetType(ActManager).Assembly.GetManifestResourceStream("Act7Counter." & Name))
	End Function

	''' <summary>Value, or DefaultValue where Value is Nothing or DBNull.</summary>
	Public Function NZ(ByVal Value As Object, ByVal DefaultValue As Object) As Object
		If Value Is Nothing OrElse IsDBNull(Value) Then
			Return DefaultValue
		End If
		Return Value
	End Function

	Public Sub Log(ByVal Text As String)
		Trace.WriteLine(Text, "ActCounter")
	End Sub
End Class
