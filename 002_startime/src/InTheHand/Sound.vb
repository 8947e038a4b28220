' Wraps the native PlaySoundW routine so callers can play a sound file with one shared call.
Imports System

Namespace InTheHand

Public Class Sound
    Private Declare Ansi Function PlaySoundW Lib "coredll.dll" (ByVal lpszName As String, ByVal hModule As Int32, ByVal dwFlags As Int32) As Int32

    Public Shared Sub Play(ByVal FileName As String)
        PlaySoundW(FileName, 0, 0)
    End Sub
End Class

End Namespace
