''' <summary>
''' Turns a spoken request into remote-control commands for the kitchen TV devices and returns the
''' sentence to speak back. FirstRequest splits its input at "|" into a phrase and an optional
''' channel. It tests the phrase against keywords in a fixed order and fires the matching control
''' through hs.CAPIControlHandler. Network names and bare channel numbers both end in ChangeChannel,
''' which sends one digit control per character to the DTV2 device. Main does nothing.
''' </summary>
Class AlexaKitchenTV
    Public Sub Main(ByVal Parms As Object)

    End Sub
    Public Function FirstRequest(ByVal parm As String) As String
        Dim s As String
        hs.WriteLog("aTV1", parm)
        Dim params() As String = parm.Split(Convert.ToChar("|"))
        Dim channel As String = params(0).ToUpper.Trim
        ' Both parts are upper-cased and trimmed, so the tests ignore case and padding. params(1)
        ' is read without a check, so the input must contain a "|", even with nothing after it.
        Dim name As String = params(1).ToUpper.Trim
        If channel = "NO" Then Return "ok, all done"
        Dim narray() As String
        ' The phrase is split into words so that "ON" matches only as a whole word, while the
        ' other keywords match anywhere in the phrase.
        narray = channel.Split(Convert.ToChar(" "))
        ' Branches are tried top to bottom and only the first match acts, so a phrase holding both
        ' "OFF" and "UP" only powers off.
        If channel.Contains("OFF") Then        ' end the program call
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony Kitchen Hub"), True, "PowerOff", False, False))
            Return "OK, turning kitchen tv off"
        ElseIf channel.Contains("LOUDER") Or channel.Contains("UP") Then ' turn volume up
            ' Each volume request presses the button five times.
            For i = 1 To 5
                hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony Kitchen TV"), True, "VolumeUp", False, False))
            Next
            Return "another request?"

        ElseIf channel.Contains("SOFTER") Or channel.Contains("DOWN") Then  ' turn volume down
            For i = 1 To 5
                hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony Kitchen TV"), True, "VolumeDown", False, False))
            Next
            Return "another request?"

        ElseIf narray.Contains("ON") Then        ' respond to on.  left end program above bcause phone wants to turn 'OFF'
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony Kitchen Hub"), True, "Watch Kitchen TV", False, False))
            Return "ok, on, another request?"

        ElseIf channel.Contains("MUTE") Then
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony Kitchen TV"), True, "Mute", False, False))
            Return "another request?"
        ElseIf channel.Contains("PLAY") Then
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony DTV2"), True, "Play", False, False))
            Return "another request?"
        ElseIf channel.Contains("PAUSE") Then
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony DTV2"), True, "Pause", False, False))
            Return "another request?"
        Else
            ' These are parallel arrays: nName(i) tunes nChannel(i). Names match by substring in
            ' array order, so "FOX SPORTS" and "FOX NEWS" must stay before "FOX"; otherwise "FOX
            ' NEWS" would hit "FOX" and tune 2 instead of 360.
            Dim nName() As String = {"FOX SPORTS", "FOX NEWS", "FOX", "C. B. S.", "N. B. C.", "A. B. C.", "ABC", "E. S. P. N.", "ESPN", "WEATHER"}
            Dim nChannel() As String = {"671", "360", "2", "4", "5", "30", "30", "206", "206", "362"}
            For i As Integer = 0 To nName.Length - 1
                If channel.Contains(nName(i)) Then
                    s = ChangeChannel(nChannel(i))
                    Return "Channel Number " & nChannel(i) & " , another request?"
                End If
            Next
            'If we are still here, then the user said same channel, or a ne channel number
            If name.Length > 0 Then
                'run this if we came from a tile with  coomand & name
                s = ChangeChannel(name)
            End If
            ' If nothing matched and the channel part is empty, no command is sent and only the
            ' prompt is returned.
            Return "another request? say no to quit?"
        End If
    End Function
    ''' <summary>
    ''' Sends one digit control per character, left to right; for example "206" gives 2, then 0,
    ''' then 6. It returns "" when every character is a digit or the input is empty. At the first
    ''' non-digit it logs the whole input and returns an error text, but digits sent before it stay
    ''' sent, so "2a" sends 2 and then stops.
    ''' </summary>
    Friend Function ChangeChannel(ChNumber As String) As String
        Dim i As Integer
        Dim s As String
        For i = 0 To ChNumber.Length - 1
            s = ChNumber.Substring(i, 1)
            Select Case s
                Case "0"
                    hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony DTV2"), True, "0", False, False))
                Case "1"
                    hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony DTV2"), True, "1", False, False))
                Case "2"
                    hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony DTV2"), True, "2", False, False))
                Case "3"
                    hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony DTV2"), True, "3", False, False))
                Case "4"
                    hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony DTV2"), True, "4", False, False))
                Case "5"
                    hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony DTV2"), True, "5", False, False))
                Case "6"
                    hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony DTV2"), True, "6", False, False))
                Case "7"
                    hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony DTV2"), True, "7", False, False))
                Case "8"
                    hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony DTV2"), True, "8", False, False))
                Case "9"
                    hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony DTV2"), True, "9", False, False))
                Case Else
                    hs.WriteLog("KitTV", "ChangeChannel parm contains non-digit. Parm:" & ChNumber)
                    Return "Error, see HS log"
            End Select
        Next
        Return ""
    End Function
End Class
