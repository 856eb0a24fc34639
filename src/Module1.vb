' Command-line tool: given WriteEnc plus an ini path, section, key and value, it stores the value
' via Gen's SetIniStrValue_Enc and saves the file.
Option Explicit On      'requires explicit variable declaration
Option Strict On        'see help.

Imports VSDCommon

Module Module1

    Private Sub WriteEncriptIniStr(sIniFileName As String,
                           sIniSection As String, sIniKey As String,
                           sValue As String)
        Dim oBackOffice As New VSDCommon.Gen
        Dim sMessage As String = oBackOffice.OpenIniFile(sIniFileName)

        ' A non-empty message from OpenIniFile means failure, so nothing is set or saved.
        If sMessage <> "" Then
            Console.WriteLine("Failed to open ini file: " & sIniFileName)
            Exit Sub
        End If
        oBackOffice.SetIniStrValue_Enc(sIniSection, sIniKey, sValue)
        oBackOffice.SaveIniFile()
    End Sub

    Sub Main()
        ' Index 0 holds the program path, so user arguments start at index 1.
        Dim args As String() = System.Environment.GetCommandLineArgs()

        Try
            If args.Length > 1 Then
                ' Any other verb, or fewer than six entries, does nothing.
                If args(1) = "WriteEnc" AndAlso args.Length > 5 Then
                    WriteEncriptIniStr(args(2), args(3), args(4), args(5))
                End If
            End If
        Catch ex As Exception
            Console.WriteLine("Exception: " & ex.ToString())
        End Try

    End Sub

End Module
