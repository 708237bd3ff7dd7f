Imports System
Imports System.Windows.Forms
Imports Act.UI
Imports act.Framework

''' <summary>
''' Adds two toolbar buttons to a host application, one on the contact detail toolbar and one on the
''' company detail toolbar, and checks a license key from an XML file. Plugin creates an ActManager
''' on load. It adds the buttons whenever the current view changes and removes them before logoff.
''' Each click first compares the key's major version with the host version that ActManager reports,
''' then shows formMain modally with a company flag. Licenser splits the key's hex fields into
''' LicKeyData, rebuilds the expected key from the names and those fields, and compares the two.
''' </summary>
Public Enum enumActVersion
	German = 0
	US = 1
	Dutch = 2
	Spanish = 3
	French = 4
End Enum

Public Enum enumNames
	ContactDetailView
	ContactDetailToolBar
	ContactListView
	ContactListToolBar
	GroupDetailView
	GroupDetailToolBar
	GroupListView
	GroupListToolBar
	CompanyDetailView
	CompanyDetailToolBar
	CompanyListView
	CompanyListToolBar
	OpportunityToolBar
	OpportunityView
	TaskView
	CalendarView
End Enum

Public Enum enumPath
	Attachments
	Backup
	Layouts
	Queries
	Reports
	Templates
	PAD
	InstallPath
End Enum

Public Class Plugin : Implements IPlugin

	''' <summary>
	''' WithEvents lets the Handles clauses below receive BeforeLogoff and CurrentViewChanged from
	''' the application assigned in OnLoad.
	''' </summary>
	Private WithEvents _App As ActApplication

	Private AM As ActManager

	Private FirstTime As Boolean = True

	Public Sub OnLoad(ByVal actApp As Act.UI.ActApplication) Implements Act.UI.IPlugin.OnLoad
		' Hier den Einstiegspunkt der Erweiterung implementieren.
		_App=actApp
		AM = New ActManager(actApp)
	End Sub

	Public Sub OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad
		' Hier den Ausstiegspunkt der Erweiterung implementieren.
	End Sub

	Public Sub ActApp_AfterLogon(ByVal sender As Object, ByVal e As System.EventArgs)
	End Sub

	Public Sub ButtonClick(ByVal Text As String)
		If AM.ActVersion >= 11 AndAlso AM.gLicenser.Licensed Then
			' Revokes a license whose key is older than the running host. With host 15 and key 14,
			' the second clause matches. With host 21 and key 20, no clause matches and the
			' license stays. The revocation is written into the shared licenser, so later clicks
			' see it too.
			If (AM.gLicenser.KeyData.VersionMajor < AM.ActVersion And AM.gLicenser.KeyData.VersionMajor < 11) Or (AM.ActVersion >= 15 And AM.gLicenser.KeyData.VersionMajor < 15) Or (AM.ActVersion >= 19 And AM.gLicenser.KeyData.VersionMajor < 19) Or (AM.ActVersion >= 21 And AM.gLicenser.KeyData.VersionMajor < 20) Then
				AM.gLicenser.Licensed = false
				AM.gLicenser.KeyNotValid = true
			End If
		End if
		Dim contactForm As New formMain(AM, false)
		contactForm.ShowDialog(Form.ActiveForm)
	End Sub

	Public Sub ButtonCompanyClick(ByVal Text As String)
		If AM.ActVersion >= 11 AndAlso AM.gLicenser.Licensed Then
			' Same version rule as ButtonClick, applied before opening the company variant of
			' formMain.
			If (AM.gLicenser.KeyData.VersionMajor < AM.ActVersion And AM.gLicenser.KeyData.VersionMajor < 11) Or (AM.ActVersion >= 15 And AM.gLicenser.KeyData.VersionMajor < 15) Or (AM.ActVersion >= 19 And AM.gLicenser.KeyData.VersionMajor < 19) Or (AM.ActVersion >= 21 And AM.gLicenser.KeyData.VersionMajor < 20) Then
				AM.gLicenser.Licensed = false
				AM.gLicenser.KeyNotValid = true
			End If
		End if
		Dim companyForm As New formMain(AM, true)
		companyForm.ShowDialog(Form.ActiveForm)
	End Sub

	Private Sub _App_BeforeLogoff(ByVal sender As Object, ByVal e As System.EventArgs) Handles _App.BeforeLogoff
		' Uses the same toolbar names and button keys as AddButton, so the next view change after
		' logon adds the buttons again.
		AM.RemoveButton(AM.ActNames(enumNames.ContactDetailToolBar),"ActCounter")
		AM.RemoveButton(AM.ActNames(enumNames.CompanyDetailToolBar),"ActCompanyCounter")
	End Sub

	Private Sub _App_CurrentViewChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _App.CurrentViewChanged
		Try
			' FirstTime forces both adds on the first view change even if ButtonExists reports
			' true. If anything throws, FirstTime stays true and the adds are retried on the next
			' view change.
			If AM.ButtonExists(AM.ActNames(enumNames.ContactDetailToolBar),"ActCounter") = False  or FirstTime then
				AM.AddButton(AM.ActNames(enumNames.ContactDetailToolBar),"ActCounter", "ActCounter", "ActCounter", AM.GetIconFromRessource("ActCounter.ico"), AddressOf ButtonClick)
			End If
			If AM.ButtonExists(AM.ActNames(enumNames.CompanyDetailToolBar),"ActCompanyCounter") = False  or FirstTime then
				AM.AddButton(AM.ActNames(enumNames.CompanyDetailToolBar),"ActCompanyCounter", "ActCounter", "ActCounter", AM.GetIconFromRessource("ActCounter.ico"), AddressOf ButtonCompanyClick)
			End If
			FirstTime = false
		Catch ex As Exception
		End Try
	End Sub
End Class

Public Class Licenser

	Private _ProductID As Int32
	Private _KeyFileName As String
	Private _Licensed as Boolean = false
	Private _KeyData As LicKeyData
	''' <summary>
	''' A year of 1900 means no trial limit, and IsTrialLimited tests only the year.
	''' </summary>
	Private _TrialLimitDate As Date = New Date(1900, 1, 1)
	Public KeyNotValid As Boolean = false

	Public ReadOnly Property KeyData() As LicKeyData
		Get
			Return _KeyData
		End Get
	End Property

	Public ReadOnly Property IsTrialLimited() As Boolean
		Get
			Return (_TrialLimitDate.Year<>1900)
		End Get
	End Property

	Public ReadOnly Property IsTrialOver() As Boolean
		Get
			If IsTrialLimited() Then
				' The trial stays valid for the whole limit day and ends at midnight after it.
				Return (Now() >= _TrialLimitDate.AddDays(1))
			Else
				Return False
			End If
		End Get
	End Property

	Public Property Licensed() As Boolean
		Get
			If IsTrialLimited Then
				' A time-limited key counts only while it has not expired and the key itself
				' validated.
				If (Not IsTrialOver() And _Licensed) Then
					Return True
				Else
					Return False
				End If
			Else
				Return _Licensed
			End If
		End Get
		Set(ByVal value As Boolean)
			' Writes the raw flag, and the trial check still applies when Licensed is read.
			_Licensed = value
		End Set
	End Property

	Public Sub New(ByVal ProductID As Int32)
		_ProductID=ProductID
		_KeyFileName=""
		Validate()
	End Sub

	Public Sub New(ByVal ProductID As Int32, ByVal KeyFileName As String)
		_ProductID=ProductID
		_KeyFileName=KeyFileName
		Validate()
	End Sub

	Private Sub Validate()
		Load(_KeyFileName)
		Try
			If _KeyData.Name3.Trim().EndsWith("----time-limited----") Then
				Dim strDATE As String = _KeyData.Name3.Trim().Replace("----time-limited----", "")
				' Expects the day at characters 0-1, the month at 3-4 and the year at 6-9. The
				' separators are ignored. A bad value throws and is swallowed, so no trial limit
				' is set.
				If strDATE.Length = 10 Then
					_TrialLimitDate = New Date(CType(strDATE.Substring(6, 4),Integer), CType(strDATE.Substring(3, 2),Integer), CType(strDATE.Substring(0, 2),Integer))
				End If
			End If
		Catch ex As Exception
		End Try
	End Sub

	Private Function Load(ByVal strFileName As String) As Boolean
		Dim ReturnValue As Boolean = True
		Dim Doc As New System.Xml.XmlDocument()
		' Stops the parser from fetching external resources that the key file references.
		Doc.XmlResolver = Nothing
		Try
			'XML Datei laden und durchlaufen
			Doc.Load(strFileName)
			' Only a top-level license element is read, and its child names match
			' case-sensitively. A repeated child overwrites the earlier value.
			For Each NODE As System.Xml.XmlNode In Doc.ChildNodes
				If (NODE.NodeType = System.Xml.XmlNodeType.Element) AndAlso NODE.Name.Equals("license") Then
					For Each NODE2 As System.Xml.XmlNode In NODE.ChildNodes
						If (NODE2.NodeType = System.Xml.XmlNodeType.Element) Then
							If NODE2.Name.Equals("name1") Then
								_KeyData.Name1 = NODE2.InnerText
							ElseIf NODE2.Name.Equals("name2") Then
								_KeyData.Name2 = NODE2.InnerText
							ElseIf NODE2.Name.Equals("name3") Then
								_KeyData.Name3 = NODE2.InnerText
								' OrgName3 keeps the raw text. Name3 gets the trial marker that
								' Validate looks for, and the hash uses the rewritten Name3.
								_KeyData.OrgName3 = _KeyData.Name3
								If _KeyData.Name3.StartsWith("Full Demo until : ") Then
									_KeyData.Name3 = _KeyData.Name3.Replace("Full Demo until : ","").Trim() & "----time-limited----"
								End If
							ElseIf NODE2.Name.Equals("regkey") Then
								_KeyData.Key = NODE2.InnerText
							End If
						End If
					Next
				End If
			Next
		Catch ex As Exception
			ReturnValue = False
		End Try
		' Runs even when loading failed. Missing parts then become zeros, and a Nothing name makes
		' the hash throw, which leaves the key unlicensed.
		GetDataFromKey()
		ValidateKey()
		Return ReturnValue
	End Function

	Private Sub ValidateKey()
		_Licensed = False
		Try
			If _KeyData.ProductID = _ProductID Then
				' Compares the first 15 characters, ignoring case. That covers the hash, the
				' product ID and the license block. The version digits after position 15 are not
				' compared directly but feed into the hash.
				If string.Compare(GetKeyFromData(),0,_KeyData.Key,0,15,true) = 0 then
					_Licensed = true
				End If
			End If
		Catch ex As Exception
		End Try
	End Sub

	Private Sub GetDataFromKey()
		Dim TmpHex As String
		Try
			' Reads the key by character position: product ID at 5-6, licenses and serial at 7-8
			' and 10-13, version at 15-18. Position 9 is the dash that GetKeyFromData inserts.
			TmpHex = _KeyData.Key.Substring(5,2)
			_KeyData.ProductID = Convert.ToInt32(TmpHex, 16)
		Catch ex As Exception
			_KeyData.ProductID = 0
		End Try
		Try
			TmpHex = _KeyData.Key.Substring(7,2) & _KeyData.Key.Substring(10,4)
			_KeyData.Licenses = Convert.ToInt32(TmpHex, 16)
		Catch ex As Exception
			_KeyData.Licenses = 0
		End Try
		' Hex 0F4240 is 1000000, which gives Licenses 10 and Serial 0.
		_KeyData.Serial = _KeyData.Licenses Mod 100000
		_KeyData.Licenses \= 100000
		Try
			TmpHex = _KeyData.Key.Substring(15,4)
			_KeyData.VersionMajor = Convert.ToInt32(TmpHex, 16)
		Catch ex As Exception
			_KeyData.VersionMajor = 0
		End Try
		' Hex 2AFD is 11005, which gives major 11 and minor 5.
		_KeyData.VersionMinor = _KeyData.VersionMajor Mod 1000
		_KeyData.VersionMajor \= 1000
	End Sub

	Private Function GetKeyFromData() As String
		Dim LicPartHex As Int32 = (_KeyData.Licenses * 100000) + _KeyData.Serial
		Dim VerPartHex As Int32 = (_KeyData.VersionMajor * 1000) + _KeyData.VersionMinor
		' Builds four hash digits, a dash, two product digits and six license digits, with a dash
		' inserted at index 9. A final dash and four version digits follow, so the layout matches
		' the positions GetDataFromKey reads.
		Return (CalcNameHash() & "-" & _KeyData.ProductID.ToString("X2") & LicPartHex.ToString("X6")).Insert(9,"-") & "-" & VerPartHex.ToString("X4")
	End Function

	Private Function CalcNameHash() As String
		Dim I As Integer
		Dim iA As Integer
		Dim iB As Integer
		Dim iC As Integer
		Dim iNP1 As Integer
		Dim iNP2 As Integer
		iC = _KeyData.ProductID Xor
		 (_KeyData.Serial \ (_KeyData.Licenses + 10)) Xor
		 ((_KeyData.VersionMajor * 1000 + _KeyData.VersionMinor) \ 10)
		' Name1 is padded to 90 characters, and Name2 and Name3 are inserted at 30 and 60. If
		' Name1 is longer than 30 characters, the inserts land inside its text. Only the first 90
		' characters are hashed.
		Dim strA As String = _KeyData.Name1.PadRight(90," "c)
		strA = strA.Insert(30,_KeyData.Name2)
		strA = strA.Insert(60,_KeyData.Name3)
		For I = 0 To 44
			iNP1 = Convert.ToInt32(strA.Chars(2 * I))
			iNP2 = Convert.ToInt32(strA.Chars(2 * I + 1))
			iA = (iNP1 And &HFF)
			iB = (iNP2 And &HFF)
			' Multiplies the low bytes of each character pair and XORs the product into the seed.
			' The products stay below 65536, so the hash keeps four hex digits.
			iC = iC Xor (iA * iB)
		Next
		Return iC.ToString("X4")
	End Function

End Class

''' <summary>
''' Because this is a value type, Licenser.KeyData hands callers a copy, and changing its fields
''' does not alter the licenser.
''' </summary>
Public Structure LicKeyData
	dim Name1 As String
	dim Name2 As String
	dim Name3 As String
	dim OrgName3 As String
	dim Key As String
	dim ProductID As Int32
	dim Licenses As Int32
	dim Serial As Int32
	dim VersionMajor As Int32
	dim VersionMinor as Int32
End Structure
