' Writes a running number into a chosen field of Act contacts or companies, built as prefix, then
' the counter (optionally zero-padded), then suffix. IsCompany, fixed by the constructor, decides
' for the whole form whether contacts or companies are used: which fields are listed, which config
' values are read and written, which records are processed and which labels are shown. On load,
' saved settings from AM.Config fill the controls, and every change to them rebuilds an eleven-row
' preview in DT. The start button walks the chosen records, writing and advancing the counter, and
' leaves the next unused value in the start spinner. A second button scans the current lookup for
' the highest number in the field and sets the start value to the next step; that scan and closing
' the form both save the controls back to the config.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Shared.Collections

Public Class formMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assigned only by the two-argument constructor, while Load and every handler dereference it,
    ''' so the form has to be created through that constructor.
    ''' </summary>
    Private AM As ActManager
    ''' <summary>
    ''' Backs the preview grid. Its single string column is added in Load, and CreatePreview
    ''' addresses that column by index 0, so the column's name does not matter.
    ''' </summary>
    Private DT As New DataTable
    ''' <summary>
    ''' Chooses between the company and contact branches in Load, InitGUI, cmdStart_Click,
    ''' cmdGetMax_Click and SaveAll.
    ''' </summary>
    Private IsCompany As Boolean

    ''' <summary>
    ''' Parameterless constructor for the designer. It leaves AM unset, so a form built this way
    ''' fails as soon as Load runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stores the Act manager and the company/contact choice before Load runs, because Load reads
    ''' both immediately.
    ''' </summary>
    Public Sub New(ByVal ActManager As ActManager, ByVal IsCompany As Boolean)
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Initialisierungen nach dem Aufruf InitializeComponent() hinzufügen
        AM = ActManager
        Me.IsCompany = IsCompany
    End Sub

    ''' <summary>
    ''' The digit count only matters when padding is on, so its spinner and label follow the
    ''' checkbox, and the preview is rebuilt to show the change.
    ''' </summary>
    Private Sub chkLeadingZeros_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLeadingZeros.CheckedChanged
        Me.spinDigits.Enabled = Me.chkLeadingZeros.Checked
        Me.lblstellig.Enabled = Me.chkLeadingZeros.Checked
        CreatePreview()
    End Sub
    ''' <summary>
    ''' Rebuilds the eleven preview rows from the current prefix, start, interval, digits and
    ''' suffix, using the same formatting as cmdStart_Click so the preview matches what will be
    ''' written. The Catch swallows every exception; if this runs before Load has added the column,
    ''' the write to DataRow(0) fails quietly here.
    ''' </summary>
    Private Sub CreatePreview()
        Try
            ' The spinner values are converted implicitly into Long and Integer, so the counter
            ' cannot go below whole-number precision.
            Dim dynval As Long = Me.spinStartValue.Value
            Dim DataRow As DataRow
            Dim myInterval As Integer = Me.spinInterval.Value
            Dim PreviewValue As String
            Dim i As Integer
            Dim zeroString As String
            ' Clears the old rows first, so each rebuild replaces the preview instead of adding to
            ' it.
            DT.Clear()

            ' Builds a format mask of one "0" per digit. For example, 4 digits give "0000", and
            ' Format(7, "0000") yields "0007". A number longer than the mask is not cut:
            ' Format(12345, "0000") yields "12345".
            zeroString = ""
            For i = 1 To Me.spinDigits.Value
                zeroString = zeroString & "0"
            Next
            'Eine kleine Vorschau der kommenden Nummern
            For i = 0 To 10
                ' The loop runs for i from 0 to 10, giving eleven rows one interval apart. For
                ' example, prefix "A-", start 7, interval 5, 3 digits and suffix "/x" give
                ' "A-007/x", "A-012/x", and so on up to "A-057/x".
                PreviewValue = Me.txtPrefix.Text
                If Me.chkLeadingZeros.Checked Then
                    PreviewValue = PreviewValue & Format(dynval, zeroString)
                Else
                    PreviewValue = PreviewValue & CStr(dynval)
                End If
                PreviewValue = PreviewValue & Me.txtSuffix.Text
                ' The counter advances after the value is formatted, so the first row always shows
                ' the start value itself.
                dynval += myInterval
                DataRow = DT.NewRow
                DataRow(0) = PreviewValue
                DT.Rows.Add(DataRow)
            Next
        Catch Ex As Exception
            'Während den UI Änderungen tritt ab und zu ein Fehler falsches Format auf. Ignorieren mit bedacht!
        End Try
    End Sub


    ''' <summary>
    ''' The order of steps matters here. The preview column must exist before CreatePreview writes
    ''' to it, and the combo must be filled before InitGUI selects the saved field in it.
    ''' </summary>
    Private Sub formMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' DataTable für Vorschau
        If AM.GetLanguage = Act.Framework.Application.ApplicationLanguage.German Then
            ' The language changes only the column header, because CreatePreview writes by index.
            DT.Columns.Add("Vorschau", GetType(String))
        Else
            DT.Columns.Add("Preview", GetType(String))
        End If
        Grid.DataSource = DT
        Grid.DataMember = DT.TableName
        Grid.RetrieveStructure()
        ' Fills the preview with the designer defaults. InitGUI later sets the controls to the
        ' saved values, and their change handlers rebuild the preview whenever a value actually
        ' changes.
        CreatePreview()

        If IsCompany Then
            'Firmenfelder Holen und Combo füllen
            Dim myFields() As CompanyFieldDescriptor = AM.AppFramework.Companies.GetCompanyFieldDescriptors()
            For Each myFieldDescriptor As CompanyFieldDescriptor In myFields
                comboActField.Items.Add(myFieldDescriptor.DisplayName, myFieldDescriptor.Name)
            Next
        Else
            'Kontaktfelder Holen und Combo füllen
            Dim myFields() As ContactFieldDescriptor = AM.AppFramework.Contacts.GetContactFieldDescriptors()
            For Each myFieldDescriptor As ContactFieldDescriptor In myFields
                comboActField.Items.Add(myFieldDescriptor.DisplayName, myFieldDescriptor.Name)
            Next
        End If
        'Autocomplete Einstellen
        comboActField.AutoComplete = True
        comboActField.Sorted = True

        ' An unlicensed copy marks the title and disables only the write button; the maximum scan
        ' stays available.
        If AM.gLicenser.Licensed = False Then
            Me.Text = Me.Text & " (Demo)"
            cmdStart.Enabled = False
        End If

        ' Only German replaces these texts. For any other language the designer's texts stay,
        ' apart from the two company options set below.
        If AM.GetLanguage = Act.Framework.Application.ApplicationLanguage.German Then
            Label2.Text = "Startwert :"
            Label5.Text = "Act Feld :"
            lblstellig.Text = "stellig"
            chkCountFullFields.Text = "Auch bei vollem Feld zählen "
            chkOnlyEmpty.Text = "Nur leere Felder beschreiben"
            chkLeadingZeros.Text = "Mit führenden Nullen füllen"
            Label4.Text = "Intervall :"
            optCurrentContact.Text = "Aktueller Kontakt"
            optAllContacts.Text = "Alle Kontakte"
            optCurrentLookup.Text = "Aktuelle Suche"
        End If

        ' The option buttons are named for contacts, so in company mode only their captions
        ' change. They keep their meaning as current record, all records, or current lookup.
        If IsCompany Then
            If AM.GetLanguage = Act.Framework.Application.ApplicationLanguage.German Then
                optCurrentContact.Text = "Aktuelle Firma"
                optAllContacts.Text = "Alle Firmen"
            Else
                optCurrentContact.Text = "Current company"
                optAllContacts.Text = "All companies"
            End If
        End If

        InitGUI()
    End Sub

    ''' <summary>
    ''' Reads the stored settings and loads them into the controls, mirroring SaveAll. Contacts and
    ''' companies keep separate sets of values.
    ''' </summary>
    Private Sub InitGUI()
        AM.Config.ReadConfig()
        If IsCompany Then
            txtPrefix.Text = AM.Config.CompanyPrefix
            txtSuffix.Text = AM.Config.CompanySuffix
            spinInterval.Value = AM.Config.CompanyInterval
            spinStartValue.Value = AM.Config.CompanyStartValue
            chkLeadingZeros.Checked = AM.Config.CompanyLeadingZeros
            chkOnlyEmpty.Checked = AM.Config.CompanyOnlyEmpty
            chkCountFullFields.Checked = AM.Config.CompanyCountFullFields
            spinDigits.Value = AM.Config.CompanyDigits
            ' This selects an item only if the stored name matches a Name that Load added to the
            ' combo.
            comboActField.SelectedValue = AM.Config.CompanyActField
            ' The code 0 selects current lookup, 1 selects the current record and 2 selects all
            ' records. Any other value leaves the option buttons as the designer set them.
            Select Case AM.Config.CompanyWhichContacts
                Case 0
                    optCurrentLookup.Checked = True
                Case 1
                    optCurrentContact.Checked = True
                Case 2
                    optAllContacts.Checked = True
            End Select
        Else
            txtPrefix.Text = AM.Config.Prefix
            txtSuffix.Text = AM.Config.Suffix
            spinInterval.Value = AM.Config.Interval
            spinStartValue.Value = AM.Config.StartValue
            chkLeadingZeros.Checked = AM.Config.LeadingZeros
            chkOnlyEmpty.Checked = AM.Config.OnlyEmpty
            chkCountFullFields.Checked = AM.Config.CountFullFields
            spinDigits.Value = AM.Config.Digits
            comboActField.SelectedValue = AM.Config.ActField
            Select Case AM.Config.WhichContacts
                Case 0
                    optCurrentLookup.Checked = True
                Case 1
                    optCurrentContact.Checked = True
                Case 2
                    optAllContacts.Checked = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' This and the following text and spinner handlers all rebuild the preview, so it always
    ''' reflects the current settings.
    ''' </summary>
    Private Sub txtPrefix_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrefix.TextChanged
        CreatePreview()
    End Sub

    Private Sub spinInterval_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spinInterval.ValueChanged
        CreatePreview()
    End Sub

    Private Sub spinDigits_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spinDigits.ValueChanged
        CreatePreview()
    End Sub

    Private Sub txtSuffix_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSuffix.TextChanged
        CreatePreview()
    End Sub

    Private Sub spinStartValue_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spinStartValue.ValueChanged
        CreatePreview()
    End Sub


    ''' <summary>
    ''' Counting skipped full fields only has an effect when non-empty fields are being skipped, so
    ''' that option is enabled only when "only empty" is checked.
    ''' </summary>
    Private Sub chkOnlyEmpty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOnlyEmpty.CheckedChanged
        Me.chkCountFullFields.Enabled = Me.chkOnlyEmpty.Checked
    End Sub


    ''' <summary>
    ''' Both branches follow the same steps: pick the records, then format each value, write it and
    ''' advance the counter. They differ in the record types used and in the current-lookup
    ''' fallback.
    ''' </summary>
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        ' Hier gehts zur Sache :-)
        If Me.IsCompany Then
            ' With no field selected, the button does nothing and gives no message.
            If Not Me.comboActField.SelectedValue Is Nothing Then

                Dim MyCompanyList As CompanyList
                Dim MyCompany As Company
                Dim MyCounterStartValue As Int64
                Dim myCounter As Int64
                Dim myString As String
                Dim myInterval As Integer
                Dim bolProceed As Boolean
                Dim zeroString As String
                Dim progressSteps As Integer
                Dim myCompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor

                ' Resolves the field descriptor from the Name stored as the combo value, and
                ' reuses it for reading and writing every record.
                myCompanyFieldDescriptor = Me.AM.AppFramework.Companies.GetCompanyFieldDescriptor(CStr(Me.comboActField.SelectedValue), True)

                Me.Cursor = Cursors.WaitCursor

                Try
                    If Me.optCurrentLookup.Checked Then
                        ' If there is no current company list, all companies are used instead. The
                        ' contact branch has no such fallback.
                        MyCompanyList = Me.AM.AppState.CurrentCompanyList
                        If MyCompanyList Is Nothing Then
                            MyCompanyList = Me.AM.AppFramework.Companies.GetCompanies(Nothing)
                        End If
                    ElseIf Me.optCurrentContact.Checked Then
                        MyCompanyList = Me.AM.AppFramework.Companies.GetCompanyAsCompanyList(Me.AM.AppState.CurrentCompany)
                    ElseIf Me.optAllContacts.Checked Then
                        MyCompanyList = Me.AM.AppFramework.Companies.GetCompanies(Nothing)
                    End If

                    ' If none of the three options is checked, the list stays Nothing, the Count
                    ' access throws, and the Catch shows the error message.
                    Me.ProgBar.Minimum = 0
                    Me.ProgBar.Maximum = MyCompanyList.Count
                    ' Spaces the progress updates so they happen about 100 times per run. For
                    ' example, 2,500 records give a step of 25; fewer than 100 records give 0,
                    ' which is raised to 1 so the Mod below never divides by zero.
                    progressSteps = MyCompanyList.Count \ 100
                    If progressSteps = 0 Then
                        progressSteps = 1
                    End If

                    ' The counter starts from the spinner and is independent of the record index
                    ' myCounter, which is only reused to build the mask.
                    MyCounterStartValue = Me.spinStartValue.Value
                    myInterval = Me.spinInterval.Value
                    zeroString = ""
                    For myCounter = 1 To Me.spinDigits.Value
                        zeroString = zeroString & "0"
                    Next
                    For myCounter = 0 To MyCompanyList.Count - 1
                        MyCompany = MyCompanyList(myCounter)

                        If myCounter Mod progressSteps = 0 Then
                            Me.ProgBar.Value = myCounter
                            ' DoEvents lets the form repaint the progress bar during a long loop.
                            Windows.Forms.Application.DoEvents()
                        End If

                        bolProceed = False
                        If Not Me.chkOnlyEmpty.Checked Then
                            bolProceed = True
                        Else
                            ' With "only empty" checked, a record is written only when the field
                            ' is Nothing or holds nothing but whitespace.
                            If myCompanyFieldDescriptor.GetValue(MyCompany) Is Nothing OrElse CStr(myCompanyFieldDescriptor.GetValue(MyCompany)).Trim = "" Then
                                bolProceed = True
                            End If
                        End If

                        ' The counter advances for each written record, and for each skipped
                        ' record only when "count full fields" is checked. For example, start 10,
                        ' interval 2, and records empty, full, empty: unchecked gives 10 and 12,
                        ' with 14 as the next value; checked gives 10 and 14, with 16 as the next
                        ' value.
                        If bolProceed Then
                            myString = Me.txtPrefix.Text
                            If Me.chkLeadingZeros.Checked Then
                                myString &= Format(MyCounterStartValue, zeroString)
                            Else
                                myString &= CStr(MyCounterStartValue)
                            End If
                            myString &= Me.txtSuffix.Text
                            MyCounterStartValue = MyCounterStartValue + myInterval

                            ' Each record is written and saved on its own. If an exception stops
                            ' the loop, the records already written keep their values, and the
                            ' start spinner is not advanced.
                            myCompanyFieldDescriptor.SetValue(MyCompany, myString)
                            MyCompany.Update()
                        ElseIf Me.chkCountFullFields.Checked = True Then
                            MyCounterStartValue = MyCounterStartValue + myInterval
                        End If
                    Next
                    ' Leaves the next unused number in the spinner, so a later run continues the
                    ' sequence. It is persisted when the form closes.
                    Me.spinStartValue.Value = MyCounterStartValue
                    Me.ProgBar.Value = MyCompanyList.Count
                    Me.Cursor = Cursors.Default
                    Me.AM.RefreshCurrentView()
                    If Me.AM.GetLanguage = Act.Framework.Application.ApplicationLanguage.German Then
                        MsgBox("Fertig.", MsgBoxStyle.OkOnly, "ActCounter")
                    Else
                        MsgBox("Ready.", MsgBoxStyle.OkOnly, "ActCounter")
                    End If
                Catch ex As Exception
                    Me.Cursor = Cursors.Default
                    If Me.AM.GetLanguage = Act.Framework.Application.ApplicationLanguage.German Then
                        MsgBox("Fehler beim Schreiben der Zählfolge. Möglicherweise falscher Feldtyp.", MsgBoxStyle.OkOnly, "ActCounter")
                    Else
                        MsgBox("Error while writing the countervalues. Maybe act field is of wrong type.", MsgBoxStyle.OkOnly, "ActCounter")
                    End If
                End Try
            End If
        Else
            ' The contact branch mirrors the company branch above, except that the current lookup
            ' is used without a fallback.
            If Not Me.comboActField.SelectedValue Is Nothing Then

                Dim MyContactList As ContactList
                Dim MyContact As Contact
                Dim MyCounterStartValue As Int64
                Dim myCounter As Int64
                Dim myString As String
                Dim myInterval As Integer
                Dim bolProceed As Boolean
                Dim zeroString As String
                Dim progressSteps As Integer
                Dim myContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor

                myContactFieldDescriptor = Me.AM.AppFramework.Contacts.GetContactFieldDescriptor(CStr(Me.comboActField.SelectedValue), True)

                Me.Cursor = Cursors.WaitCursor

                Try
                    If Me.optCurrentLookup.Checked Then
                        ' If there is no current contact list, this stays Nothing, and the Count
                        ' access below ends in the Catch.
                        MyContactList = Me.AM.AppState.CurrentContactList
                    ElseIf Me.optCurrentContact.Checked Then
                        MyContactList = Me.AM.AppFramework.Contacts.GetContactAsContactList(Me.AM.AppState.CurrentContact)
                    ElseIf Me.optAllContacts.Checked Then
                        MyContactList = Me.AM.AppFramework.Contacts.GetContacts(Nothing)
                    End If

                    Me.ProgBar.Minimum = 0
                    Me.ProgBar.Maximum = MyContactList.Count
                    progressSteps = MyContactList.Count \ 100
                    If progressSteps = 0 Then
                        progressSteps = 1
                    End If

                    MyCounterStartValue = Me.spinStartValue.Value
                    myInterval = Me.spinInterval.Value
                    zeroString = ""
                    For myCounter = 1 To Me.spinDigits.Value
                        zeroString = zeroString & "0"
                    Next
                    For myCounter = 0 To MyContactList.Count - 1
                        MyContact = MyContactList(myCounter)

                        If myCounter Mod progressSteps = 0 Then
                            Me.ProgBar.Value = myCounter
                            Windows.Forms.Application.DoEvents()
                        End If

                        bolProceed = False
                        If Not Me.chkOnlyEmpty.Checked Then
                            bolProceed = True
                        Else
                            If myContactFieldDescriptor.GetValue(MyContact) Is Nothing OrElse CStr(myContactFieldDescriptor.GetValue(MyContact)).Trim = "" Then
                                bolProceed = True
                            End If
                        End If

                        If bolProceed Then
                            myString = Me.txtPrefix.Text
                            If Me.chkLeadingZeros.Checked Then
                                myString &= Format(MyCounterStartValue, zeroString)
                            Else
                                myString &= CStr(MyCounterStartValue)
                            End If
                            myString &= Me.txtSuffix.Text
                            MyCounterStartValue = MyCounterStartValue + myInterval

                            myContactFieldDescriptor.SetValue(MyContact, myString)
                            MyContact.Update()
                        ElseIf Me.chkCountFullFields.Checked = True Then
                            MyCounterStartValue = MyCounterStartValue + myInterval
                        End If
                    Next
                    Me.spinStartValue.Value = MyCounterStartValue
                    Me.ProgBar.Value = MyContactList.Count
                    Me.Cursor = Cursors.Default
                    Me.AM.RefreshCurrentView()
                    If Me.AM.GetLanguage = Act.Framework.Application.ApplicationLanguage.German Then
                        MsgBox("Fertig.", MsgBoxStyle.OkOnly, "ActCounter")
                    Else
                        MsgBox("Ready.", MsgBoxStyle.OkOnly, "ActCounter")
                    End If
                Catch ex As Exception
                    Me.Cursor = Cursors.Default
                    If Me.AM.GetLanguage = Act.Framework.Application.ApplicationLanguage.German Then
                        MsgBox("Fehler beim Schreiben der Zählfolge. Möglicherweise falscher Feldtyp.", MsgBoxStyle.OkOnly, "ActCounter")
                    Else
                        MsgBox("Error while writing the countervalues. Maybe act field is of wrong type.", MsgBoxStyle.OkOnly, "ActCounter")
                    End If
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then scans the current lookup (for companies, all companies when
    ''' there is no lookup) for the largest number in the selected field, and sets the start value
    ''' to that number plus one interval.
    ''' </summary>
    Private Sub cmdGetMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetMax.Click
        If Not Me.comboActField.SelectedValue Is Nothing Then
            If Me.AM.GetLanguage = Act.Framework.Application.ApplicationLanguage.German Then
                If MsgBox("Diese Funktion ermittelt den höchsten Zahlenwert in dem angegebenen Feld, in der aktuellen Suche. Der nächste logische Zahlenschritt wird dann als Startwert eingetragen. Durchführen?", MsgBoxStyle.YesNo, "ActCounter") = MsgBoxResult.No Then
                    Exit Sub
                End If
            Else
                If MsgBox("This function returns the maximal value of the selected field in the current lookup. The next logical valuestep will be entered into as startvalue. Continue?", MsgBoxStyle.YesNo, "ActCounter") = MsgBoxResult.No Then
                    Exit Sub
                End If

            End If

            Dim myString As String
            Dim myVal As String

            Dim myObj As Object
            Dim myDataList As Object
            Dim progressSteps As Integer

            Dim myCounter As Integer
            Dim i As Integer
            ' Starting at 0 means that if no value contains a digit, the start value becomes just
            ' the interval.
            Dim MyMaxValue As Integer = 0

            Me.Cursor = Cursors.WaitCursor
            Try
                ' The view is refreshed before the lists are read.
                AM.RefreshCurrentView()

                If IsCompany Then
                    myDataList = AM.AppState.CurrentCompanyList
                    If myDataList Is Nothing Then
                        myDataList = AM.AppFramework.Companies.GetCompanies(Nothing)
                    End If
                Else
                    myDataList = AM.AppState.CurrentContactList
                End If

                Me.ProgBar.Minimum = 0
                Me.ProgBar.Maximum = myDataList.Count
                progressSteps = myDataList.Count \ 100
                If progressSteps = 0 Then
                    progressSteps = 1
                End If

                For myCounter = 0 To myDataList.Count - 1
                    ' The record is typed as Object, so Fields(name, True) is bound late and works
                    ' the same for Contact and Company.
                    myObj = myDataList(myCounter)
                    If myCounter Mod progressSteps = 0 Then
                        Me.ProgBar.Value = myCounter
                        Windows.Forms.Application.DoEvents()
                    End If

                    myString = AM.NZ(myObj.Fields(comboActField.SelectedValue, True), "")
                    AM.Log(myString)

                    ' Every digit character in the value is joined together, not only the first
                    ' run of digits. For example, "A-12/3" gives "123", and "K-0041" gives "0041",
                    ' which Val reads as 41.
                    If myString.Trim <> "" Then
                        myVal = ""
                        For i = 0 To myString.Length - 1
                            If IsNumeric(myString.Substring(i, 1)) Then myVal = myVal & myString.Substring(i, 1)
                        Next
                        AM.Log("--> " & myVal)
                        ' Val("") is 0, so values without digits never raise the maximum above its
                        ' start of 0. Numbers whose next step the start value cannot hold are passed over.
                        If MyMaxValue < Val(myVal) AndAlso Val(myVal) + spinInterval.Value <= spinStartValue.Maximum Then
                            MyMaxValue = Val(myVal)
                        End If

                    End If
                Next
                ' For example, with values "K-0041" and "K-0107" and interval 1, the start value
                ' becomes 108.
                Me.spinStartValue.Value = MyMaxValue + spinInterval.Value
                Me.ProgBar.Value = myDataList.Count
                ' Saves at once, so the new start value survives even if the form is not closed
                ' normally.
                SaveAll()
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                If Me.AM.GetLanguage = Act.Framework.Application.ApplicationLanguage.German Then
                    MsgBox("Fehler beim Ermitteln des Maximum Wertes. Möglicherweise falscher Feldtyp.(" & ex.Message & ")", MsgBoxStyle.OkOnly, "ActCounter")
                Else
                    MsgBox("Error while seeking maxvalue. Maybe act field is of wrong type.(" & ex.Message & ")", MsgBoxStyle.OkOnly, "ActCounter")
                End If
            End Try
            ' Resets the cursor after both success and failure. The Catch path has already reset
            ' it before showing its message.
            Me.Cursor = Cursors.Default

        End If
    End Sub

    ''' <summary>
    ''' Closing always saves, so changes made in the controls are kept even without a run.
    ''' </summary>
    Private Sub formMain_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Alles in Registrykey sichern.
        SaveAll()
    End Sub

    ''' <summary>
    ''' Copies the controls into the contact or company settings, mirroring InitGUI, then writes the
    ''' configuration once at the end.
    ''' </summary>
    Public Sub SaveAll()
        If Me.IsCompany Then
            AM.Config.CompanyPrefix = Me.txtPrefix.Text
            AM.Config.CompanySuffix = Me.txtSuffix.Text
            AM.Config.CompanyInterval = Me.spinInterval.Value
            AM.Config.CompanyStartValue = Me.spinStartValue.Value
            AM.Config.CompanyLeadingZeros = Me.chkLeadingZeros.Checked
            AM.Config.CompanyOnlyEmpty = Me.chkOnlyEmpty.Checked
            AM.Config.CompanyCountFullFields = Me.chkCountFullFields.Checked
            AM.Config.CompanyDigits = Me.spinDigits.Value
            ' The concatenation turns the Object into a String, so a missing selection can be
            ' stored without an exception.
            AM.Config.CompanyActField = Me.comboActField.SelectedValue & ""
            ' If no option is checked, the stored choice keeps its previous value.
            If Me.optCurrentLookup.Checked Then
                AM.Config.CompanyWhichContacts = 0
            ElseIf Me.optCurrentContact.Checked Then
                AM.Config.CompanyWhichContacts = 1
            ElseIf Me.optAllContacts.Checked Then
                AM.Config.CompanyWhichContacts = 2
            End If
        Else
            AM.Config.Prefix = Me.txtPrefix.Text
            AM.Config.Suffix = Me.txtSuffix.Text
            AM.Config.Interval = Me.spinInterval.Value
            AM.Config.StartValue = Me.spinStartValue.Value
            AM.Config.LeadingZeros = Me.chkLeadingZeros.Checked
            AM.Config.OnlyEmpty = Me.chkOnlyEmpty.Checked
            AM.Config.CountFullFields = Me.chkCountFullFields.Checked
            AM.Config.Digits = Me.spinDigits.Value
            AM.Config.ActField = Me.comboActField.SelectedValue & ""
            If Me.optCurrentLookup.Checked Then
                AM.Config.WhichContacts = 0
            ElseIf Me.optCurrentContact.Checked Then
                AM.Config.WhichContacts = 1
            ElseIf Me.optAllContacts.Checked Then
                AM.Config.WhichContacts = 2
            End If
        End If
        ' Persists both sets of settings in one write, after all fields for the current mode have
        ' been assigned.
        AM.Config.WriteConfig()
    End Sub
End Class
