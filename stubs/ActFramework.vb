' Stand-in for the host program's framework (Act.Framework), which is not to be had here.
' A database is a folder holding contacts.txt and companies.txt: tab-separated, the first line
' the field names, one record a line. The field names are the field descriptors, and Update()
' writes the record's file back.
Imports System.IO
Imports Act.Framework.Companies
Imports Act.Framework.Contacts

Namespace Act.Framework
    Public Class ActFramework
        Public ReadOnly Property Contacts As ContactManager
        Public ReadOnly Property Companies As CompanyManager

        Public Sub New(ByVal databaseFolder As String)
            Contacts = New ContactManager(Path.Combine(databaseFolder, "contacts.txt"))
            Companies = New CompanyManager(Path.Combine(databaseFolder, "companies.txt"))
        End Sub
    End Class

    ''' <summary>One file of the database and its records.</summary>
    Public MustInherit Class RecordTable
        Private ReadOnly FileName As String
        Public ReadOnly FieldNames As String()
        Protected ReadOnly Records As New List(Of ActRecord)

        Protected Sub New(ByVal fileName As String, ByVal newRecord As Func(Of RecordTable, String(), ActRecord))
            Me.FileName = fileName
            Dim lines As String() = File.ReadAllLines(fileName)
            FieldNames = lines(0).Split(ControlChars.Tab)
            For Each line As String In lines.Skip(1).Where(Function(l) l <> "")
                Dim values As String() = line.Split(ControlChars.Tab)
                ReDim Preserve values(FieldNames.Length - 1)
                Records.Add(newRecord(Me, values))
            Next
        End Sub

        Friend Sub Save()
            Dim lines As New List(Of String) From {String.Join(ControlChars.Tab, FieldNames)}
            lines.AddRange(Records.Select(Function(r) String.Join(ControlChars.Tab, r.Values)))
            File.WriteAllLines(FileName, lines)
        End Sub
    End Class

    Public MustInherit Class ActRecord
        Private ReadOnly Table As RecordTable
        Friend ReadOnly Values As String()

        Protected Sub New(ByVal table As RecordTable, ByVal values As String())
            Me.Table = table
            Me.Values = values
        End Sub

        ''' <summary>
        ''' The isRealName argument is ignored here and name must equal a header of the file
        ''' exactly, whereas the real Act.Framework uses isRealName to choose between a field's
        ''' database name and its display name.
        ''' </summary>
        Public Function Fields(ByVal name As String, ByVal isRealName As Boolean) As Object
            Return Values(Array.IndexOf(Table.FieldNames, name))
        End Function

        ''' <summary>
        ''' Saves the whole table here, so values set with SetValue on any other record of the same
        ''' table are written too; the real Update commits only this record.
        ''' </summary>
        Public Sub Update()
            Table.Save()
        End Sub
    End Class

    Public MustInherit Class FieldDescriptor
        Public ReadOnly Property Name As String
        Public ReadOnly Property DisplayName As String
        Private ReadOnly Index As Integer

        Protected Sub New(ByVal table As RecordTable, ByVal name As String)
            Me.Name = name
            DisplayName = name
            Index = Array.IndexOf(table.FieldNames, name)
        End Sub

        Public Function GetValue(ByVal record As ActRecord) As Object
            Return record.Values(Index)
        End Function

        Public Sub SetValue(ByVal record As ActRecord, ByVal value As Object)
            record.Values(Index) = CStr(value)
        End Sub
    End Class
End Namespace

Namespace Act.Framework.Application
    Public Enum ApplicationLanguage
        English
        German
        French
        Dutch
        Spanish
    End Enum
End Namespace

Namespace Act.Framework.Contacts
    Public Class Contact
        Inherits ActRecord

        Friend Sub New(ByVal table As RecordTable, ByVal values As String())
            MyBase.New(table, values)
        End Sub
    End Class

    Public Class ContactList
        Inherits List(Of Contact)

        Public Sub New(ByVal contacts As IEnumerable(Of Contact))
            MyBase.New(contacts)
        End Sub
    End Class

    Public Class ContactFieldDescriptor
        Inherits FieldDescriptor

        Friend Sub New(ByVal table As RecordTable, ByVal name As String)
            MyBase.New(table, name)
        End Sub
    End Class

    Public Class ContactManager
        Inherits RecordTable

        Friend Sub New(ByVal fileName As String)
            MyBase.New(fileName, Function(t, v) New Contact(t, v))
        End Sub

        Public Function GetContactFieldDescriptors() As ContactFieldDescriptor()
            Return FieldNames.Select(Function(n) New ContactFieldDescriptor(Me, n)).ToArray()
        End Function

        Public Function GetContactFieldDescriptor(ByVal name As String, ByVal isRealName As Boolean) As ContactFieldDescriptor
            Return GetContactFieldDescriptors().FirstOrDefault(Function(d) d.Name = name)
        End Function

        ''' <summary>
        ''' The sortCriteria argument is ignored here and contacts come back in file order, whereas
        ''' the real GetContacts sorts them by the criteria given.
        ''' </summary>
        Public Function GetContacts(ByVal sortCriteria As Object) As ContactList
            Return New ContactList(Records.Cast(Of Contact)())
        End Function

        Public Function GetContactAsContactList(ByVal contact As Contact) As ContactList
            Return New ContactList({contact})
        End Function
    End Class
End Namespace

Namespace Act.Framework.Companies
    Public Class Company
        Inherits ActRecord

        Friend Sub New(ByVal table As RecordTable, ByVal values As String())
            MyBase.New(table, values)
        End Sub
    End Class

    Public Class CompanyList
        Inherits List(Of Company)

        Public Sub New(ByVal companies As IEnumerable(Of Company))
            MyBase.New(companies)
        End Sub
    End Class

    Public Class CompanyFieldDescriptor
        Inherits FieldDescriptor

        Friend Sub New(ByVal table As RecordTable, ByVal name As String)
            MyBase.New(table, name)
        End Sub
    End Class

    Public Class CompanyManager
        Inherits RecordTable

        Friend Sub New(ByVal fileName As String)
            MyBase.New(fileName, Function(t, v) New Company(t, v))
        End Sub

        Public Function GetCompanyFieldDescriptors() As CompanyFieldDescriptor()
            Return FieldNames.Select(Function(n) New CompanyFieldDescriptor(Me, n)).ToArray()
        End Function

        Public Function GetCompanyFieldDescriptor(ByVal name As String, ByVal isRealName As Boolean) As CompanyFieldDescriptor
            Return GetCompanyFieldDescriptors().FirstOrDefault(Function(d) d.Name = name)
        End Function

        ''' <summary>
        ''' As with contacts, sortCriteria is ignored here and companies keep their file order
        ''' instead of being sorted.
        ''' </summary>
        Public Function GetCompanies(ByVal sortCriteria As Object) As CompanyList
            Return New CompanyList(Records.Cast(Of Company)())
        End Function

        Public Function GetCompanyAsCompanyList(ByVal company As Company) As CompanyList
            Return New CompanyList({company})
        End Function
    End Class
End Namespace
