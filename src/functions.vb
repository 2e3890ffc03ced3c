' Writes timestamped lines to LoconetChecker's shared writer, with each stamp built from the local
' clock as a zero-padded HH:MM:SS.mmm string. log_message reads LoconetChecker.log_ongoing and
' uses sw only while that flag is true, so sw must be ready whenever the flag is set.
Option Strict Off
Option Explicit On

Module functions

    ''' <summary>
    ''' Drops the message silently when logging is off. Otherwise each line is the time, a tab, then
    ''' the text.
    ''' </summary>
    Sub log_message(ByRef log_msg As String)
        If (LoconetChecker.log_ongoing) Then
            LoconetChecker.sw.WriteLine(getTime() & vbTab & log_msg)
            ' Flushing after every line pushes it out of the writer's buffer at once instead of
            ' waiting for a later write or close.
            LoconetChecker.sw.Flush()
        End If
    End Sub



    ''' <summary>
    ''' Returns the local time of day as HH:MM:SS.mmm with each field zero-padded. No date part is
    ''' included.
    ''' </summary>
    Public Function getTime() As String

        Dim heure As DateTime
        Dim chaine As String
        Dim ms As String


        ' Date.Now is read once so hour, minute, second and millisecond all come from the same
        ' instant.
        heure = Date.Now
            ms = (heure.Millisecond).ToString
            ' Pads milliseconds to three digits: 7 becomes 007, 42 becomes 042, and 250 stays as
            ' it is.
            If (heure.Millisecond < 100) Then
                If (heure.Millisecond < 10) Then
                    ms = "00" & (heure.Millisecond).ToString
                Else
                    ms = "0" & (heure.Millisecond).ToString
                End If
            End If

            ' Hours 0 to 9 get a leading zero, and the hour-zero branch builds the same strings as
            ' the 1 to 9 branch. For example, 9:05:03 with 7 ms gives 09:05:03.007.
            If (heure.Hour <= 9) Then
                If (heure.Hour = 0) Then
                    If (heure.Minute <= 9) Then
                        If (heure.Second <= 9) Then
                            chaine = "0" & (heure.Hour).ToString & ":0" & (heure.Minute).ToString & ":0" & (heure.Second).ToString & "." & ms
                        Else
                            chaine = "0" & (heure.Hour).ToString & ":0" & (heure.Minute).ToString & ":" & (heure.Second).ToString & "." & ms
                        End If
                    Else
                        If (heure.Second <= 9) Then
                            chaine = "0" & (heure.Hour).ToString & ":" & (heure.Minute).ToString & ":0" & (heure.Second).ToString & "." & ms
                        Else
                            chaine = "0" & (heure.Hour).ToString & ":" & (heure.Minute).ToString & ":" & (heure.Second).ToString & "." & ms
                        End If
                    End If
                Else
                    If (heure.Minute <= 9) Then
                        If (heure.Second <= 9) Then
                            chaine = "0" & (heure.Hour).ToString & ":0" & (heure.Minute).ToString & ":0" & (heure.Second).ToString & "." & ms
                        Else
                            chaine = "0" & (heure.Hour).ToString & ":0" & (heure.Minute).ToString & ":" & (heure.Second).ToString & "." & ms
                        End If
                    Else
                        If (heure.Second <= 9) Then
                            chaine = "0" & (heure.Hour).ToString & ":" & (heure.Minute).ToString & ":0" & (heure.Second).ToString & "." & ms
                        Else
                            chaine = "0" & (heure.Hour).ToString & ":" & (heure.Minute).ToString & ":" & (heure.Second).ToString & "." & ms
                        End If
                    End If
                End If
            Else
                ' Hours 10 to 23 are already two digits, so only minute and second are padded, as
                ' in 14:05:30.250.
                If (heure.Minute <= 9) Then
                If (heure.Second <= 9) Then
                    chaine = (heure.Hour).ToString & ":0" & (heure.Minute).ToString & ":0" & (heure.Second).ToString & "." & ms
                Else
                    chaine = (heure.Hour).ToString & ":0" & (heure.Minute).ToString & ":" & (heure.Second).ToString & "." & ms
                End If
            Else
                If (heure.Second <= 9) Then
                    chaine = (heure.Hour).ToString & ":" & (heure.Minute).ToString & ":0" & (heure.Second).ToString & "." & ms
                Else
                    chaine = (heure.Hour).ToString & ":" & (heure.Minute).ToString & ":" & (heure.Second).ToString & "." & ms
                End If
            End If
            End If


        ' VB names are case-insensitive, so this assignment sets getTime's return value.
        gettime = chaine

    End Function


End Module
