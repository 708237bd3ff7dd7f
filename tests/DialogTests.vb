Imports System.Globalization
Imports System.Threading
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act7Counter.TestHost

''' <summary>
''' Drives formMain as a user would, by setting its controls found by name. Results are judged by
''' the values TestHost reports as saved, by the host's grids and by the returned message texts. In
''' the contact file the counter field is empty, "K12-B3" and empty. In the company file the first
''' record is empty and the second holds "7". The expected strings below list the saved field of
''' every record in file order, joined by commas.
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' Picks the field by its exact shown text. A text not in the list gives FindStringExact's -1,
    ''' which clears the selection. The scope is the name of the radio button to check.
    ''' </summary>
    Private Shared Sub Choose(ByVal form As formMain, ByVal field As String, Optional ByVal scope As String = "optCurrentLookup")
        Dim combo As ComboBox = Find(Of ComboBox)(form, "comboActField")
        combo.SelectedIndex = combo.FindStringExact(field)
        Find(Of RadioButton)(form, scope).Checked = True
    End Sub

    ''' <summary>
    ''' Windows Forms' NumericUpDown throws when Value is set outside its Minimum and Maximum, so
    ''' start and interval must fit the spin controls.
    ''' </summary>
    Private Shared Sub Count(ByVal form As formMain, ByVal prefix As String, ByVal start As Integer, ByVal interval As Integer)
        Find(Of TextBox)(form, "txtPrefix").Text = prefix
        Find(Of NumericUpDown)(form, "spinStartValue").Value = start
        Find(Of NumericUpDown)(form, "spinInterval").Value = interval
    End Sub

    ''' <summary>
    ''' reply answers any question the click asks. The tests compare the returned text with the
    ''' message the click should show, and expect Nothing where it shows none.
    ''' </summary>
    Private Shared Function Click(ByVal form As formMain, ByVal button As String, Optional ByVal reply As DialogResult = DialogResult.OK) As String
        Return Answer(reply, AddressOf Find(Of Button)(form, button).PerformClick)
    End Function

    ''' <summary>
    ''' The first cell of every row of the preview grid, as text.
    ''' </summary>
    Private Shared Function Preview(ByVal form As formMain) As String()
        Return Find(Of DataGridView)(form, "Grid").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
    End Function

    <Fact>
    Public Sub PreviewShowsElevenValuesAndFollowsTheControls()
        ' No licence is set here, so the preview needs none. OpenDialog(False) opens the contact
        ' dialog and True the company one, as the theories' isCompany argument shows.
        Using t As New TestHost(), form As formMain = t.OpenDialog(False)
            Count(form, "K-", 7, 5)
            Find(Of CheckBox)(form, "chkLeadingZeros").Checked = True
            Find(Of NumericUpDown)(form, "spinDigits").Value = 4
            Find(Of TextBox)(form, "txtSuffix").Text = "/A"
            ' The eleven values are 7, 12, … up to 7 + 5 × 10 = 57, padded to four digits, e.g.
            ' "K-0007/A". The check runs right after the controls change, with no button pressed,
            ' so the preview must follow each change.
            Assert.Equal(Enumerable.Range(0, 11).Select(Function(i) "K-" & (7 + 5 * i).ToString("0000") & "/A"), Preview(form))
            Find(Of CheckBox)(form, "chkLeadingZeros").Checked = False
            Assert.Equal({"K-7/A", "K-12/A"}, Preview(form).Take(2))
        End Using
    End Sub

    ''' <summary>The lookups are Anna and Clara, and Nordlicht and Sol; the second row is current.</summary>
    <Theory>
    <InlineData(False, "optCurrentLookup", False, "N10,K12-B3,N15")>
    <InlineData(False, "optCurrentContact", False, ",K12-B3,N10")>
    <InlineData(False, "optAllContacts", False, "N10,N15,N20")>
    <InlineData(True, "optCurrentLookup", False, "N10,7,N15")>
    <InlineData(True, "optCurrentLookup", True, "N10,N15,N20")>
    <InlineData(True, "optCurrentContact", False, ",7,N10")>
    <InlineData(True, "optAllContacts", False, "N10,N15,N20")>
    Public Sub StartNumbersTheRecordsInScope(ByVal isCompany As Boolean, ByVal scope As String, ByVal noLookup As Boolean, ByVal expected As String)
        ' Worked case: with the contact lookup Anna and Clara and the scope optCurrentContact,
        ' only Clara, the selected second row, gets N10. Anna stays empty and Ben keeps K12-B3,
        ' giving ",K12-B3,N10".
        Using t As New TestHost()
            Dim contacts As ContactList = t.Host.CurrentContactList
            Dim companies As CompanyList = t.Host.CurrentCompanyList
            ' The lookups keep only the first and third records, so the second record of each file
            ' lies outside the current lookup and keeps its value in that scope.
            t.Host.CurrentContactList = New ContactList({contacts(0), contacts(2)})
            ' With noLookup the company grid stays empty, so there is no current company. The
            ' expected "N10,N15,N20" then shows every company written, the "7" too.
            t.Host.CurrentCompanyList = If(noLookup, Nothing, New CompanyList({companies(0), companies(2)}))
            Dim grid As DataGridView = If(isCompany, t.Host.CompanyGrid, t.Host.ContactGrid)
            ' Selecting the second row makes it the current contact or company.
            If grid.Rows.Count > 1 Then grid.CurrentCell = grid.Rows(1).Cells(0)
            t.AM.gLicenser.Licensed = True
            Using form As formMain = t.OpenDialog(isCompany)
                Choose(form, If(isCompany, "AccountNo", "CustomerNo"), scope)
                Count(form, "N", 10, 5)
                Assert.Equal("Ready.", Click(form, "cmdStart"))
                ' Counts the values the dialog wrote, those starting with "N". For
                ' "N10,K12-B3,N15" that is 2, so the start value must have moved on to 10 + 5 × 2
                ' = 20, ready for the next run.
                Dim written As Integer = expected.Split(","c).Count(Function(v) v.StartsWith("N"))
                Assert.Equal(10 + 5 * written, Find(Of NumericUpDown)(form, "spinStartValue").Value)
                Assert.Equal(Find(Of ProgressBar)(form, "ProgBar").Maximum, Find(Of ProgressBar)(form, "ProgBar").Value)
            End Using
            ' Without chkOnlyEmpty a filled field in scope is overwritten, as optAllContacts
            ' turning K12-B3 into N15 shows.
            Assert.Equal(expected, t.Saved(If(isCompany, "companies.txt", "contacts.txt")))
            ' The current row is the lookup's last record, so its grid cell must show the last
            ' written value. That proves the view was refreshed after writing.
            If Not noLookup Then Assert.Equal(expected.Split(","c).Last(), grid.Rows(1).Cells(1).Value)
        End Using
    End Sub

    ''' <summary>Ben's field is filled: it is skipped, and counted only with "count filled fields too".</summary>
    <Theory>
    <InlineData(False, "N10,K12-B3,N15")>
    <InlineData(True, "N10,K12-B3,N20")>
    Public Sub OnlyEmptyFieldsAreWrittenAndFilledOnesCountWhenAsked(ByVal countFull As Boolean, ByVal expected As String)
        Using t As New TestHost()
            t.AM.gLicenser.Licensed = True
            Using form As formMain = t.OpenDialog(False)
                Choose(form, "CustomerNo", "optAllContacts")
                Count(form, "N", 10, 5)
                Find(Of CheckBox)(form, "chkOnlyEmpty").Checked = True
                ' Ben's filled field is never written. With countFull his turn uses up 15, so
                ' Clara gets N20 instead of N15.
                Find(Of CheckBox)(form, "chkCountFullFields").Checked = countFull
                Assert.Equal("Ready.", Click(form, "cmdStart"))
            End Using
            Assert.Equal(expected, t.Saved("contacts.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub StartWithoutAFieldChangesNothing()
        Using t As New TestHost()
            t.AM.gLicenser.Licensed = True
            Using form As formMain = t.OpenDialog(False)
                Find(Of RadioButton)(form, "optAllContacts").Checked = True
                ' With no field chosen the click shows no message, and the file keeps its values
                ' ",K12-B3,".
                Assert.Null(Click(form, "cmdStart"))
            End Using
            Assert.Equal(",K12-B3,", t.Saved("contacts.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub AFailureIsShownAndTheDialogStaysUsable()
        Using t As New TestHost()
            t.AM.gLicenser.Licensed = True
            Using form As formMain = t.OpenDialog(False)
                Choose(form, "CustomerNo", "optAllContacts")
                Count(form, "N", 10, 5)
                ' Deleting the folder makes the framework's save fail, since the file can no
                ' longer be written there.
                Directory.Delete(t.Folder, True)
                Assert.Equal("Error while writing the countervalues. Maybe act field is of wrong type.", Click(form, "cmdStart"))
                Assert.Equal(Cursors.Default, form.Cursor)
                ' After the failure the start value is still 10, not advanced, so the retry after
                ' the folder is recreated writes N10, N15 and N20 again.
                Assert.Equal(10, Find(Of NumericUpDown)(form, "spinStartValue").Value)
                Directory.CreateDirectory(t.Folder)
                Assert.Equal("Ready.", Click(form, "cmdStart"))
            End Using
            Assert.Equal("N10,N15,N20", t.Saved("contacts.txt"))
        End Using
    End Sub

    ''' <summary>Ben's "K12-B3" counts as 123, Carter's "7" as 7; the company lookup is empty.</summary>
    <Theory>
    <InlineData(False, DialogResult.Yes, 128, "CustomerNo/128")>
    <InlineData(False, DialogResult.No, 1, "/1")>
    <InlineData(True, DialogResult.Yes, 12, "AccountNo")>
    Public Sub MaximumSetsTheStartAfterTheHighestNumberAndSaves(ByVal isCompany As Boolean, ByVal reply As DialogResult, ByVal start As Integer, ByVal saved As String)
        ' Worked case: Ben's K12-B3 counts as 123, so with interval 5 the start becomes 128. For
        ' companies the highest is the "7", giving 7 + 5 = 12, although the company lookup is
        ' Nothing.
        Using t As New TestHost()
            t.Host.CurrentCompanyList = Nothing
            Using form As formMain = t.OpenDialog(isCompany)
                Choose(form, If(isCompany, "AccountNo", "CustomerNo"))
                Find(Of NumericUpDown)(form, "spinInterval").Value = 5
                Assert.StartsWith("This function returns the maximal value", Click(form, "cmdGetMax", reply))
                Assert.Equal(start, Find(Of NumericUpDown)(form, "spinStartValue").Value)
            End Using
            ' A new Config reads the INI file from disk, so the check sees what was saved, not
            ' what the open form holds. With reply No the field name read back is empty and the
            ' start value 1, matching the spin's value.
            Dim config As New Config(t.AM, t.IniFile)
            config.ReadConfig()
            Assert.Equal(saved, If(isCompany, config.CompanyActField, config.ActField & "/" & config.StartValue))
        End Using
    End Sub

    ''' <summary>Anna's phone number gives 49891234567, beyond the start value's range: it is
    ''' passed over, and Ben's 123 is the highest.</summary>
    <Fact>
    Public Sub MaximumPassesOverNumbersBeyondTheStartValuesRange()
        Using t As New TestHost()
            ' SetValue changes the record in memory only, with no Update, so the file is untouched
            ' while the dialog sees the new value.
            t.AM.AppFramework.Contacts.GetContactFieldDescriptor("CustomerNo", True).SetValue(t.Host.CurrentContactList(0), "+49 89 1234567")
            Using form As formMain = t.OpenDialog(False)
                Choose(form, "CustomerNo")
                Assert.StartsWith("This function returns the maximal value", Click(form, "cmdGetMax", DialogResult.Yes))
                ' The phone number's digits, 49891234567, lie beyond what the start value can hold
                ' and are passed over. 124 is Ben's 123 plus the interval the dialog opens with.
                Assert.Equal(124, Find(Of NumericUpDown)(form, "spinStartValue").Value)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub EachSetOfSettingsIsShownAgainWhenTheDialogReopens()
        Using t As New TestHost()
            Using form As formMain = t.OpenDialog(False)
                Choose(form, "CustomerNo", "optAllContacts")
                Count(form, "K-", 7, 5)
                ' The form is closed before it is disposed, so each reopening below shows what
                ' closing kept.
                form.Close()
            End Using
            Using form As formMain = t.OpenDialog(True)
                ' The empty prefix shows that the contact settings just made do not carry over to
                ' the company dialog.
                Assert.Equal("", Find(Of TextBox)(form, "txtPrefix").Text)
                Choose(form, "AccountNo", "optCurrentContact")
                Count(form, "F-", 3, 2)
                form.Close()
            End Using
            Using form As formMain = t.OpenDialog(False)
                ' A spin control's Text shows its value, so "7" and "5" check the start value and
                ' the interval.
                Assert.Equal({"K-", "7", "5", "CustomerNo"}, {"txtPrefix", "spinStartValue", "spinInterval", "comboActField"}.Select(Function(n) Find(Of Control)(form, n).Text))
                Assert.True(Find(Of RadioButton)(form, "optAllContacts").Checked)
            End Using
            Using form As formMain = t.OpenDialog(True)
                Assert.Equal({"F-", "3", "2", "AccountNo"}, {"txtPrefix", "spinStartValue", "spinInterval", "comboActField"}.Select(Function(n) Find(Of Control)(form, n).Text))
                Assert.True(Find(Of RadioButton)(form, "optCurrentContact").Checked)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub GermanHostGetsGermanTexts()
        Dim culture As CultureInfo = Thread.CurrentThread.CurrentUICulture
        ' The host's language here follows the thread's UI culture, so de-DE makes it German.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE")
        Try
            Using t As New TestHost()
                t.AM.gLicenser.Licensed = True
                Using form As formMain = t.OpenDialog(False)
                    Assert.Equal({"Startwert :", "Alle Kontakte", "Nur leere Felder beschreiben"}, {"Label2", "optAllContacts", "chkOnlyEmpty"}.Select(Function(n) Find(Of Control)(form, n).Text))
                    Assert.Equal("Vorschau", Find(Of DataGridView)(form, "Grid").Columns(0).HeaderText)
                    Choose(form, "CustomerNo")
                    Assert.Equal("Fertig.", Click(form, "cmdStart"))
                End Using
                Using form As formMain = t.OpenDialog(True)
                    ' The company dialog uses the same radio button, optAllContacts, with a
                    ' company label.
                    Assert.Equal("Alle Firmen", Find(Of RadioButton)(form, "optAllContacts").Text)
                End Using
            End Using
        Finally
            ' Restored in Finally, so a failed assertion cannot leave the thread in German for
            ' later tests.
            Thread.CurrentThread.CurrentUICulture = culture
        End Try
    End Sub
End Class
