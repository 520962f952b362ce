' Builds one spoken summary of the house and stores it in the HouseStatus global variable. It
' starts with the alarm area's status text, then reads device values one by one with
' hs.DeviceValueEx. It appends a clause for each room or group whose devices are away from their
' idle value, and a group clause is added once if any member is on. The garage doors count as open
' when either zone is not 1. The player chosen through AlexaToSonos.vb is read back from its
' variable, and the text is saved with a create-and-retry fallback.
Imports Scheduler
Imports System.Text
Imports HomeSeerAPI

Class HouseStatus
    Public Sub Main(Parms As Object)
        Dim st As New StringBuilder
        Dim s As String
        Dim dref As Integer

        'get alarm status
        dref = hs.GetDeviceRefByName("Elk M1 Area Status UltraM1G3 Plugin AreaStatus 01 [Area 1 Arming Status]")
        ' The reply always begins with this clause, so the saved text is never empty.
        st.Append("house alarm is " & hs.CAPIGetStatus(dref).Status)

        ' For the vent status devices, any non-zero value is reported as open.
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Virtual Virtual Bsmt Bdrm Vents Status")) <> 0 Then st.Append(",, , basement bedroom ceiling vents are open")
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Virtual Virtual Bsmt Main Vents Status")) <> 0 Then st.Append(",, , basement main ceiling vents are open")
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Virtual Virtual Bsmt Sewing Vents Status")) <> 0 Then st.Append(",, , basement sewing room ceiling vents are open")

        'storage doors
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Basement Storage StorageDoorEast")) <> 2 Then st.Append(",, , basement storage door east is open")
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Basement Storage StorageDoorWest")) <> 2 Then st.Append(",, , basement storage door west is open")
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Basement Storage CedarClosetDoor")) <> 2 Then st.Append(",, , basement cedar closet door is open")

        '***********************************************************
        'lights
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Bsmt Bedroom West Lamp")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Bsmt Bedroom N Bed Lamp")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Bsmt Bedroom S Bed Lamp")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Bsmt Bedroom Bath Shower")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Bsmt Bedroom Closet")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Bsmt Bedroom Bdrm Ceiling Wes")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Bsmt Bedroom Bdrm Bed North")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Bsmt Bedroom Bdrm Bed South")) <> 0 Then st.Append(", , basement bedroom lights are on")
        ' VB's Or evaluates every operand, so each device in a group is read even after one is
        ' found on. The clause is still appended once per group, not once per device.
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Basement Stor W Ceiling")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Basement Stor Ctr Ceiling")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Basement Stor SE Ceiling")) <> 0 Then st.Append(", , basement storage area lights are on")

        If hs.DeviceValueEx(hs.GetDeviceRefByName("Basement Main Ceiling")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Basement South Ceiling")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Basement Stairs")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Basement Game Table")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Basement Bar Lights")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Basement Hallway Ceiling")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Basement Closet Ceiling")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Basement East Ceiling")) <> 0 Then st.Append(", , basement main room lights are on")

        If hs.DeviceValueEx(hs.GetDeviceRefByName("Outside Lower Deck Cntr")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Outside Lower Deck East")) <> 0 Then st.Append(", lower deck lights are On")
        ' The deck switch channels are reported by what they feed: both left channels are heaters,
        ' right channel 1 is fans, and the middle channels together with right channel 2 are
        ' lights.
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Deck Left Switch - Ch 1")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Deck Left Switch - Ch 2")) <> 0 Then st.Append(", screened deck heaters are on")
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Deck Right Switch - Ch 1")) <> 0 Then st.Append(", screened deck fans are on")
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Deck Middle Switch - Ch 1")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Deck Middle Switch - Ch 2")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Deck Right Switch - Ch 2")) <> 0 Then st.Append(", screened deck lights are on")

        'jack and jill bathroom
        If hs.DeviceValueEx(hs.GetDeviceRefByName("J and J Bath Night Light")) <> 0 Then st.Append(", jack and jill bathroom night light is on")
        If hs.DeviceValueEx(hs.GetDeviceRefByName("J and J Bath Vanity Light")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("J and J Bath Ceiling Light")) <> 0 Then st.Append(", jack and jill bathroom lights are on")
        If hs.DeviceValueEx(hs.GetDeviceRefByName("J and J Bath Ceiling Heat")) <> 0 Then st.Append(", jack and jill bathroom ceiling heat is on")
        If hs.DeviceValueEx(hs.GetDeviceRefByName("J and J Bath Ceiling Fan")) <> 0 Then st.Append(", jack and jill bathroom ceiling fan is on")

        'middle bedroom
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Middle Bedroom Lamps")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Middle Bedroom Ceiling Light")) <> 0 Then st.Append(", middle bedroom lights are on")

        'master bathroom
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Master Bath MRT Counter")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Master Bath Ceiling")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Master Bath Tub")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Master Bath Outside Shower")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Master Bath Shower")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Master Bath Toilet Light")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Master Bath MRT Vanity")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Master Bath Accent Light")) <> 0 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Master Bath NORVORO Vanity")) <> 0 Then st.Append(", master bath lights are on")
        ' The master bath fan, and its floor heat further down, get their own clauses apart from
        ' the bath's light group.
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Master Bath Fan")) <> 0 Then st.Append(", master bath ceiling fan is on")

        'garage
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Garage Garage Ceiling")) <> 0 Then st.Append(", the garage light is on")

        'garage doors
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Elk M1 Zone UltraM1G3 Plugin Zone 066 [Garage Door SO]")) <> 1 Or
            hs.DeviceValueEx(hs.GetDeviceRefByName("Elk M1 Zone UltraM1G3 Plugin Zone 067 [Garage Door NO]")) <> 1 Then st.Append(", , a garage door is open")


        ' A missing variable or a failed read is swallowed and only skips the player clause.
        Dim sonosPlayer As String
        Try
            sonosPlayer = hs.GetVar("SonosPlayer").ToString
            ' A saved name of one character or less adds nothing.
            If sonosPlayer.Length > 1 Then st.Append(", ten is now controlling the " & sonosPlayer & " player")
        Catch ex As Exception
        End Try

        ' Guests are reported only for a value of exactly 1, unlike the not-idle tests above.
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Virtual Virtual Guests")) = 1 Then st.Append(", we have house guests")
        If hs.DeviceValueEx(hs.GetDeviceRefByName("Master Bath Floor")) <> 0 Then st.Append(", master bath floor heat is on")

        ' SaveVar signals failure with a non-empty return, after which the variable is created and
        ' the save tried once more. An exception takes the same create-and-retry path.
        Try
            s = hs.SaveVar("HouseStatus", st.ToString)
            If s.Length > 0 Then
                hs.CreateVar("HouseStatus")
                s = hs.SaveVar("HouseStatus", st.ToString)
                If s.Length > 0 Then hs.WriteLog("HouseStatus", "SaveVar RC: " & s)
            End If
        Catch ex As Exception
            hs.CreateVar("HouseStatus")
            s = hs.SaveVar("HouseStatus", st.ToString)
            If s.Length > 0 Then hs.WriteLog("HouseStatus", "SaveVar RC: " & s)
        End Try

    End Sub
End Class
