' Stand-in for the outside VSDCommon library's Gen class.
Public Class Gen
    Private ReadOnly oParser As New IniParser.FileIniDataParser
    Private oIniData As IniParser.Model.IniData
    Private sIniFileName As String

    Public Function OpenIniFile(sIniFileName As String) As String
        Me.sIniFileName = sIniFileName
        Try
            oIniData = oParser.ReadFile(sIniFileName)
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Public Sub SetIniStrValue_Enc(sIniSection As String, sIniKey As String, sValue As String)
        Using oAes = Security.Cryptography.Aes.Create()
            oAes.Key = Text.Encoding.UTF8.GetBytes("VSDCommonStandIn")
            oIniData(sIniSection)(sIniKey) = Convert.ToBase64String(
                oAes.EncryptCbc(Text.Encoding.UTF8.GetBytes(sValue), New Byte(15) {}))
        End Using
    End Sub

    Public Sub SaveIniFile()
        oParser.WriteFile(sIniFileName, oIniData)
    End Sub
End Class
