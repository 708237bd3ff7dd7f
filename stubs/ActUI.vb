' Stand-in for the host program's window and plug-in interface (Act.UI), which is not to be had
' here. The window has two views, contacts and companies, each with its detail toolbar and the
' records of its current lookup; the selected row is the current contact or company. Showing
' the window and switching views raise CurrentViewChanged, closing it raises BeforeLogoff.
Imports System.Globalization
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Application
Imports Act.Framework.Companies
Imports Act.Framework.Contacts

Namespace Act.UI
    Public Interface IPlugin
        Sub OnLoad(ByVal actApp As ActApplication)
        Sub OnUnLoad()
    End Interface

    Public Class ActApplication
        Inherits Form

        Public Event CurrentViewChanged As EventHandler
        Public Event BeforeLogoff As EventHandler

        Public ReadOnly Property ActFramework As ActFramework
        ''' <summary>The host's major version; a test may set another.</summary>
        Public Property Version As Integer = 20
        Public ReadOnly Views As New TabControl With {.Dock = DockStyle.Fill}
        Public ReadOnly ContactGrid As DataGridView = NewView("Contacts", "ContactDetailToolBar")
        Public ReadOnly CompanyGrid As DataGridView = NewView("Companies", "CompanyDetailToolBar")
        Private _CurrentContactList As ContactList
        Private _CurrentCompanyList As CompanyList

        Public Sub New(ByVal framework As ActFramework)
            ActFramework = framework
            Text = "CRM host (stand-in)"
            Size = New Drawing.Size(800, 450)
            Controls.Add(Views)
            AddHandler Views.SelectedIndexChanged, Sub(sender, e) RaiseEvent CurrentViewChanged(Me, EventArgs.Empty)
            CurrentContactList = framework.Contacts.GetContacts(Nothing)
            CurrentCompanyList = framework.Companies.GetCompanies(Nothing)
        End Sub

        Private Function NewView(ByVal title As String, ByVal toolBarName As String) As DataGridView
            Dim grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .MultiSelect = False,
                .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
            Dim page As New TabPage(title)
            page.Controls.Add(grid)
            page.Controls.Add(New ToolStrip With {.Name = toolBarName})
            Views.TabPages.Add(page)
            Return grid
        End Function

        Public ReadOnly Property ApplicationLanguage As ApplicationLanguage
            Get
                Select Case CultureInfo.CurrentUICulture.TwoLetterISOLanguageName
                    Case "de" : Return ApplicationLanguage.German
                    Case "fr" : Return ApplicationLanguage.French
                    Case "nl" : Return ApplicationLanguage.Dutch
                    Case "es" : Return ApplicationLanguage.Spanish
                    Case Else : Return ApplicationLanguage.English
                End Select
            End Get
        End Property

        Public Property CurrentContactList As ContactList
            Get
                Return _CurrentContactList
            End Get
            Set(ByVal value As ContactList)
                _CurrentContactList = value
                Fill(ContactGrid, ActFramework.Contacts, value)
            End Set
        End Property

        Public Property CurrentCompanyList As CompanyList
            Get
                Return _CurrentCompanyList
            End Get
            Set(ByVal value As CompanyList)
                _CurrentCompanyList = value
                Fill(CompanyGrid, ActFramework.Companies, value)
            End Set
        End Property

        Public ReadOnly Property CurrentContact As Contact
            Get
                Return If(ContactGrid.CurrentRow Is Nothing, Nothing, _CurrentContactList(ContactGrid.CurrentRow.Index))
            End Get
        End Property

        Public ReadOnly Property CurrentCompany As Company
            Get
                Return If(CompanyGrid.CurrentRow Is Nothing, Nothing, _CurrentCompanyList(CompanyGrid.CurrentRow.Index))
            End Get
        End Property

        Public Function GetToolBar(ByVal name As String) As ToolStrip
            Return CType(Controls.Find(name, True)(0), ToolStrip)
        End Function

        ''' <summary>Shows the records' values anew, keeping the selected row.</summary>
        Public Sub RefreshCurrentView()
            Fill(ContactGrid, ActFramework.Contacts, _CurrentContactList)
            Fill(CompanyGrid, ActFramework.Companies, _CurrentCompanyList)
        End Sub

        Private Shared Sub Fill(ByVal grid As DataGridView, ByVal table As RecordTable, ByVal records As IEnumerable(Of ActRecord))
            Dim selected As Integer = If(grid.CurrentRow Is Nothing, 0, grid.CurrentRow.Index)
            grid.Rows.Clear()
            If grid.Columns.Count = 0 Then Array.ForEach(table.FieldNames, Sub(n) grid.Columns.Add(n, n))
            If records Is Nothing Then Return
            For Each record As ActRecord In records
                grid.Rows.Add(table.FieldNames.Select(Function(n) record.Fields(n, True)).ToArray())
            Next
            If selected < grid.Rows.Count Then grid.CurrentCell = grid.Rows(selected).Cells(0)
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            RaiseEvent CurrentViewChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            RaiseEvent BeforeLogoff(Me, EventArgs.Empty)
            MyBase.OnFormClosing(e)
        End Sub
    End Class
End Namespace
