''' <summary>
''' Writes keys into a temporary INI file and reads them back. A rewritten key returns its latest
''' value even when a default is given. A key never written gives an empty string or the supplied
''' default, and a key written empty also yields the default. The file is deleted afterwards.
''' </summary>
Public Class IniFileIOTests

    <Fact>
    Public Sub WrittenValuesReadBackAndMissingOrEmptyKeysGiveTheirDefaults()
        Dim strIniFile As String = IO.Path.GetTempFileName()
        Try
            Assert.True(SetINIValue("9600", INI_KEY_BAUD, INI_SECTION_COMSET, strIniFile))
            Assert.True(SetINIValue("", INI_KEY_PARITY, INI_SECTION_COMSET, strIniFile))
            Assert.True(SetINIValue("19200", INI_KEY_BAUD, INI_SECTION_COMSET, strIniFile))

            Assert.Equal("19200", GetINIValue(INI_KEY_BAUD, INI_SECTION_COMSET, strIniFile))
            Assert.Equal("19200", GetINIValue(INI_KEY_BAUD, INI_SECTION_COMSET, strIniFile, "4800"))

            Assert.Equal("", GetINIValue(INI_KEY_STOPBITS, INI_SECTION_COMSET, strIniFile))
            Assert.Equal("One", GetINIValue(INI_KEY_STOPBITS, INI_SECTION_COMSET, strIniFile, "One"))
            Assert.Equal("None", GetINIValue(INI_KEY_PARITY, INI_SECTION_COMSET, strIniFile, "None"))
        Finally
            IO.File.Delete(strIniFile)
        End Try
    End Sub

End Class
