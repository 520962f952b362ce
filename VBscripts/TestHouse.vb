' Exercises the path from a voice request to the house devices. It stores a success message in
' HouseStatus, then drives devices so each step can be seen or heard. Two lights are switched on
' and then off and returned to the level read before the test. A phrase is spoken through
' SendToTablet.vb and speaker 39, an event is triggered, and the kitchen TV activity is started,
' later powered off and followed by an IR power toggle through a plugin call.
Imports Scheduler
Imports System.Text
Imports HomeSeerAPI

Class TestHouse

    Public Sub Main(Parms As Object)
        Dim st As New StringBuilder
        Dim s As String
        Dim capiCtrl As CAPI.CAPIControl
        Dim capiResp As CAPI.CAPIControlResponse
        Dim d As Double

        st.Append("the house successfully processed the echo request")

        s = hs.SaveVar("HouseStatus", st.ToString)
        If s.Length > 0 Then
            hs.CreateVar("HouseStatus")
            s = hs.SaveVar("HouseStatus", st.ToString)
            If s.Length > 0 Then hs.WriteLog("TestHouse", "SaveVar RC: " & s)
        End If
        capiCtrl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony Kitchen Hub"), True, "Watch Kitchen TV", False, False)
        capiResp = hs.CAPIControlHandler(capiCtrl)

        ' The current value is kept in d so the brightness control can restore it after the on/off
        ' cycle; for example, a light at 40 ends back at 40.
        d = hs.DeviceValueEx(hs.GetDeviceRefByName("Main Kitchen Hanging Lights Over Counter"))
        capiCtrl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Main Kitchen Hanging Lights Over Counter"), True, "On", False, False)
        capiResp = hs.CAPIControlHandler(capiCtrl)
        hs.WaitSecs(5)
        capiCtrl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Main Kitchen Hanging Lights Over Counter"), True, "Off", False, False)
        capiResp = hs.CAPIControlHandler(capiCtrl)
        hs.WaitSecs(5)
        capiCtrl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Main Kitchen Hanging Lights Over Counter"), True, "Brightness (value)%", False, False)
        capiCtrl.ControlValue = d
        capiResp = hs.CAPIControlHandler(capiCtrl)
        hs.RunScriptFunc("SendToTablet.vb", "Main", "Speak it is always good to talk to the echo", False, True)
        hs.WaitSecs(4)
        hs.SpeakEx(39, "I like to talk to the echo too", False, "")

        d = hs.DeviceValueEx(hs.GetDeviceRefByName("Missouri Room Ceiling Light"))
        capiCtrl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Missouri Room Ceiling Light"), True, "On", False, False)
        capiResp = hs.CAPIControlHandler(capiCtrl)
        hs.WaitSecs(4)
        capiCtrl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Missouri Room Ceiling Light"), True, "Off", False, False)
        capiResp = hs.CAPIControlHandler(capiCtrl)
        hs.WaitSecs(4)
        ' This light is restored through a control with a different label than the one above,
        ' again carrying the value saved in d.
        capiCtrl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Missouri Room Ceiling Light"), True, "Dim (value)%", False, False)
        capiCtrl.ControlValue = d
        capiResp = hs.CAPIControlHandler(capiCtrl)

        hs.TriggerEvent("AlexaTest")

        'turn the tv off
        capiCtrl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Hubs Harmony Kitchen Hub"), True, "PowerOff", False, False)
        capiResp = hs.CAPIControlHandler(capiCtrl)

        hs.PluginFunction("IRTrans", "", "SendIR", New Object() {"kitchen_tv", "powertoggle"})

    End Sub

End Class
