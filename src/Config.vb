''' <summary>
''' Loads and saves numbering settings for contacts and for companies as string keys in the "Config"
''' section of an INI file, through the kernel32 profile-string API. ReadConfig fills every public
''' field and substitutes a default for any missing key, then calls ReadValue; WriteConfig writes
''' the same fields back, then calls WriteValue. StartValue is handled separately: it goes to the
''' "Values" section of a second file when AlternateValuesINI is not blank. ReadConfig sets
''' AlternateValuesINI first, because ReadValue and WriteValue branch on it, so ReadConfig must run
''' before either of them.
''' </summary>
Public Class Config

    Private AM As ActManager
    ''' <summary>
    ''' Path of the main INI file, passed to every kernel32 call that INIRead and INIWrite make.
    ''' </summary>
    Private INIFile As String

    ' Viele der Einstellungen sind als Variablen Public abgelegt und kein Private mit einem Property Get/Set,
    ' so dass der Anwender ein Config.XXX = y direkt an die Variable schreiben kann, ohne auf Get/Set
    ' aufpassen zu müssen. Ausnahmen werden bei Bedarf ebenfalls kundgetan, indem diese als private markiert
    ' und mit Property Get versehen werden.

    Public Prefix As String
    Public Suffix As String
    Public Interval As Integer
    Public StartValue As Integer
    Public LeadingZeros As Boolean
    Public OnlyEmpty As Boolean
    Public CountFullFields As Boolean
    Public Digits As Integer
    Public ActField As String
    Public WhichContacts As Integer
    Public CompanyPrefix As String
    Public CompanySuffix As String
    Public CompanyInterval As Integer
    Public CompanyStartValue As Integer
    Public CompanyLeadingZeros As Boolean
    Public CompanyOnlyEmpty As Boolean
    Public CompanyCountFullFields As Boolean
    Public CompanyDigits As Integer
    Public CompanyActField As String
    Public CompanyWhichContacts As Integer
    ''' <summary>
    ''' When this is blank or only whitespace, StartValue is kept in INIFile; otherwise it is the
    ''' path of another file whose "Values" section holds it.
    ''' </summary>
    Public AlternateValuesINI As String

    Public Sub New(ByVal ActManager As ActManager, ByVal IniFileName As String)
        Me.AM = ActManager
        Me.INIFile = IniFileName
    End Sub

    Public Sub ReadConfig()
        AlternateValuesINI = INIRead("Config", "AlternateValuesINI", "")
        Prefix = INIRead("Config", "Prefix", "")
        Suffix = INIRead("Config", "Suffix", "")
        ' Val reads only the leading numeric part, so "5x" gives 5 and "abc" gives 0, and its
        ' Double result is converted to Integer.
        Interval = Val(INIRead("Config", "Interval", "1"))
        ' A flag is True only when the stored text is exactly "1"; "true", "yes" or "2" all read
        ' as False.
        LeadingZeros = IIf(INIRead("Config", "LeadingZeros", "0") = "1", True, False)
        OnlyEmpty = IIf(INIRead("Config", "OnlyEmpty", "0") = "1", True, False)
        CountFullFields = IIf(INIRead("Config", "CountFullFields", "0") = "1", True, False)
        Digits = Val(INIRead("Config", "Digits", "6"))
        ActField = INIRead("Config", "ActField", "")
        WhichContacts = Val(INIRead("Config", "WhichContacts", "0"))
        CompanyPrefix = INIRead("Config", "CompanyPrefix", "")
        CompanySuffix = INIRead("Config", "CompanySuffix", "")
        CompanyInterval = Val(INIRead("Config", "CompanyInterval", "1"))
        CompanyLeadingZeros = IIf(INIRead("Config", "CompanyLeadingZeros", "0") = "1", True, False)
        CompanyOnlyEmpty = IIf(INIRead("Config", "CompanyOnlyEmpty", "0") = "1", True, False)
        CompanyCountFullFields = IIf(INIRead("Config", "CompanyCountFullFields", "0") = "1", True, False)
        CompanyDigits = Val(INIRead("Config", "CompanyDigits", "6"))
        CompanyActField = INIRead("Config", "CompanyActField", "")
        CompanyWhichContacts = Val(INIRead("Config", "CompanyWhichContacts", "0"))
        ' This comes last because it depends on AlternateValuesINI, which is read at the start of
        ' this method.
        ReadValue()
    End Sub

    ''' <summary>
    ''' AlternateValuesINI is not written here, so this class only ever reads that path from the
    ''' file.
    ''' </summary>
    Public Sub WriteConfig()
        INIWrite("Config", "Prefix", Prefix)
        INIWrite("Config", "Suffix", Suffix)
        ' The Integer is converted to its decimal text for the String parameter, so 10 is stored
        ' as "10".
        INIWrite("Config", "Interval", Interval)
        ' Booleans are stored as "1" or "0", which matches the = "1" test in ReadConfig, so a
        ' value survives a save and reload.
        INIWrite("Config", "LeadingZeros", IIf(LeadingZeros, "1", "0"))
        INIWrite("Config", "OnlyEmpty", IIf(OnlyEmpty, "1", "0"))
        INIWrite("Config", "CountFullFields", IIf(CountFullFields, "1", "0"))
        INIWrite("Config", "Digits", Digits)
        INIWrite("Config", "ActField", ActField)
        INIWrite("Config", "WhichContacts", WhichContacts)
        INIWrite("Config", "CompanyPrefix", CompanyPrefix)
        INIWrite("Config", "CompanySuffix", CompanySuffix)
        INIWrite("Config", "CompanyInterval", CompanyInterval)
        INIWrite("Config", "CompanyLeadingZeros", IIf(CompanyLeadingZeros, "1", "0"))
        INIWrite("Config", "CompanyOnlyEmpty", IIf(CompanyOnlyEmpty, "1", "0"))
        INIWrite("Config", "CompanyCountFullFields", IIf(CompanyCountFullFields, "1", "0"))
        INIWrite("Config", "CompanyDigits", CompanyDigits)
        INIWrite("Config", "CompanyActField", CompanyActField)
        INIWrite("Config", "CompanyWhichContacts", CompanyWhichContacts)
        WriteValue()
    End Sub

    Public Sub ReadValue()
        If AlternateValuesINI.Trim = "" Then
            StartValue = Val(INIRead("Config", "StartValue", "1"))
        Else
            ' The buffer holds 1024 characters, so stored values longer than 1023 characters come
            ' back cut short.
            Dim outString As String = Space(1024)
            Dim intLength As Integer = GetPrivateProfileString("Values", "StartValue", "1", outString, 1024, AlternateValuesINI)
            ' The API returns how many characters it copied, and Substring drops the space padding
            ' after them; a missing key yields "1", so StartValue becomes 1.
            StartValue = Val(outString.Substring(0, intLength))
        End If
    End Sub

    Public Sub WriteValue()
        If AlternateValuesINI.Trim = "" Then
            INIWrite("Config", "StartValue", StartValue)
        Else
            ' Saving to the alternate file does not touch any StartValue key already in INIFile,
            ' so an older value can remain there.
            WritePrivateProfileString("Values", "StartValue", StartValue, AlternateValuesINI)
        End If
    End Sub

    ''' <summary>
    ''' Returns the stored text, or Standard when the key, the section or the file is absent.
    ''' </summary>
    Private Function INIRead(ByVal Section As String, ByVal Title As String, ByVal Standard As String) As String
        Dim outString As String = Space(1024)
        Dim intLength As Integer = GetPrivateProfileString(Section, Title, Standard, outString, 1024, INIFile)
        Return outString.Substring(0, intLength)
    End Function

    ''' <summary>
    ''' WritePrivateProfileString creates the file, the section or the key when it does not yet
    ''' exist.
    ''' </summary>
    Private Sub INIWrite(ByVal Section As String, ByVal Title As String, ByVal Value As String)
        WritePrivateProfileString(Section, Title, Value, INIFile)
    End Sub

    ''' <summary>
    ''' The Ansi "A" variants convert strings to the system ANSI code page, so characters outside
    ''' that code page do not come back unchanged.
    ''' </summary>
    Private Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" _
                                                   (ByVal lpApplicationName As String, _
                                                    ByVal lpKeyName As String, _
                                                    ByVal lpString As String, _
                                                    ByVal lpFileName As String) As Integer

    Private Declare Ansi Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" _
                                                   (ByVal lpApplicationName As String, _
                                                    ByVal lpKeyName As String, _
                                                    ByVal lpDefault As String, _
                                                    ByVal lpReturnedString As String, _
                                                    ByVal nSize As Int32, _
                                                    ByVal lpFileName As String) As Int32

#Region "Deprecated"
    ''' <summary>
    ''' Not needed, kernel32 gets called directly now
    ''' Keep as legacy code for now in case the user wants to access non DllImported Functions from config
    ''' </summary>
    Public Function IniReadString(ByVal Sektion As String, _
                                   ByVal Titel As String, _
                                   ByVal Vorgabe As String, _
                                   ByVal Laenge As Short, _
                                   ByVal Datei As String) As String

        'Einen Eintrag aus der INI-Datei lesen
        Dim temp As String
        Dim Eintrag As Integer
        ' The buffer has Laenge + 1 characters, but only Laenge is passed as nSize, so at most
        ' Laenge - 1 characters plus the terminator are returned.
        temp = Space(Laenge + 1)
        Eintrag = GetPrivateProfileString(Sektion, _
                                          Titel, _
                                          Vorgabe, _
                                          temp, _
                                          Laenge, _
                                          Datei)
        ' Eintrag counts the characters copied without the terminator, so this keeps only the
        ' value itself.
        IniReadString = temp.Substring(0, Eintrag)
    End Function

    ''' <summary>
    ''' Not needed, kernel32 gets called directly now
    ''' Keep as legacy code for now in case the user wants to access non DllImported Functions from config
    ''' </summary>
    Public Function IniWriteString(ByVal Sektion As String, _
                                   ByVal Titel As String, _
                                   ByVal Inhalt As String, _
                                   ByVal Datei As String) As Integer
        'Einen Eintrag in die INI-Datei vornehmen;
        'Return Wert: 0 = Fehler
        '             1 = Eintrag geschrieben
        Dim ret As Integer

        ' The API result is nonzero when the write succeeds.
        ret = WritePrivateProfileString(Sektion, Titel, Inhalt, Datei)
        IniWriteString = ret
    End Function
#End Region

End Class
