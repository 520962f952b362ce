' Runs a goodnight routine through the HomeSeer hs object, switching off lights, a fan, a heater,
' music and media hubs. Each step resolves a device reference from its name, fetches that device's
' control whose label matches the given text, and hands it to CAPIControlHandler, so the steps are
' independent and run one after another. A block of bedroom and bath devices is switched only when
' a guests virtual device reads 0, while the remaining steps run unconditionally.
Imports System.IO.Ports
Imports Scheduler

Class AlexaGoodnight
    Public Sub Main(ByVal Parms As Object)
        Dim afterSunset As Boolean = False
        If Now.TimeOfDay < CDate(hs.Sunrise).TimeOfDay Or Now.TimeOfDay > CDate(hs.Sunset).TimeOfDay Then
            afterSunset = True
        End If

        ' DeviceValueEx on the guests device gates this block: at 0 the bedroom and bath devices
        ' are turned off, and any other value leaves them as they are, so occupied guest rooms
        ' stay untouched.
        If hs.DeviceValueEx((hs.GetDeviceRefByName("Virtual Virtual Guests"))) = 0 Then
            ' The label must match a control that the device exposes, and labels vary by device
            ' type, which is why later steps send "Snap Off", "Activate", "All Zones Pause" or
            ' "PowerOff" instead of "Off".
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("All Bsmt Main OFF Link"), True, "Off", False, False))
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("J and J Bath Night Light"), True, "Off", False, False))
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("J and J Bath Vanity Light"), True, "Off", False, False))
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("J and J Bath Ceiling Light"), True, "Off", False, False))
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("J and J Bath Ceiling Fan"), True, "Off", False, False))
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("J and J Bath Ceiling Heat"), True, "Off", False, False))
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Middle Bedroom Lamps"), True, "Off", False, False))
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Middle Bedroom Ceiling Light"), True, "Off", False, False))

        End If

        ' This all-off device is triggered with its "On" control, so the label follows the
        ' device's own control, not the desired end state.
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Main Kitchen All Kitchen OFF"), True, "On", False, False))
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Laundry Laundry Ceiling"), True, "Off", False, False))
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Master Bath All Off Link"), True, "Snap Off", False, False))
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Garage Garage Ceiling"), True, "Off", False, False))
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("DeckALLOFF"), True, "Activate", False, False))
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Guest Bathroom Ceiling Light"), True, "Off", False, False))
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Office Desk"), True, "Off", False, False))
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("MissouriRoomLights"), True, "Snap Off", False, False))
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Great Room East Switches - Ch 1"), True, "Off", False, False))
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Great Room East Switches - Ch 2"), True, "Off", False, False))
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Dining Room West Switches"), True, "Off", False, False))
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Dining Room East Switches"), True, "Off", False, False))
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("AllInddorXmasLightsLink"), True, "Snap Off", False, False))
        ' Pauses every Sonos zone and then powers off two Harmony hubs, ending audio and media
        ' after the lights.
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Sonos Master Master"), True, "All Zones Pause", False, False))
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony Kitchen Hub"), True, "PowerOff", False, False))
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony MO Room Hub"), True, "PowerOff", False, False))

    End Sub
End Class
