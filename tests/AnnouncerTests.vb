Imports System.Diagnostics
Imports Xunit

' The announcer's job: the built startime.exe run as a user runs it, under mono, at set times
' through faketime; the coredll stand-in prints each clip that it plays.
Public Class AnnouncerTests
    ''' <summary>
    ''' Keeps only output lines that report a clip played from the sounds folder, cuts each down to
    ''' the text after its last backslash, removes ".wav_", and joins the names with single spaces.
    ''' </summary>
    Private Shared Function ClipsAt(ByVal time As String) As String
        Dim exe As String = Environment.GetEnvironmentVariable("DEVICE_ROOT") & "/Storage Card/Program Files/StarTime/startime.exe"
        ' faketime takes the quoted time as its first argument and runs mono on the executable
        ' with the clock set to that time; the quotes keep the time and the path together even
        ' though both contain spaces.
        Dim start As New ProcessStartInfo("faketime", String.Format("""{0}"" mono ""{1}""", time, exe))
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        Dim clips As New List(Of String)
        Using announcer As Process = Process.Start(start)
            ' All output is read before WaitForExit, which avoids a hang when the redirected pipe
            ' fills before the process exits.
            For Each line As String In announcer.StandardOutput.ReadToEnd().Split(ControlChars.Lf)
                If line.StartsWith("coredll: played \Storage Card\Program Files\StarTime\sounds\") Then
                    clips.Add(line.Substring(line.LastIndexOf("\") + 1).Replace(".wav_", ""))
                End If
            Next
            announcer.WaitForExit()
        End Using
        Return String.Join(" ", clips)
    End Function

    <Fact>
    Public Sub AnnouncesTheHourAndMinutesWithTheirClips()
        ' Per these cases, 14:37 gives hour clip 2, then a tens clip 30 and a unit clip 7; 00:05
        ' gives "0 0 5"; 14 and 40 are each a single clip.
        Assert.Equal("the_time_is 0 0 5 minutes", ClipsAt("2026-12-16 00:05:00"))
        Assert.Equal("the_time_is 12 14 minutes", ClipsAt("2026-12-16 12:14:00"))
        Assert.Equal("the_time_is 2 30 7 minutes", ClipsAt("2026-12-16 14:37:00"))
        Assert.Equal("the_time_is 9 40 minutes", ClipsAt("2026-12-16 09:40:00"))
    End Sub
End Class
