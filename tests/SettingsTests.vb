Imports Act.Framework
Imports Act.UI

Public Class SettingsTests

    <Fact>
    Public Sub ConfigKeepsBothSetsAndStartValueInTheAlternateFile()
        Using t As New TestHost()
            ' No INI file exists yet, so ReadConfig gives the defaults checked below.
            Dim config As New Config(t.AM, t.IniFile)
            config.ReadConfig()
            Assert.Equal({1, 6, 1}, {config.Interval, config.Digits, config.StartValue})
            config.Prefix = "K-"
            config.Interval = 5
            config.LeadingZeros = True
            config.ActField = "CustomerNo"
            config.WhichContacts = 2
            config.StartValue = 42
            config.CompanyPrefix = "F-"
            config.CompanyOnlyEmpty = True
            config.CompanyActField = "AccountNo"
            config.CompanyWhichContacts = 1
            config.WriteConfig()

            ' A second Config reads the file afresh, so the asserts show what was written, not
            ' what was kept in memory.
            Dim again As New Config(t.AM, t.IniFile)
            again.ReadConfig()
            Assert.Equal({"K-", "CustomerNo", "F-", "AccountNo"}, {again.Prefix, again.ActField, again.CompanyPrefix, again.CompanyActField})
            Assert.Equal({5, 2, 42, 1}, {again.Interval, again.WhichContacts, again.StartValue, again.CompanyWhichContacts})
            ' OnlyEmpty was never set, so it must stay False even though CompanyOnlyEmpty is True.
            Assert.True(again.LeadingZeros And again.CompanyOnlyEmpty And Not again.OnlyEmpty)

            Dim values As String = Path.Combine(t.Folder, "values.ini")
            ' IniWriteString returns 1 when the write succeeds.
            Assert.Equal(1, again.IniWriteString("Config", "AlternateValuesINI", values, t.IniFile))
            again.ReadConfig()
            ' The alternate file does not exist yet, so StartValue falls back to 1 instead of the
            ' 42 held in the main file.
            Assert.Equal(1, again.StartValue)
            again.StartValue = 77
            ' WriteValue stores the start value only in the alternate file; the main file keeps
            ' 42.
            again.WriteValue()
            Assert.Equal("77", again.IniReadString("Values", "StartValue", "", 20, values))
            Assert.Equal("42", again.IniReadString("Config", "StartValue", "", 20, t.IniFile))
        End Using
    End Sub

    ''' <summary>No key file, a key that is no key, a key of another product.</summary>
    <Theory>
    <InlineData(Nothing)>
    <InlineData("<license><name1>Anna</name1><regkey>nonsense</regkey></license>")>
    <InlineData("<license><name1>Anna</name1><name2/><name3/><regkey>0000-2A00-0001-03E8</regkey></license>")>
    Public Sub WithoutAValidKeyThePluginIsNotLicensed(ByVal key As String)
        Dim keyFile As String = Path.Combine(Path.GetDirectoryName(GetType(ActManager).Assembly.Location), "ActCounter.key")
        ' For the Nothing case no file is written, and File.Delete in the Finally block does not
        ' throw for a missing file.
        If key IsNot Nothing Then File.WriteAllText(keyFile, key)
        Try
            Using t As New TestHost()
                ' The key file is written before the TestHost is created, and Licensed is checked
                ' right after, with nothing else run in between.
                Assert.False(t.AM.gLicenser.Licensed)
            End Using
        Finally
            File.Delete(keyFile)
        End Try
    End Sub
End Class
