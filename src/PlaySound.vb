' Plays short WAV files embedded as manifest resources, as UI sound cues. Each public method reads
' a resource into a byte array, pins the array, and passes it to PlaySoundW. It then frees the
' previously pinned buffer and stores the new handle in the shared field.
Imports System.Runtime.InteropServices
Imports System.Data.SqlServerCe
Imports System.IO

Public Class PlaySound

    ' SND_ASYNC plays the sound after PlaySoundW returns, so the sound's bytes stay pinned until
    ' the next sound takes their place.
    Private Shared Playing As GCHandle

    Public Shared Sub MenuPop()
        Dim SoundStream As System.IO.Stream
        Dim Sound() As Byte
        Dim Asm As System.Reflection.Assembly
        Asm = System.Reflection.Assembly.GetExecutingAssembly()
        SoundStream = Asm.GetManifestResourceStream("EasyFinance.MenuPop.wav")

        ' VB's ReDim sets the upper bound rather than the length, so a 100-byte stream gives 101
        ' elements and index 100 stays zero.
        ReDim Sound(CInt(SoundStream.Length)) ' Ensure Null terminated.
        SoundStream.Read(Sound, 0, CInt(SoundStream.Length))
        SoundStream.Close()
        Dim Pinned As GCHandle = GCHandle.Alloc(Sound, GCHandleType.Pinned)
        ' &H5 combines SND_ASYNC (1) and SND_MEMORY (4), so the array is read as sound data rather
        ' than a name.
        PlaySoundW(Sound, IntPtr.Zero, &H5)
        ' On the first call the default handle is unallocated, so nothing is freed.
        If Playing.IsAllocated Then Playing.Free()
        Playing = Pinned
    End Sub

    ''' <summary>
    ''' Mirrors MenuPop with a different resource; changes to one need copying to the other.
    ''' </summary>
    Public Shared Sub ClickItem()
        Dim SoundStream As System.IO.Stream
        Dim Sound() As Byte
        Dim Asm As System.Reflection.Assembly
        Asm = System.Reflection.Assembly.GetExecutingAssembly()
        SoundStream = Asm.GetManifestResourceStream("EasyFinance.hwandsw.wav")

        ReDim Sound(CInt(SoundStream.Length)) ' Ensure Null terminated.
        SoundStream.Read(Sound, 0, CInt(SoundStream.Length))
        SoundStream.Close()
        Dim Pinned As GCHandle = GCHandle.Alloc(Sound, GCHandleType.Pinned)
        PlaySoundW(Sound, IntPtr.Zero, &H5)
        If Playing.IsAllocated Then Playing.Free()
        Playing = Pinned
    End Sub

End Class
