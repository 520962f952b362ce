' Arms the alarm area in stay mode and saves a spoken result to the HouseStatus global variable.
' An area value of 2 is read as armed stay, and if it already holds, nothing is sent. Otherwise
' the Armed Stay control is sent, one second is allowed, and the value is checked, with one more
' attempt before failure is reported. Every path reaches done, where the text is saved with a
' create-and-retry fallback and logged.
Imports System.Text
Imports Scheduler
Imports HomeSeerAPI

Class SetHouseAlarmAway

    Public Sub Main(Parms As Object)
        Dim st As New StringBuilder
        Dim s As String
        Dim capiCtrl As CAPI.CAPIControl
        Dim capiResp As CAPI.CAPIControlResponse

        If hs.DeviceValueEx(hs.GetDeviceRefByName("Elk M1 Area UltraM1G3 Plugin Area 01 [Homeowners]")) = 2 Then
            st.Append("alarm is already set to, stay")
            GoTo done
        End If
        capiCtrl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Elk M1 Area UltraM1G3 Plugin Area 01 [Homeowners]"), True, "Armed Stay", False, False)
        capiResp = hs.CAPIControlHandler(capiCtrl)
        hs.WaitSecs(1)
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Elk M1 Area UltraM1G3 Plugin Area 01 [Homeowners]")) = 2 Then
            st.Append("alarm successfully set to, stay")
            GoTo done
        End If
        capiCtrl = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Elk M1 Area UltraM1G3 Plugin Area 01 [Homeowners]"), True, "Armed Stay", False, False)
        capiResp = hs.CAPIControlHandler(capiCtrl)
        hs.WaitSecs(1)
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Elk M1 Area UltraM1G3 Plugin Area 01 [Homeowners]")) = 2 Then
            st.Append("alarm successfully set to, stay")
            GoTo done
        End If

        ' This is reached only when both attempts left the value other than 2.
        st.Append("could not set alarm to stay, check all zones")
done:
        'save the status
        s = hs.SaveVar("HouseStatus", st.ToString)
        If s.Length > 0 Then
            hs.CreateVar("HouseStatus")
            s = hs.SaveVar("HouseStatus", st.ToString)
            If s.Length > 0 Then hs.WriteLog("SetHouseAlarmAway", "Error, SaveVar RC: " & s)
        End If
        hs.WriteLog("SetHouseAlarmAway", "Response to Alexa: " & st.ToString)
    End Sub
End Class
