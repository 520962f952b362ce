' Handles a voice request to choose which player the house controls. When the phrase contains
' "control", GetPlayerName maps a room keyword to a player device name, and Main saves that name
' to a global variable and writes a spoken reply to HouseStatus. A non-empty return from
' hs.SaveVar counts as failure: the variable is created, the save is retried once, and a second
' failure is logged.
Imports System.Text

Class AlexaToSonos

    Public Sub Main(Parms As Object)

        Dim aString As New StringBuilder
        Dim s As String
        Dim sonosPower As String
        Dim input As String = Parms.ToString

        'check that we heard "control"
        If input.ToUpper.Trim.Contains("CONTROL") Then
            sonosPower = GetPlayerName(input)
            If sonosPower.Length < 1 Then
                aString.Append("I heard, " & input & " , could not determine a valid sonos player name.  please try again")
            Else
                s = hs.SaveVar("SonosPlayer", sonosPower)
                If s.Length > 0 Then
                    hs.CreateVar("SonosPlayer")
                    s = hs.SaveVar("SonosPlayer", sonosPower)
                    If s.Length > 0 Then hs.WriteLog("AlexaToSonos", "SaveVar RC: " & s)
                End If
                aString.Append("TEN now controlling " & sonosPower & " player")
            End If
        End If
        ' This runs even when the phrase lacks "control", and in that case HouseStatus is
        ' overwritten with an empty string.
        s = hs.SaveVar("HouseStatus", aString.ToString)
        If s.Length > 0 Then
            hs.CreateVar("HouseStatus")
            s = hs.SaveVar("HouseStatus", aString.ToString)
            If s.Length > 0 Then hs.WriteLog("HouseStatus", "SaveVar RC: " & s)
        End If

    End Sub
    ''' <summary>
    ''' Returns the device for the first keyword, in array order, found anywhere in the lower-cased
    ''' phrase, or "" if none matches; for example "control the deck and kitchen" yields
    ''' allDevices(0).
    ''' </summary>
    Private Function GetPlayerName(ByVal AlexaString As String) As String
        Dim allNames(7) As String
        Dim allDevices(7) As String

        allNames(0) = "deck"
        allNames(1) = "sewing"
        allNames(2) = "bedroom"
        allNames(3) = "basement"
        allNames(4) = "computer"
        allNames(5) = "office"
        allNames(6) = "great"
        allNames(7) = "kitchen"

        allDevices(0) = "Sonos Deck East"
        allDevices(1) = "Sonos Sewing Room"
        allDevices(2) = "Sonos Master Bedroom"
        allDevices(3) = "Sonos Basement"
        allDevices(4) = "Sonos Computer Room"
        allDevices(5) = "Sonos Office"
        allDevices(6) = "Sonos Great Room"
        allDevices(7) = "Sonos Kitchen"
        For i As Integer = 0 To allNames.Length - 1
            If AlexaString.ToLower.Trim.Contains(allNames(i)) Then Return allDevices(i)
        Next
        Return ""
    End Function
End Class
