''' <summary>
''' Shareware build: restore needs the registered version, and this build has no way to register.
''' </summary>
Module shareware

    Public Share As Boolean = True

    Sub ShareReg()
        If Share = False Then Exit Sub

        If Sprache = 0 Then
            MsgBox("Dies ist die Shareware Version von " & app & " " & ver & "." & vbCrLf & _
            "Das Wiederherstellen ist nur in der registrierten Version möglich.", MsgBoxStyle.Information, "Shareware...")
        Else
            MsgBox("This is the shareware version of " & app & " " & ver & "." & vbCrLf & _
            "Restore is only available in the registered version.", MsgBoxStyle.Information, "Shareware...")
        End If

    End Sub

End Module
