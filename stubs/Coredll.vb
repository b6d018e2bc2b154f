' Stand-in for the three functions that EasyFinance took from Windows CE's coredll.dll, which is
' not to be had here. FindWindow finds no other window, SetForegroundWindow does nothing, and
' PlaySoundW plays the WAV bytes through System.Media.SoundPlayer where there is a sound card.
Module Coredll

    Public Function FindWindow(ByVal className As Char(), ByVal WindowsName As Char()) As Integer
        Return 0
    End Function

    Public Function SetForegroundWindow(ByVal hwnd As Integer) As Boolean
        Return False
    End Function

    Public Function PlaySoundW(ByVal szSound() As Byte, ByVal hMod As IntPtr, ByVal playSoundFlags As Integer) As Integer
        Try
            Dim player As New System.Media.SoundPlayer(New IO.MemoryStream(szSound))
            player.Play()
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Module
