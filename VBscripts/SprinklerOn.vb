''' <summary>
''' Two scripts drive the "Rain8 East Front" device by picking a control by its position in the
''' array CAPIGetControl returns and running it: SprinklerOn takes index 1 and SprinklerOff takes
''' index 0.
''' </summary>
Public Class SprinklerOn
    Public Sub Main(ByVal Parms As String)
        Dim sprinklerOff As String = "Rain8 East Front"
        Dim SprinklerOffRef = hs.GetDeviceRefByName(sprinklerOff)

        Dim controlOn As HomeSeerAPI.CAPI.CAPIControl

        Dim allControls As HomeSeerAPI.CAPI.CAPIControl() = hs.CAPIGetControl(SprinklerOffRef)

        ' Relies on the device listing its controls in that order, and an array with fewer than
        ' two entries throws.
        controlOn = allControls(1)
        hs.CAPIControlHandler(controlOn)

    End Sub
End Class
Public Class SprinklerOff
    Public Sub Main(ByVal Parms As String)
        Dim sprinklerOff As String = "Rain8 East Front"
        Dim SprinklerOffRef = hs.GetDeviceRefByName(sprinklerOff)

        Dim controlOff As HomeSeerAPI.CAPI.CAPIControl

        Dim allControls As HomeSeerAPI.CAPI.CAPIControl() = hs.CAPIGetControl(SprinklerOffRef)

        controlOff = allControls(0)
        hs.CAPIControlHandler(controlOff)

    End Sub
End Class
