Imports Act7Counter.TestHost

''' <summary>
''' Each test builds its own TestHost, with a shown host window and a temporary folder, and disposes
''' it at the end; the plug-in is loaded the way the host loads it.
''' </summary>
Public Class PluginTests

    <Fact>
    Public Sub ViewChangePutsTheButtonsOnTheToolbarsAndLogoffTakesThemAway()
        Using t As New TestHost()
            t.LoadPlugin()
            Dim contactBar As ToolStrip = t.Host.GetToolBar("ContactDetailToolBar")
            Dim companyBar As ToolStrip = t.Host.GetToolBar("CompanyDetailToolBar")
            ' Switching to view 1 and back to 0 changes the view twice, and the asserts below
            ' expect exactly one button per bar, so a repeated view change must not add the button
            ' again.
            t.Host.Views.SelectedIndex = 1
            t.Host.Views.SelectedIndex = 0
            Assert.Equal({"ActCounter"}, contactBar.Items.Cast(Of ToolStripItem).Select(Function(i) i.Name))
            Assert.Equal({"ActCompanyCounter"}, companyBar.Items.Cast(Of ToolStripItem).Select(Function(i) i.Name))

            ' Cancelling the close keeps the host window and its toolbars alive, so the bars can
            ' still be checked and used after Close has raised FormClosing.
            AddHandler t.Host.FormClosing, Sub(sender, e) e.Cancel = True
            t.Host.Close()
            Assert.Equal(0, contactBar.Items.Count + companyBar.Items.Count)

            ' After the bars were emptied, one more view change must put both buttons back.
            t.Host.Views.SelectedIndex = 1
            Assert.True(contactBar.Items.ContainsKey("ActCounter") And companyBar.Items.ContainsKey("ActCompanyCounter"))
        End Using
    End Sub

    <Theory>
    <InlineData("ContactDetailToolBar", "ActCounter", "Current contact", "All contacts")>
    <InlineData("CompanyDetailToolBar", "ActCompanyCounter", "Current company", "All companies")>
    Public Sub ToolbarButtonOpensTheDialogForItsRecordsAsDemo(ByVal toolBar As String, ByVal button As String, ByVal current As String, ByVal all As String)
        Using t As New TestHost()
            t.LoadPlugin()
            t.Host.Views.SelectedIndex = 1
            ' The dialog is modal, so PerformClick does not return until the dialog closes;
            ' WhileShown's timer finds the dialog during that wait, runs the asserts and closes
            ' it, and shown stays False if it never appeared.
            Dim shown As Boolean = WhileShown(AddressOf t.Host.GetToolBar(toolBar).Items(button).PerformClick, Function(f) TypeOf f Is formMain,
                Sub(form)
                    Assert.True(form.Modal)
                    ' No licence is set in this test, so the title carries the demo mark and Start
                    ' is disabled.
                    Assert.Equal("ActCounter 1.09 (Demo)", form.Text)
                    Assert.False(Find(Of Button)(form, "cmdStart").Enabled)
                    ' The company dialog uses the same control names as the contact one; only the
                    ' texts differ.
                    Assert.Equal(current, Find(Of RadioButton)(form, "optCurrentContact").Text)
                    Assert.Equal(all, Find(Of RadioButton)(form, "optAllContacts").Text)
                    Assert.Contains("Name", Find(Of ComboBox)(form, "comboActField").Items.Cast(Of Object).Select(Function(i) i.ToString()))
                    form.Close()
                End Sub)
            Assert.True(shown)
        End Using
    End Sub

    ''' <summary>A key of major version 0 does not hold from host version 11 on.</summary>
    <Theory>
    <InlineData(10, True)>
    <InlineData(21, False)>
    Public Sub VersionCheckKeepsOrTakesTheLicence(ByVal version As Integer, ByVal kept As Boolean)
        Using t As New TestHost()
            Dim plugin As Plugin = t.LoadPlugin()
            ' The licence is set on the manager held in the plug-in's private field, not on t.AM,
            ' because the dialog opened by ButtonClick uses the plug-in's own manager.
            Dim am As ActManager = PluginManager(plugin)
            am.gLicenser.Licensed = True
            ' With 10 the key still holds and Start stays enabled; with 21 the check must take the
            ' licence away and mark the key as not valid.
            t.Host.Version = version
            Dim startEnabled As Boolean
            ' ButtonClick is called directly, so no view change or toolbar is needed here.
            WhileShown(Sub() plugin.ButtonClick("ActCounter"), Function(f) TypeOf f Is formMain,
                Sub(form)
                    startEnabled = Find(Of Button)(form, "cmdStart").Enabled
                    form.Close()
                End Sub)
            Assert.Equal(kept, startEnabled)
            Assert.Equal(kept, am.gLicenser.Licensed)
            Assert.Equal(Not kept, am.gLicenser.KeyNotValid)
        End Using
    End Sub
End Class
