' Sets the office player's volume device to 10 by sending its percent control with a ControlValue
' of 10.
Imports HomeSeerAPI

Class trysomething
    Public Sub Main(Parms As Object)
        Dim capiCtrl As CAPI.CAPIControl
        Dim capiResp As CAPI.CAPIControlResponse

        capiCtrl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Sonos Office Volume"), True, "Volume (value)%", False, False)
        capiCtrl.ControlValue = 10
        capiResp = hs.CAPIControlHandler(capiCtrl)
    End Sub
End Class
