' Announces the current time once by playing a chain of sound clips from a fixed storage-card
' folder through Sound.Play. Main reads the hour and minute as unpadded strings and plays an intro
' clip. It then plays one hour clip on a twelve-hour scale, one or two minute clips, and a closing
' clip. Play is called with flags 0, which requests synchronous playback, so each clip ends before
' the next starts and the call order is the order heard.
Imports startime.InTheHand


Module Module1

    ''' <summary>
    ''' Runs through once and returns, with no loop or timer. Every clip path uses the same
    ''' storage-card folder and the ".wav_" extension.
    ''' </summary>
    Sub Main()

        ' The Integer hour is converted implicitly to text without padding, so the checks below
        ' compare against strings such as "7", not "07".
        Dim ora As String = Now.Hour
        Dim min As String = Now.Minute

        Sound.Play("\Storage Card\Program Files\StarTime\sounds\the_time_is.wav_")

        ' Each afternoon hour shares its morning clip, so 15 plays 3.wav_ and 23 plays 11.wav_.
        If ora = "0" Or ora = "24" Then
            Sound.Play("\Storage Card\Program Files\StarTime\sounds\0.wav_")
        End If

        If ora = "1" Or ora = "13" Then
            Sound.Play("\Storage Card\Program Files\StarTime\sounds\1.wav_")
        End If

        If ora = "2" Or ora = "14" Then
            Sound.Play("\Storage Card\Program Files\StarTime\sounds\2.wav_")
        End If

        If ora = "3" Or ora = "15" Then
            Sound.Play("\Storage Card\Program Files\StarTime\sounds\3.wav_")
        End If

        If ora = "4" Or ora = "16" Then
            Sound.Play("\Storage Card\Program Files\StarTime\sounds\4.wav_")
        End If

        If ora = "5" Or ora = "17" Then
            Sound.Play("\Storage Card\Program Files\StarTime\sounds\5.wav_")
        End If

        If ora = "6" Or ora = "18" Then
            Sound.Play("\Storage Card\Program Files\StarTime\sounds\6.wav_")
        End If

        If ora = "7" Or ora = "19" Then
            Sound.Play("\Storage Card\Program Files\StarTime\sounds\7.wav_")
        End If

        If ora = "8" Or ora = "20" Then
            Sound.Play("\Storage Card\Program Files\StarTime\sounds\8.wav_")
        End If

        If ora = "9" Or ora = "21" Then
            Sound.Play("\Storage Card\Program Files\StarTime\sounds\9.wav_")
        End If

        If ora = "10" Or ora = "22" Then
            Sound.Play("\Storage Card\Program Files\StarTime\sounds\10.wav_")
        End If

        If ora = "11" Or ora = "23" Then
            Sound.Play("\Storage Card\Program Files\StarTime\sounds\11.wav_")
        End If

        ' Noon has its own clip and no partner hour, because 0 is matched by the first check.
        If ora = "12" Then
            Sound.Play("\Storage Card\Program Files\StarTime\sounds\12.wav_")
        End If


        'play minutes. 
        If min = "0" Then
            ' Minutes run from 0 to 59, so only 0 to 9 need padding. After these checks min always
            ' has two characters, which the Substring(1, 1) calls below depend on.
            min = "00"
        End If


        If min = "1" Then
            min = "01"
        End If
        If min = "2" Then
            min = "02"
        End If
        If min = "3" Then
            min = "03"
        End If
        If min = "4" Then
            min = "04"
        End If
        If min = "5" Then
            min = "05"
        End If
        If min = "6" Then
            min = "06"
        End If

        If min = "7" Then
            min = "07"
        End If

        If min = "8" Then
            min = "08"
        End If

        If min = "9" Then
            min = "09"
        End If

        ' A padded minute is spoken digit by digit. For example, 7 becomes "07" and plays 0.wav_
        ' then 7.wav_, and 0 becomes "00" and plays 0.wav_ twice.
        If min.Substring(0, 1) = "0" Then
            Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(0, 1) & ".wav_")
            Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(1, 1) & ".wav_")
        End If

        ' Each minute from 10 to 19 has its own clip, named by both digits. For example, 14 plays
        ' 14.wav_.
        If min.Substring(0, 1) = "1" Then

            If min.Substring(1, 1) = "0" Then
                ' Builds "10.wav_" from the leading "1" plus a literal zero.
                Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(0, 1) & "0.wav_")
            End If

            If min.Substring(1, 1) = "1" Then
                Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(0, 1) & min.Substring(1, 1) & ".wav_")
            End If
            If min.Substring(1, 1) = "2" Then
                Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(0, 1) & min.Substring(1, 1) & ".wav_")
            End If
            If min.Substring(1, 1) = "3" Then
                Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(0, 1) & min.Substring(1, 1) & ".wav_")
            End If

            If min.Substring(1, 1) = "4" Then
                Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(0, 1) & min.Substring(1, 1) & ".wav_")

            End If

            If min.Substring(1, 1) = "5" Then
                Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(0, 1) & min.Substring(1, 1) & ".wav_")
            End If

            If min.Substring(1, 1) = "6" Then
                Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(0, 1) & min.Substring(1, 1) & ".wav_")
            End If

            If min.Substring(1, 1) = "7" Then
                Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(0, 1) & min.Substring(1, 1) & ".wav_")
            End If

            If min.Substring(1, 1) = "8" Then
                Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(0, 1) & min.Substring(1, 1) & ".wav_")
            End If

            If min.Substring(1, 1) = "9" Then
                Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(0, 1) & min.Substring(1, 1) & ".wav_")
            End If
        End If


        ' For 20 through 59, the tens clip is built by appending "0" to the first digit. The unit
        ' digit follows unless it is zero. For example, 37 plays 30.wav_ then 7.wav_.
        If min.Substring(0, 1) = "2" Then

            Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(0, 1) & "0.wav_")

            ' The empty branch skips the unit clip, so 20 plays only 20.wav_.
            If min.Substring(1, 1) = "0" Then
            Else
                Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(1, 1) & ".wav_")
            End If
        End If

        ' Same pattern for the thirties. For example, 30 plays only 30.wav_.
        If min.Substring(0, 1) = "3" Then

            Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(0, 1) & "0.wav_")

            If min.Substring(1, 1) = "0" Then
            Else
                Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(1, 1) & ".wav_")
            End If
        End If

        ' Same pattern for the forties. For example, 45 plays 40.wav_ then 5.wav_.
        If min.Substring(0, 1) = "4" Then

            Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(0, 1) & "0.wav_")

            If min.Substring(1, 1) = "0" Then
            Else
                Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(1, 1) & ".wav_")
            End If


        End If

        ' Same pattern for the fifties, the highest tens value a minute can reach.
        If min.Substring(0, 1) = "5" Then

            Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(0, 1) & "0.wav_")

            If min.Substring(1, 1) = "0" Then
            Else
                Sound.Play("\Storage Card\Program Files\StarTime\sounds\" & min.Substring(1, 1) & ".wav_")
            End If
        End If


        ' Played last, after the hour and minute clips, for every minute value.
        Sound.Play("\Storage Card\Program Files\StarTime\sounds\minutes.wav_")

    End Sub

End Module
