''' <summary>
''' Plays a wave file; a missing file or sound device plays nothing.
''' </summary>
Public Class Sound

    Sub Play(ByVal datei As String)
        On Error Resume Next
        Dim player As New Media.SoundPlayer(datei)
        player.PlaySync()

    End Sub

End Class
