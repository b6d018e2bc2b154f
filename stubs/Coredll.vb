' Stand-in for the three functions that EasyFinance took from Windows CE's coredll.dll, which is
' not to be had here. FindWindow finds no other window, SetForegroundWindow does nothing, and
' PlaySoundW plays nothing.
Module Coredll

    Public Function FindWindow(ByVal className As Char(), ByVal WindowsName As Char()) As Integer
        Return 0
    End Function

    Public Function SetForegroundWindow(ByVal hwnd As Integer) As Boolean
        Return False
    End Function

    ' Sound output is a device that is not rebuilt here: the sound is not played, and the call
    ' answers as PlaySound does when it succeeds. (Mono's SoundPlayer keeps a thread spinning for
    ' every sound where there is no sound card.)
    Public Function PlaySoundW(ByVal szSound() As Byte, ByVal hMod As IntPtr, ByVal playSoundFlags As Integer) As Integer
        Return 1
    End Function

End Module
