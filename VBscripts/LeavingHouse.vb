' Runs the leaving-home sequence. It sets the occupancy device to Away, activates the
' all-kitchen-off device, triggers the TV-off event, speaks a goodbye, pauses all player zones,
' sends a notice through SendAnEmail.vb and turns the leaving-house link off. After dark it also
' lights the garage and kitchen counter and deactivates the garage link 180 seconds later.
Imports Scheduler

Class LeavingHouse
    Public Sub Main(Parms As Object)
        Dim InTheEvening As Boolean

        ' After dark means before sunrise or after sunset, comparing times of day only; for
        ' example, 21:00 with sunset at 19:30 gives True.
        InTheEvening = (Now.TimeOfDay < CDate(hs.Sunrise).TimeOfDay Or Now.TimeOfDay > CDate(hs.Sunset).TimeOfDay)
        If InTheEvening Then
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Garage Ceiling Link"), True, "Activate", False, False))
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Main Kitchen Counter Puck Lights"), True, "On", False, False))
        End If

        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Virtual Virtual HouseOccupied"), True, "Away", False, False))
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Main Kitchen All Kitchen OFF"), True, "On", False, False))

        'turn both tv's off
        hs.TriggerEvent("TurnTVsOFF")
        hs.SpeakEx(37, "Goodbye", True, "")
        hs.WaitSecs(15)
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Sonos Master Master"), True, "All Zones Pause", False, False))
        hs.RunScriptFunc("SendAnEmail.vb", "Main", "Empty~5555550100@txt.att.net~Empty House", True, True)

        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Leaving House Link"), True, "Off", False, False))
        If InTheEvening Then
            hs.WaitSecs(180)
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Garage Ceiling Link"), True, "Deactivate", False, False))
        End If
    End Sub

End Class
