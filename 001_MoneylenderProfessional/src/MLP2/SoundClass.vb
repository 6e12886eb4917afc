Namespace MLP2


Public Module SoundClass
    ' enum parameters for the windows PlaySound function
    Friend Const SND_SYNC As Integer = &H0                  '  play synchronously (default) 
    Friend Const SND_ASYNC As Integer = &H1                 '  play asynchronously 
    Friend Const SND_FILENAME As Integer = &H20000          '  file name is a string, not a resource
    Friend Const SND_RESOURCE As Integer = &H40004          '  file name is a resource name or atom
    Friend Const SND_MEMORY As Integer = &H4                '  lpData points to a sound in memory

    ''' <summary>
    ''' Must hold a complete WAV file image, since SND_MEMORY plays directly from these bytes.
    ''' </summary>
    Public byBeep() As Byte

    Public Declare Auto Function PlaySound Lib "winmm.dll" (ByVal data As Byte(), ByVal hmod As Integer, ByVal flags As Integer) As Integer

    Public Sub SaveBeep()
        If Config.PlaySounds Then
            ' SND_ASYNC returns at once, so byBeep must stay unchanged while the sound plays. hmod
            ' is 0 because no resource is used.
            PlaySound(byBeep, 0, SND_MEMORY Or SND_ASYNC)
        End If
    End Sub
End Module
End Namespace
