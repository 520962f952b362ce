' Collects HomeSeer event scripts for caller-ID handling, phone-call logging, push messages,
' email, night lighting, timed shutoffs and weather alerts. PbxRecordReceived parses a PBX record
' held in a device string. It names the caller from a local SQLite lookup, falling back to the
' OpenCNAM web service, then logs the call and hands text to the SendToTablet and SendAnEmail
' scripts by name through RunScriptFunc. Those scripts take plain string parameters, so each
' caller must pack its text in the format the receiver splits, such as subject~recipient~body for
' email. The only state kept between method calls is PbxRecordReceived's PhoneNumberType field,
' written by the lookups and read when logging.
Imports System.IO
Imports System.Net.Mail
Imports HomeSeerAPI

''' <summary>
''' Test entry point that looks up the number in the first pipe-separated field of Parms and logs it
''' beside the name that comes back.
''' </summary>
Class GetCallerId

    Public Sub Main(ByVal Parms As Object)

        Dim AllParms() As String
        Dim PhoneNumber As String

        ' Only field 0 is used; a Parms with no pipe still yields one field, the whole string.
        AllParms = Parms.ToString.Split(Convert.ToChar("|"))
        PhoneNumber = AllParms(0)

        hs.WriteLog("CallerId Test", "P=" & AllParms(0).ToString & "  N=" & GetFromOpenCNAM(PhoneNumber))

    End Sub
    Public Function GetFromOpenCNAM(ByVal PhoneNumber As String) As String
        Dim WebValue As String

        ' This function fronts the real query function if validity checks succeed
        ' User facing query returns just the caller's name if found, or empty string if any error including "caller not found" 

        ' FILTER: We expect to be called with a 10-digit phone number.  So validate
        If PhoneNumber.Length <> 10 Then
            ' Invalid -- not 10 digits
            hs.WriteLog("GetFromOpenCNAM", "Supplied parameter not 10 digits exactly: " & PhoneNumber.ToString)
            Return ""
        End If

        ' 1st try no auth param 
        WebValue = SendOpenCNAM(PhoneNumber, False)
        ' Not-found and every failure both come back as an empty string, so a 404 on the
        ' unauthenticated try also triggers the second, authenticated request.
        If WebValue = "" Then
            WebValue = SendOpenCNAM(PhoneNumber, True)
        End If

        GetFromOpenCNAM = WebValue

    End Function

    ''' <summary>
    ''' Builds the URL from the base plus the number and adds the account query string only when
    ''' UseAuthentication is True. Returns the raw response body on HTTP 200, or an empty string on
    ''' any failure.
    ''' </summary>
    Public Function SendOpenCNAM(ByVal sPhoneNumber As String, ByVal UseAuthentication As Boolean) As String

        Dim sURL As String = " https://api.opencnam.com/v2/phone/"
        Dim TestCommand As String
        Dim Response As String = ""

        Dim sAuthParmsTest As String = "?account_sid=YOUR_ACCOUNT_SID&auth_token=YOUR_AUTH_TOKEN"

        ' Version 1.x:  Does not use authentication
        ' Version 2:  Requires authentication
        TestCommand = sURL & sPhoneNumber

        If UseAuthentication Then
            TestCommand = TestCommand & sAuthParmsTest
        End If

        Try
            Dim objHttpRequest As System.Net.HttpWebRequest
            Dim objHttpResponse As System.Net.HttpWebResponse
            Dim intStatusCode As Integer

            objHttpRequest = System.Net.WebRequest.Create(TestCommand)
            objHttpRequest.ContentType = "text/html"
            objHttpRequest.UserAgent = "Mozilla/5.0 (compatible; MSIE 10.0; Windows NT 6.2; WOW64; Trident/6.0)"
            objHttpRequest.Method = "GET"
            ' Timeout is in milliseconds, so the lookup gives up after one second.
            objHttpRequest.Timeout = 1000
            objHttpRequest.AllowAutoRedirect = True

            objHttpResponse = objHttpRequest.GetResponse
            intStatusCode = objHttpResponse.StatusCode

            If intStatusCode = 200 Then
                Response = New StreamReader(objHttpResponse.GetResponseStream).ReadToEnd
            Else
                Return ""
            End If

            objHttpResponse.Close()

        Catch ex As System.Net.WebException

            ' Not Found (404) is common
            If ex.Message.Contains("(404)") Then
                Return ""
            End If

            ' Status codes are recognized by finding the number in parentheses within the
            ' exception message text. Each recognized code logs the base URL and number, without
            ' the query string, and returns empty.
            If ex.Message.Contains("(401)") Then
                hs.WriteLog("SendOpenCNAM", "Authorization Failed, URL: " & sURL & sPhoneNumber)
                Return ""
            End If

            If ex.Message.Contains("(400)") Then
                hs.WriteLog("SendOpenCNAM", "Invalid Phone Number, URL: " & sURL & sPhoneNumber)
                Return ""
            End If

            If ex.Message.Contains("(403)") Then
                hs.WriteLog("SendOpenCNAM", "Exceeded Request Limit, URL: " & sURL & sPhoneNumber)
                Return ""
            End If

            If ex.Message.Contains("(402)") Then
                hs.WriteLog("SendOpenCNAM", "Account is Deliquent, URL: " & sURL & sPhoneNumber)
                Return ""
            End If

            ' Any other WebException, such as a timeout, logs the full exception text.
            hs.WriteLog("SendOpenCNAM", "HTTP Request Failed: " & ex.ToString)
            Return ""
        End Try

        SendOpenCNAM = Response

    End Function


    '     These are the error codes in addition to a potential HTTP error code (503, among
    '     others) send via HTTP status code (instead of sending 200 OK).

    '     401 Authorization failed
    '     402 Account deliquent (needs payment)
    '     400 Invalid phone number
    '     403 Request limit exceeded (e.g., 300 queries / second)
End Class

''' <summary>
''' Handles one PBX record: it names the caller, then announces, logs or forwards the call depending
''' on the record kind.
''' </summary>
Public Class PbxRecordReceived

    ''' <summary>
    ''' Written by GetFromLocalDb with the database Type, or three spaces on a miss. Main overwrites
    ''' it with From Web when it falls back to the web lookup, and stores it as the Type of
    ''' inbound-call log rows.
    ''' </summary>
    Private PhoneNumberType As String
    ''' <summary>
    ''' Lookup database for GetFromLocalDb, which expects a PhoneNumbers table with Number, Name and
    ''' Type columns.
    ''' </summary>
    Private DatabaseFile As String = "d:\files\maillist\MailList.db3"
    ''' <summary>
    ''' Call log database written by AddToLogDatabase, which creates its table and index if they are
    ''' absent.
    ''' </summary>
    Private LogDatabaseFile As String = "d:\files\Lantavan D Web Sites\PhoneCalls.db3"


    Public Sub Main(ByVal Parms As Object)

        Dim PbxDeviceName As String = "tenHsPanPbx01"
        Dim DeviceRef As Integer = hs.GetDeviceRef(PbxDeviceName)
        Dim DeviceRecord As String
        Dim RecordParts() As String
        Dim CallerName As String

        ' A reference below 1 means the device was not found, so the record is not processed.
        If DeviceRef < 1 Then
            hs.WriteLog("PbxRecordReceived", "Device " & PbxDeviceName & " Not Found")
            Return
        End If

        DeviceRecord = hs.DeviceString(DeviceRef).Trim
        ' Records shorter than five characters are rejected before splitting.
        If DeviceRecord.Length < 5 Then
            hs.WriteLog("PbxRecordReceived", "Invalid PBX Record: " & DeviceRecord)
            Return
        End If

        RecordParts = DeviceRecord.Split(Convert.ToChar(","))

        ' The record must hold exactly five comma-separated fields. Field 0 is the record kind,
        ' field 1 the number, and field 4 is reported as the call length in seconds; a comma
        ' inside any field changes the count and drops the record.
        If RecordParts.Length <> 5 Then
            hs.WriteLog("PbxRecordReceived", "Invalid PBX Record: " & DeviceRecord)
            Return
        End If

        ' Calling-Id is "CID", Inbound-Call is "IN"
        CallerName = ""
        If (RecordParts(0).Trim.ToUpper = "CID") Or (RecordParts(0).Trim.ToUpper = "IN") Then
            Dim PhoneNumber As String = RecordParts(1).Trim
            ' Normalizes to 10 digits for the lookups. A 7-digit number gets a fixed three-digit
            ' prefix, and an 11-digit one loses its first character, so 15551234567 becomes
            ' 5551234567; other lengths pass through and are turned away by GetFromOpenCNAM's
            ' length check.
            If PhoneNumber.Length = 7 Then PhoneNumber = "314" & PhoneNumber
            If PhoneNumber.Length = 11 Then PhoneNumber = PhoneNumber.Substring(1, 10)

            CallerName = GetFromLocalDb(PhoneNumber)
            ' Names under three characters, including the empty not-found result, fall back to the
            ' web lookup, whose whole response body becomes the name.
            If CallerName.Length < 3 Then
                CallerName = GetFromOpenCNAM(PhoneNumber)
                PhoneNumberType = "From Web"
            End If

        End If


        ' The messages and log rows below format the raw field 1, not the normalized number, so a
        ' leading 0 or 1 shows up as a dotted prefix.
        Select Case RecordParts(0).Trim.ToUpper

            Case "CID"
                hs.SpeakEx(38, "House Phone is Ringing", False, "")
                ' The spoken-name message is sent only when a name of at least two characters was
                ' found.
                If CallerName.Length > 1 Then hs.RunScriptFunc("SendToTablet.vb", "Main", "SpeakCall From " & CallerName, True, True)
                hs.RunScriptFunc("SendToTablet.vb", "Main", "PbxRecord" & FormatPhoneNumber(RecordParts(1)) + "  " + CallerName, True, True)
                ' Ringing records are logged with the fixed type Call, while inbound records use
                ' PhoneNumberType.
                AddToLogDatabase(FormatPhoneNumber(RecordParts(1)), CallerName, "Call")

            Case "IN"
                AddToLogDatabase(FormatPhoneNumber(RecordParts(1)), CallerName, PhoneNumberType)
                ' Sends the same text to two recipients through the SendAnEmail script, packed as
                ' subject~recipient~body to match the tilde split it performs.
                hs.RunScriptFunc("SendAnEmail.vb", "Main", "Home Phone~5550100001@sms.example~PbxRecord" & FormatPhoneNumber(RecordParts(1)) & "  " & CallerName & "  " & RecordParts(4) & " seconds", True, True)
                hs.RunScriptFunc("SendAnEmail.vb", "Main", "Home Phone~5550100002@sms.example~PbxRecord" & FormatPhoneNumber(RecordParts(1)) & "  " & CallerName & "  " & RecordParts(4) & " seconds", True, True)

            ' Any other record kind is ignored.
            Case Else

        End Select

    End Sub


    ''' <summary>
    ''' Opens the log database on each call, makes sure the PhoneLog table and its index exist, and
    ''' inserts one row. The caller's values go in as parameters, while the timestamp is written
    ''' into the SQL text.
    ''' </summary>
    Private Sub AddToLogDatabase(ByVal pPhoneNumber As String, ByVal pCallerName As String, ByVal pCallerType As String)

        Dim sql As String
        Dim dbcmd As System.Data.SQLite.SQLiteCommand
        Dim sql2 As New System.Text.StringBuilder
        Dim dbcon As New System.Data.SQLite.SQLiteConnection

        ' Data columns- DateTime, Number, Name, Type(Inbound, Outbound)

        dbcon.ConnectionString = "data source=" & Chr(34) & LogDatabaseFile & Chr(34)
        dbcon.Open()

        dbcmd = New System.Data.SQLite.SQLiteCommand("PRAGMA legacy_file_format = OFF", dbcon)
        dbcmd.ExecuteNonQuery()

        sql2.Clear()
        ' IF NOT EXISTS turns this and the index statement into no-ops after the first run, so
        ' they can run before every insert.
        sql2 = sql2.Append("CREATE TABLE IF NOT EXISTS PhoneLog (")
        sql2 = sql2.Append("DateTime Text,Number Text,Name Text,Type Text)")
        dbcmd = New System.Data.SQLite.SQLiteCommand(sql2.ToString, dbcon)
        dbcmd.ExecuteNonQuery()

        sql2.Clear()
        ' Despite its name, the index covers DateTime in descending order, which suits
        ' newest-first queries.
        sql2 = sql2.Append("CREATE INDEX IF NOT EXISTS NumberIndex ON PhoneLog (DateTime DESC)")
        dbcmd = New System.Data.SQLite.SQLiteCommand(sql2.ToString, dbcon)
        dbcmd.ExecuteNonQuery()

        sql2.Clear()
        sql2 = sql2.Append("INSERT INTO PhoneLog (DateTime,Number,Name,Type) VALUES (")
        ' The timestamp is a 14-digit local-time string, year first, so text ordering matches time
        ' order.
        sql2 = sql2.Append("'" & Format(Now(), "yyyyMMddHHmmss") & "'")             ' Datetime
        sql2 = sql2.Append(",@Number")                                                  ' Number
        sql2 = sql2.Append(",@Name")                                                    ' Name
        sql2 = sql2.Append(",@Type)")                                                   ' Type

        dbcmd = New System.Data.SQLite.SQLiteCommand(sql2.ToString, dbcon)
        dbcmd.Parameters.AddWithValue("@Number", pPhoneNumber)
        dbcmd.Parameters.AddWithValue("@Name", pCallerName)
        dbcmd.Parameters.AddWithValue("@Type", pCallerType)
        dbcmd.ExecuteNonQuery()
        dbcon.Close()

    End Sub

    ''' <summary>
    ''' Returns the Name from the first PhoneNumbers row whose Number matches the given string, or
    ''' an empty string. It also sets PhoneNumberType, so Main must call it before reading that
    ''' field.
    ''' </summary>
    Public Function GetFromLocalDb(ByVal pPhoneNumber As String) As String

        Dim sql As String
        Dim PhoneNumber As String = pPhoneNumber
        Dim dbcon As New System.Data.SQLite.SQLiteConnection
        Dim dbcmd As System.Data.SQLite.SQLiteCommand
        Dim dbsbr As System.Data.SQLite.SQLiteDataReader
        Dim CallerName As String

        dbcon.ConnectionString = "data source=" & Chr(34) & DatabaseFile & Chr(34)
        dbcon.Open()

        sql = "SELECT * FROM PhoneNumbers WHERE Number=@Number"
        dbcmd = New System.Data.SQLite.SQLiteCommand(sql, dbcon)
        dbcmd.Parameters.AddWithValue("@Number", PhoneNumber)
        dbsbr = dbcmd.ExecuteReader


        If dbsbr.Read Then
            CallerName = dbsbr.Item("Name").ToString
            PhoneNumberType = dbsbr.Item("Type").ToString
            sql = sql
        Else
            CallerName = ""
            PhoneNumberType = "   "
            sql = sql
        End If

        dbcon.Close()
        hs.WriteLog("PbxRecordRcvd", "Result from DB: " & CallerName)
        Return CallerName

    End Function

    Public Function GetFromOpenCNAM(ByVal PhoneNumber As String) As String
        Dim WebValue As String

        ' This function fronts the real query function if validity checks succeed
        ' User facing query returns just the caller's name if found, or empty string if any error including "caller not found" 

        ' FILTER: We expect to be called with a 10-digit phone number.  So validate
        If PhoneNumber.Length <> 10 Then
            ' Invalid -- not 10 digits
            hs.WriteLog("GetFromOpenCNAM", "Supplied parameter not 10 digits exactly: " & PhoneNumber.ToString)
            Return ""
        End If

        ' Unlike the GetCallerId version, this makes a single request, always with the account
        ' parameters.
        WebValue = SendOpenCNAM(PhoneNumber)
        GetFromOpenCNAM = WebValue

    End Function

    ''' <summary>
    ''' Uses the same request settings and status handling as the GetCallerId version, but against a
    ''' different API path and with the account query string always appended; a 200 body is also
    ''' logged.
    ''' </summary>
    Public Function SendOpenCNAM(ByVal sPhoneNumber As String) As String
        Dim sURL As String = " https://api.opencnam.com/v3/phone/"
        Dim TestCommand As String
        Dim Response As String = ""

        Dim sAuthParmsTest As String = "?account_sid=YOUR_ACCOUNT_SID&auth_token=YOUR_AUTH_TOKEN"

        ' Version 1.x:  Does not use authentication    ' Version 2:  Requires authentication
        TestCommand = sURL & sPhoneNumber
        TestCommand = TestCommand & sAuthParmsTest

        Try
            Dim objHttpRequest As System.Net.HttpWebRequest
            Dim objHttpResponse As System.Net.HttpWebResponse
            Dim intStatusCode As Integer

            objHttpRequest = System.Net.WebRequest.Create(TestCommand)
            objHttpRequest.ContentType = "text/html"
            objHttpRequest.UserAgent = "Mozilla/5.0 (compatible; MSIE 10.0; Windows NT 6.2; WOW64; Trident/6.0)"
            objHttpRequest.Method = "GET"
            objHttpRequest.Timeout = 1000
            objHttpRequest.AllowAutoRedirect = True

            objHttpResponse = objHttpRequest.GetResponse
            intStatusCode = objHttpResponse.StatusCode

            If intStatusCode = 200 Then
                Response = New StreamReader(objHttpResponse.GetResponseStream).ReadToEnd
                hs.WriteLog("SendOpenCNAM", "Web Returned: " & Response)
            Else
                Return ""
            End If

            objHttpResponse.Close()

        Catch ex As System.Net.WebException

            ' A not-found status returns empty without logging, while the other recognized codes
            ' log their meaning.
            If ex.Message.Contains("(404)") Then
                Return ""
            End If

            If ex.Message.Contains("(401)") Then
                hs.WriteLog("SendOpenCNAM", "Authorization Failed, URL: " & sURL & sPhoneNumber)
                Return ""
            End If

            If ex.Message.Contains("(400)") Then
                hs.WriteLog("SendOpenCNAM", "Invalid Phone Number, URL: " & sURL & sPhoneNumber)
                Return ""
            End If

            If ex.Message.Contains("(403)") Then
                hs.WriteLog("SendOpenCNAM", "Exceeded Request Limit, URL: " & sURL & sPhoneNumber)
                Return ""
            End If

            If ex.Message.Contains("(402)") Then
                hs.WriteLog("SendOpenCNAM", "Account is Deliquent, URL: " & sURL & sPhoneNumber)
                Return ""
            End If

            hs.WriteLog("SendOpenCNAM", "HTTP Request Failed: " & ex.ToString)
            Return ""
        End Try

        SendOpenCNAM = Response

    End Function

    '     These are the error codes in addition to a potential HTTP error code (503, among
    '     others) send via HTTP status code (instead of sending 200 OK).

    '     401 Authorization failed
    '     402 Account deliquent (needs payment)
    '     400 Invalid phone number
    '     403 Request limit exceeded (e.g., 300 queries / second)
    Private Function FormatPhoneNumber(ByVal a As String) As String

        ' Numbers come in a format of 
        ' 'NAXXNXXXX*
        ' where both X's could be digit.  The * can be ignored for now.

        Dim tl, ttl, tn As String, ti, ts As Integer

        ' A leading 0 or 1 is split off and later placed in front as a dotted prefix. The input
        ' must be non-empty, because Substring(0, 1) throws on an empty string.
        If (a.Substring(0, 1) = "0") Or (a.Substring(0, 1) = "1") Then
            tl = a.Substring(1)     ' Actual phone number
            tn = a.Substring(0, 1) & "."
        Else
            tl = a
            tn = ""
        End If

        ' Trim trailing *, if any
        ti = tl.IndexOf("*")
        ' Everything from the first * onward is dropped, not only a final one.
        If ti >= 0 Then
            tl = tl.Substring(0, ti)
        End If

        ' Output depends on digit count. Ten digits give xxx.xxx.xxxx, so 15551234567 becomes
        ' 1.555.123.4567, and seven give xxx.xxxx. More than ten keep the first ten plus a
        ' trailing space, eight or nine keep the first seven plus a space, fewer than five give
        ' two spaces, and five or six return the digits with the prefix after them.
        ts = tl.Length
        With tl
            If ts = 10 Then Return tn & "" & tl.Substring(0, 3) & "." & tl.Substring(3, 3) & "." & tl.Substring(6, 4)
            If ts = 7 Then Return tn & "" & tl.Substring(0, 3) & "." & tl.Substring(3, 4)
            If ts > 10 Then Return tn & "" & tl.Substring(0, 3) & "." & tl.Substring(3, 3) & "." & tl.Substring(6, 4) & " "
            If (ts < 11) And (ts > 7) Then Return tn & "" & tl.Substring(0, 3) & "." & tl.Substring(3, 4) & " "
            If ts < 5 Then Return "  "
            Return tl & tn
        End With

    End Function


End Class

''' <summary>
''' Pushes its Parms text as a message to a web endpoint with a URL-encoded GET request.
''' </summary>
Friend Class SendToTablet

    Public Sub Main(ByVal Parms As Object)
        Dim NewStyleUrlCmd As String
        Dim MessageText As String
        Dim RC As String

        NewStyleUrlCmd = "https://autoremotejoaomgcd.appspot.com/sendmessage?key=YOUR_AUTOREMOTE_KEY&message="
        MessageText = Parms.ToString

        ' EscapeDataString percent-encodes the whole message, so spaces and symbols arrive as one
        ' query value.
        RC = SendPush(NewStyleUrlCmd & Uri.EscapeDataString(MessageText))

        ' Any reply other than the exact body OK is logged along with the message, including the
        ' empty string from a failed request.
        If RC <> "OK" Then
            hs.WriteLog("SendToTablet", "Bad RC from SendPush: " & RC)
            hs.WriteLog("SendToTablet", "Message: " & MessageText)
        End If

    End Sub

    ''' <summary>
    ''' Returns the response body on HTTP 200, Grab Error for other statuses that come back without
    ''' an exception, and an empty string when any exception is caught.
    ''' </summary>
    Function SendPush(ByVal sURL As String) As String

        Dim Response As String = ""
        Dim sHttp As String = ""

        Try
            Dim objHttpRequest As System.Net.HttpWebRequest
            Dim objHttpResponse As System.Net.HttpWebResponse
            Dim intStatusCode As Integer

            objHttpRequest = System.Net.WebRequest.Create(sURL)
            objHttpRequest.ContentType = "text/html"
            objHttpRequest.UserAgent = "Mozilla/5.0 (compatible; MSIE 10.0; Windows NT 6.2; WOW64; Trident/6.0)"
            objHttpRequest.Method = "GET"
            ' Ten-second timeout, longer than the one-second caller-name lookups.
            objHttpRequest.Timeout = 10000
            objHttpRequest.AllowAutoRedirect = True

            objHttpResponse = objHttpRequest.GetResponse

            intStatusCode = objHttpResponse.StatusCode

            If intStatusCode = 200 Then
                Response = New StreamReader(objHttpResponse.GetResponseStream).ReadToEnd
            Else
                Return "Grab Error"
            End If

            objHttpResponse.Close()

        Catch ex As Exception
            hs.WriteLog("SendToTablet", "HTTP Request Failed: " & ex.ToString)
        End Try

        Return Response

    End Function

End Class

''' <summary>
''' Night lighting scene driven by occupancy, guest and holiday flags read from virtual devices.
''' </summary>
Class NowNightTime

    Public Sub Main(Optional ByVal Parms As String = "")

        Dim ac As CAPI.CAPIControl
        ' The flags are read once at the start; a device value above zero counts as set.
        Dim IsXmas As Boolean = (hs.DeviceValueEx(hs.GetDeviceRefByName("Virtual Virtual IsXmas")) > 0)
        Dim HouseOccupied As Boolean = (hs.DeviceValueByName("Virtual Virtual HouseOccupied")) > 0
        Dim GuestsPresent As Boolean = hs.IsOnByName("Virtual Virtual Guests")
        Dim DimAmount As Integer = 50
        Dim r As CAPI.CAPIControlResponse

        ' The night link runs first, before the conditional lights below are adjusted.
        ControlDevice("NightTime Link", "Activate")

        ' An empty house gets the counter lights, while an occupied one gets indoor holiday lights
        ' only when the holiday flag is set.
        If Not HouseOccupied Then
            ControlDevice("Kitchen Counter Puck Lights", "ON")
        Else
            If IsXmas Then
                ControlDevice("AllInddorXmasLightsLink", "Activate")
            End If
        End If

        ' Outside lights
        ' Throttle down lower deck lights if not guests present (if guests, their Airbnb settings should be used)

        If GuestsPresent Then
            ControlDevice("J and J Bath Night Light", "On")
        End If

        ' The center deck light is dimmed to DimAmount percent in every case, and the east light
        ' only when no guests are present. The control is chosen by its label and the level is put
        ' in ControlValue.
        ac = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Outside Lower Deck Cntr"), True, "Dim (value)%", False, False)
        ac.ControlValue = DimAmount
        r = hs.CAPIControlHandler(ac)

        If Not GuestsPresent Then
            ac = hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Outside Lower Deck East"), True, "Dim (value)%", False, False)
            ac.ControlValue = DimAmount
            r = hs.CAPIControlHandler(ac)
        End If

        ' Outside XMAS lights
        If IsXmas Then

            ' After the outdoor holiday link, a two-second pause comes before the porch and coach
            ' lights are turned off.
            ControlDevice("AllOutdoorXmasLightsLink", "Activate")

            ' Turn off driveway lights to simulate traffic control
            hs.WaitSecs(2)
            ControlDevice("Outside Front Porch", "OFF")
            ControlDevice("Outside Coach Lights", "Off")

        End If

    End Sub

    ''' <summary>
    ''' Finds the device by name, picks its control whose label is DeviceAction, and runs it. A
    ''' missing device or label logs an error and returns without acting.
    ''' </summary>
    Private Sub ControlDevice(ByVal DeviceName As String, ByVal DeviceAction As String)

        Dim DeviceRef As Integer
        DeviceRef = hs.GetDeviceRefByName(DeviceName)

        ' ac used to send I/O commands to HomeSeer
        Dim ac As CAPI.CAPIControl

        Dim r As CAPI.CAPIControlResponse

        If DeviceRef < 0 Then
            hs.WriteLog("ControlDevice", "Error, Could Not Get Device Reference for:  " & DeviceName)
            Return
        End If

        ac = hs.CAPIGetSingleControl(DeviceRef, True, DeviceAction, False, False)
        If IsNothing(ac) Then
            hs.WriteLog("ControlDevice", "Error, Could Not Find Action: " & DeviceAction & "     for Device: " & DeviceName)
            Return                          ' Control (action) Not valid for this device
        End If

        r = hs.CAPIControlHandler(ac)       ' Send off the ControlPair record to perform the actual device
        ' control.  Function returns a control response
        ' record.  Ignoring for now.

    End Sub


End Class

''' <summary>
''' Periodic checks that turn off fans, heaters and a switch left on past a time limit, then
''' regulate bath floor heat from a temperature sensor.
''' </summary>
Class NorvoroLongLoop

    Public Sub Main(ByVal Parms As Object)

        ' Each device is turned off only when its value is above zero and its DeviceTimeByName
        ' reading exceeds the limit, which is 45 or 30 depending on the device.
        If hs.DeviceValueByName("J and J Bath Ceiling Fan") > 0 Then
            If hs.DeviceTimeByName("J and J Bath Ceiling Fan") > 45 Then
                ControlDevice("J and J Bath Ceiling Fan", "Off")
            End If
        End If

        If hs.DeviceValueByName("J and J Bath Ceiling Heat") > 0 Then
            If hs.DeviceTimeByName("J and J Bath Ceiling Heat") > 45 Then
                ControlDevice("J and J Bath Ceiling Heat", "Off")
            End If
        End If

        If hs.DeviceTimeByName("Master Bath Fan") > 45 Then
            ControlDevice("Master Bath Fan", "Off")
        End If


        If hs.DeviceValueByName("Bsmt Bath Ceiling Fan") > 0 Then
            If hs.DeviceTimeByName("Bsmt Bath Ceiling Fan") > 30 Then
                ControlDevice("Bsmt Bath Ceiling Fan", "Off")
            End If
        End If

        If hs.DeviceValueByName("Bsmt Bath Ceiling Heat") > 0 Then
            If hs.DeviceTimeByName("Bsmt Bath Ceiling Heat") > 30 Then
                ControlDevice("Bsmt Bath Ceiling Heat", "Off")
            End If
        End If

        If hs.DeviceValueByName("Guest Bathroom Fan") > 0 Then
            If hs.DeviceTimeByName("Guest Bathroom Fan") > 30 Then
                ControlDevice("Guest Bathroom Fan", "Off")
            End If
        End If

        If hs.DeviceValueByName("Bsmt Bedroom Bath Center SW") > 0 Then
            If hs.DeviceTimeByName("Bsmt Bedroom Bath Center SW") > 45 Then
                ControlDevice("Bsmt Bedroom Bath Center SW", "Off")
            End If
        End If

        If hs.DeviceValueEx(hs.GetDeviceRefByName("Elk M1 Zone UltraM1G3 Plugin Zone 066 [Garage Door SO]")) <> 1 Then
            If hs.DeviceTimeByName("Elk M1 Zone UltraM1G3 Plugin Zone 066 [Garage Door SO]") > 60 Then
            End If
        End If

        If hs.DeviceValueEx(hs.GetDeviceRefByName("Elk M1 Zone UltraM1G3 Plugin Zone 067 [Garage Door NO]")) <> 1 Then
            If hs.DeviceTimeByName("Elk M1 Zone UltraM1G3 Plugin Zone 067 [Garage Door NO]") > 60 Then
            End If
        End If

        ' Check master bath heating floor temperature
        '  If Too Cold and the house is occupied, turn on the Master Bath Floor Heat


        Dim BathFloorTemp As Double
        ' A sensor reporting a communication failure forces the floor heat off and ends the run.
        ' The timeout checks above still run first, because they come before this Return.
        Dim CommStatus As String = hs.CAPIGetStatus(hs.GetDeviceRefByName("RFXCOM RFXCOM Oregon01 Temperature")).Status
        If CommStatus.ToUpper.Contains("FAILURE") Then
            hs.WriteLogEx("LongLoop", "Master Bath Temperature Communications Failure", "#FF0000")
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Master Bath Floor"), True, "Off", False, False))
            Return
        End If

        BathFloorTemp = hs.DeviceValueEx(hs.GetDeviceRefByName("RFXCOM RFXCOM Oregon01 Temperature"))
        ' From 69.0 to 70.0 inclusive the heat is left as it is, giving a dead band. With the
        ' house occupied, 68.5 turns it on, 70.5 turns it off and 69.5 changes nothing.
        If BathFloorTemp < 69.0 Then
            ' Heat turns on only when the occupancy value is exactly 1, while turning it off does
            ' not check occupancy.
            If hs.DeviceValueEx(hs.GetDeviceRefByName("Virtual Virtual HouseOccupied")) = 1 Then
                hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Master Bath Floor"), True, "On", False, False))
                hs.WriteLog("LongLoop", "Bath Floor Heat Turned ON")
            End If
        End If

        ' If getting too hot, turn off bath floor heat
        If BathFloorTemp > 70.0 Then
            hs.CAPIControlHandler(hs.CAPIGetSingleControl(hs.GetDeviceRefByName("Master Bath Floor"), True, "Off", False, False))
            hs.WriteLog("LongLoop", "Bath Floor Heat Turned OFF")
        End If

    End Sub

    ''' <summary>
    ''' Same lookup-then-run logic as the NowNightTime version, with the same logging on a missing
    ''' device or label.
    ''' </summary>
    Private Sub ControlDevice(ByVal DeviceName As String, ByVal DeviceAction As String)

        Dim DeviceRef As Integer
        DeviceRef = hs.GetDeviceRefByName(DeviceName)

        ' ac used to send I/O commands to HomeSeer
        Dim ac As CAPI.CAPIControl

        Dim r As CAPI.CAPIControlResponse

        If DeviceRef < 0 Then
            hs.WriteLog("ControlDevice", "Error, Could Not Get Device Reference for: " & DeviceName)
            Return
        End If

        ac = hs.CAPIGetSingleControl(DeviceRef, True, DeviceAction, False, False)
        If IsNothing(ac) Then
            hs.WriteLog("ControlDevice", "Error, Could Not Find Action: " & DeviceAction & "     for Device: " & DeviceName)
            Return                          ' Control (action) Not valid for this device
        End If

        r = hs.CAPIControlHandler(ac)       ' Send off the ControlPair record to perform the actual device
        ' control.  Function returns a control response
        ' record.  Ignoring for now.

    End Sub

End Class

Class AnnounceFrontDoor

    Public Sub Main(ByVal Parms As Object)

    End Sub

End Class

''' <summary>
''' Logs the trigger parameters, tells the tablet to show weather alerts, and speaks a notice during
''' waking hours.
''' </summary>
Class WeatherAlert

    Public Sub Main(ByVal Parms As String)

        Dim Daytime As Boolean
        Dim NewAlert As Boolean = False
        Dim WeatherAlertDevice As String
        Dim OldAlert, NowsAlert As String
        Dim PushMessage As String

        Daytime = Now.TimeOfDay < CDate(hs.Sunrise).TimeOfDay Or Now.TimeOfDay > CDate(hs.Sunset).TimeOfDay

        NowsAlert = hs.CAPIGetStatus(hs.GetDeviceRefByName("weather Alerts weatherXML Saint Louis Last Alert")).Status
        OldAlert = hs.DeviceStringByName("weather Alerts weatherXML Saint Louis Last Alert")
        hs.WriteLog("WeatherAlert.vb", Parms)

        ' The tablet receives the fixed command text DisplayWeatherAlerts through the SendToTablet
        ' script.
        hs.RunScriptFunc("SendToTablet.vb", "Main", "DisplayWeatherAlerts", True, True)

        ' Speech happens only when the hour is 9 through 21. At 8:59 the hour is 8 and nothing is
        ' spoken, while at 21:59 the notice is spoken.
        If (Now.Hour > 8) And (Now.Hour < 22) Then hs.SpeakEx(37, "There is a new weather alert", True, "")

    End Sub


End Class

Class SevereWeatherAlert

    Public Sub Main(ByVal Parms As String)

        Dim Daytime As Boolean
        Dim AlertArray() As String
        Dim AlertPhrase As String

        Daytime = Now.TimeOfDay < CDate(hs.Sunrise).TimeOfDay Or Now.TimeOfDay > CDate(hs.Sunset).TimeOfDay

        ' Speaks the warning at any hour, with no time-of-day check.
        hs.SpeakEx(37, "warning,,severe weather alert", True, "")
    End Sub


End Class

''' <summary>
''' Sends one email described by a single tilde-separated parameter string.
''' </summary>
Public Class SendAnEmail

    Public Sub Main(ByVal pParms As String)
        Dim EmailParts() As String
        Dim EmailResult As String

        ' Input format: EmailSubject~EmailTo~EmailBody

        If pParms.Length < 5 Then
            hs.WriteLog("SendAnEmail", "Invalid Parms: " & pParms)
            Return
        End If

        ' Input shorter than five characters is rejected, and then it must split into exactly
        ' three parts, so a tilde inside the body makes the call fail and get logged.
        EmailParts = pParms.Split(Convert.ToChar("~"))
        If EmailParts.Length <> 3 Then
            hs.WriteLog("SendAnEmail", "Invalid Parms: " & pParms)
            Return
        End If

        ' EmailIt takes body, recipient and subject, the reverse of the input order, which is why
        ' parts 2, 1 and 0 are passed.
        EmailResult = EmailIt(EmailParts(2), EmailParts(1), EmailParts(0))
        ' An empty result means the send succeeded.
        If EmailResult <> "" Then hs.WriteLog("SendAnEmail", EmailResult)

    End Sub

    ''' <summary>
    ''' Builds a plain-text message, sends it through the configured SMTP server, and returns an
    ''' empty string or a description of the failure.
    ''' </summary>
    Private Function EmailIt(ByVal EmailBody As String, ByVal EmailTo As String, ByVal EmailSubject As String) As String

        Dim Message As New Net.Mail.MailMessage

        Message.From = New Net.Mail.MailAddress("hs-sender@mail.example", "HS")

        Message.To.Add(EmailTo)

        Message.Subject = EmailSubject

        Message.Body = EmailBody

        Message.IsBodyHtml = False

        Message.Priority = Net.Mail.MailPriority.Normal


        Dim Server As New Net.Mail.SmtpClient

        Server.Credentials = New Net.NetworkCredential("YOUR_SMTP_USER", "YOUR_SMTP_PASSWORD")     'username and password

        ' SmtpClient's EnableSsl upgrades the connection with STARTTLS, which is what port 587
        ' expects.
        Server.Port = 587

        Server.Host = "smtp.gmail.com"

        Server.EnableSsl = True

        ' All SSL connections are made over TCP port 465, prior to RFC 8314. And starting with Gmail support for SMTP submission, we also support SSL via port 465.In all SSL cases, SMTP connections must be encrypted from start to finish.
        ' https://webmasters.googleblog.com/2014/05/more-on-gmails-smtp-server.html

        Try
            ' The Finally block disposes the client and message even when the Catch returns early.
            Server.Send(Message)
        Catch ex As Exception
            Return "Send Failed: " & ex.Message & ".  EmailSubject: " & EmailSubject
        Finally
            Server.Dispose()
            Message.Dispose()
        End Try

        Return ""


    End Function


End Class
