''' <summary>
''' Speaks a notice, then sets a series of lights to fixed dim levels and turns off the foyer
''' switch. Each light step fetches the device's percentage control by its label, writes the level
''' into ControlValue, and passes it to CAPIControlHandler. Early devices are addressed by numeric
''' reference, later ones by name lookup.
''' </summary>
Public Class TryIt

    Public Sub Main()
        Dim tControl As HomeSeerAPI.CAPI.CAPIControl
        Dim tControlResponse As HomeSeerAPI.CAPI.CAPIControlResponse

        hs.Speak(" ok too late! Living room dimmed", False, "")
        ' living room dimmers
        tControl = hs.CAPIGetSingleControl(100, True, "Brightness (value)%", False, False)
        ' For a "(value)%" control the level comes from ControlValue, here 35, so it must be set
        ' before the handler call.
        tControl.ControlValue = 35
        tControlResponse = hs.CAPIControlHandler(tControl)
        tControl.ControlValue = 35
        tControlResponse = hs.CAPIControlHandler(tControl)
        ' back closet light
        tControl = hs.CAPIGetSingleControl(81, True, "Dim (value)%", False, False)
        tControl.ControlValue = 35
        tControlResponse = hs.CAPIControlHandler(tControl)
        ' entry study front dimmers
        tControl = hs.CAPIGetSingleControl(98, True, "Brightness (value)%", False, False)
        tControl.ControlValue = 40
        tControlResponse = hs.CAPIControlHandler(tControl)
        ' entry study rear keypad dimmers
        tControl = hs.CAPIGetSingleControl(95, True, "Brightness (value)%", False, False)
        tControl.ControlValue = 50
        tControlResponse = hs.CAPIControlHandler(tControl)
        ' foyer door switch
        hs.CAPIControlHandler(hs.CAPIGetSingleControl(107, True, "Off", False, False))

        ' picture lamp in living room
        tControl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Ground Living Area Picture Lamps"), True, "Brightness (value)%", False, False)
        tControl.ControlValue = 40
        tControlResponse = hs.CAPIControlHandler(tControl)


        ' Ground Dining Dining Area Window Spot
        tControl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Ground Dining Dining Area Window Spot"), True, "Dim (value)%", False, False)
        tControl.ControlValue = 30
        tControlResponse = hs.CAPIControlHandler(tControl)


        tControl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Ground Dining Dining Lamps"), True, "Brightness (value)%", False, False)
        tControl.ControlValue = 30
        tControlResponse = hs.CAPIControlHandler(tControl)


        ' "1st Floor Landing / Stair Stair Picture Spots Node 9"
        tControl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("1st Floor Landing / Stair Stair Picture Spots Node 9"), True, "Dim (value)%", False, False)
        tControl.ControlValue = 34
        tControlResponse = hs.CAPIControlHandler(tControl)

        ' "1st Floor Landing / Stair Stair Wall Washers"
        tControl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("1st Floor Landing / Stair Stair Wall Washers"), True, "Brightness (value)%", False, False)
        tControl.ControlValue = 45
        tControlResponse = hs.CAPIControlHandler(tControl)

    End Sub
End Class
