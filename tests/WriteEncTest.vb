''' <summary>
''' Runs the built program's WriteEnc command as a child process against a temporary INI file, then
''' reads the file back with IniParser to check it. The test covers replacing an existing key,
''' adding a key in a new section, leaving other keys unchanged, and the console message for a
''' missing file.
''' </summary>
Public Class WriteEncTest
    Private Shared Function Run(ParamArray asArgs As String()) As String
        ' Arguments follow "WriteEnc". ReadToEnd blocks until the child closes its output, so each
        ' call finishes writing before the next starts.
        Return Process.Start(New ProcessStartInfo("dotnet", {"BWCommonUtils.dll", "WriteEnc"}.Concat(asArgs)) With {
            .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
    End Function

    <Fact>
    Public Sub WriteEncStoresEncrypted()
        Dim sIniFileName = IO.Path.GetTempFileName()
        IO.File.WriteAllText(sIniFileName, "[Db]
User=sa
Pass=old")
        Run(sIniFileName, "Db", "Pass", "secret")
        Run(sIniFileName, "Web", "Key", "secret")
        Dim oIniData = New IniParser.FileIniDataParser().ReadFile(sIniFileName)
        Assert.Equal("sa", oIniData("Db")("User"))
        ' Values are not decrypted, only matched as Base64 of at least 24 characters, which is
        ' what 16 bytes encode to.
        Assert.All({oIniData("Db")("Pass"), oIniData("Web")("Key")}, Sub(sValue) Assert.Matches("^[\w+/=]{24,}$", sValue))
        Dim sMissing = sIniFileName & ".none"
        Assert.Equal("Failed to open ini file: " & sMissing, Run(sMissing, "Db", "Pass", "x").Trim())
        ' A failed open must not create the file.
        Assert.False(IO.File.Exists(sMissing))
        IO.File.Delete(sIniFileName)
    End Sub
End Class
