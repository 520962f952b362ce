' STAND-IN for the home-automation server's HomeSeerAPI and Scheduler client libraries, which
' cannot be had. It declares only the interfaces, types and members that garvaTro, its scripts
' and the stand-in server (stubs/HsServer) use. Data types are serializable so they travel by
' value over the HSCF stand-in channel; DeviceClass and clsDeviceEnumeration read their own copied
' values and take the hs argument only because their callers pass it.
Imports System.Collections.Generic

Namespace HomeSeerAPI

    ''' <summary>What the server offers the plug-in and its scripts.</summary>
    Public Interface IHSApplication
        ReadOnly Property APIVersion As Double
        Property DebugMode As Integer
        Function Connect(ByVal pluginName As String, ByVal instance As String) As Boolean
        Sub WriteLog(ByVal logType As String, ByVal message As String)
        Sub WriteLogEx(ByVal logType As String, ByVal message As String, ByVal color As String)
        Sub Speak(ByVal text As String, ByVal wait As Boolean, ByVal host As String)
        Sub SpeakEx(ByVal device As Integer, ByVal text As String, ByVal wait As Boolean, ByVal host As String)
        Sub WaitSecs(ByVal secs As Double)
        Function Sunrise() As String
        Function Sunset() As String
        Function GetDeviceRefByName(ByVal name As String) As Integer
        Function GetDeviceRef(ByVal name As String) As Integer
        Function DeviceValueEx(ByVal ref As Integer) As Double
        Function DeviceValueByName(ByVal name As String) As Integer
        Function IsOnByName(ByVal name As String) As Boolean
        Function DeviceTimeByName(ByVal name As String) As Integer
        Function DeviceString(ByVal ref As Integer) As String
        Function DeviceStringByName(ByVal name As String) As String
        Function CAPIGetControl(ByVal ref As Integer) As CAPI.CAPIControl()
        Function CAPIGetSingleControl(ByVal ref As Integer, ByVal singleRangeEntry As Boolean, ByVal label As String, ByVal exactCase As Boolean, ByVal contains As Boolean) As CAPI.CAPIControl
        Function CAPIControlHandler(ByVal control As CAPI.CAPIControl) As CAPI.CAPIControlResponse
        Function CAPIGetStatus(ByVal ref As Integer) As CAPI.CAPIStatus
        Function SaveVar(ByVal name As String, ByVal value As Object) As String
        Function CreateVar(ByVal name As String) As String
        Function GetVar(ByVal name As String) As Object
        Function TriggerEvent(ByVal name As String) As Integer
        Function RunScriptFunc(ByVal script As String, ByVal func As String, ByVal param As Object, ByVal wait As Boolean, ByVal singleInstance As Boolean) As Object
        Function PluginFunction(ByVal plugin As String, ByVal instance As String, ByVal proc As String, ByVal parms() As Object) As Object
        Function GetDeviceEnumerator() As Scheduler.Classes.clsDeviceEnumeration
        Function GetINISetting(ByVal section As String, ByVal key As String, ByVal defaultValue As String, ByVal fileName As String) As String
    End Interface

    ''' <summary>The server's callback service for plug-ins.</summary>
    Public Interface IAppCallbackAPI
        ReadOnly Property APIVersion As Double
        Sub RegisterConfigLink(ByVal page As WebPageDesc)
    End Interface

    ''' <summary>What the server calls on a plug-in.</summary>
    Public Interface IPlugInAPI
        <Serializable> Structure strTrigActInfo
            Public UID As Integer
        End Structure
        <Serializable> Structure strMultiReturn
            Public sResult As String
        End Structure
        <Serializable> Structure strInterfaceStatus
            Public intStatus As enumInterfaceStatus
        End Structure
        <Serializable> Structure PollResultInfo
            Public Result As Integer
        End Structure
        Enum enumInterfaceStatus
            OK = 0
        End Enum

        Function AccessLevel() As Integer
        Property ActionAdvancedMode As Boolean
        Function ActionBuildUI(ByVal sUnique As String, ByVal ActInfo As strTrigActInfo) As String
        Function ActionConfigured(ByVal ActInfo As strTrigActInfo) As Boolean
        Function ActionCount() As Integer
        Function ActionFormatUI(ByVal ActInfo As strTrigActInfo) As String
        ReadOnly Property ActionName(ByVal ActionNumber As Integer) As String
        Function ActionProcessPostUI(ByVal PostData As System.Collections.Specialized.NameValueCollection, ByVal TrigInfoIN As strTrigActInfo) As strMultiReturn
        Function ActionReferencesDevice(ByVal ActInfo As strTrigActInfo, ByVal dvRef As Integer) As Boolean
        Function Capabilities() As Integer
        Property Condition(ByVal TrigInfo As strTrigActInfo) As Boolean
        Function ConfigDevice(ByVal ref As Integer, ByVal user As String, ByVal userRights As Integer, ByVal newDevice As Boolean) As String
        Function ConfigDevicePost(ByVal ref As Integer, ByVal data As String, ByVal user As String, ByVal userRights As Integer) As Enums.ConfigDevicePostReturn
        Function GenPage(ByVal link As String) As String
        Function GetPagePlugin(ByVal page As String, ByVal user As String, ByVal userRights As Integer, ByVal queryString As String) As String
        Function HandleAction(ByVal ActInfo As strTrigActInfo) As Boolean
        ReadOnly Property HasConditions(ByVal TriggerNumber As Integer) As Boolean
        ReadOnly Property HasTriggers As Boolean
        ReadOnly Property HSCOMPort As Boolean
        Sub HSEvent(ByVal EventType As Enums.HSEvent, ByVal parms() As Object)
        Function InitIO(ByVal port As String) As String
        Function InstanceFriendlyName() As String
        Function InterfaceStatus() As strInterfaceStatus
        ReadOnly Property Name As String
        Function PagePut(ByVal data As String) As String
        Function PluginFunction(ByVal proc As String, ByVal parms() As Object) As Object
        Function PluginPropertyGet(ByVal procName As String, ByVal parms() As Object) As Object
        Sub PluginPropertySet(ByVal procName As String, ByVal value As Object)
        Function PollDevice(ByVal dvref As Integer) As PollResultInfo
        Function PostBackProc(ByVal page As String, ByVal data As String, ByVal user As String, ByVal userRights As Integer) As String
        Function RaisesGenericCallbacks() As Boolean
        Function Search(ByVal SearchString As String, ByVal RegEx As Boolean) As SearchReturn()
        Sub SetIOMulti(ByVal colSend As List(Of CAPI.CAPIControl))
        Sub ShutdownIO()
        Sub SpeakIn(ByVal device As Integer, ByVal txt As String, ByVal w As Boolean, ByVal host As String)
        ReadOnly Property SubTriggerCount(ByVal TriggerNumber As Integer) As Integer
        ReadOnly Property SubTriggerName(ByVal TriggerNumber As Integer, ByVal SubTriggerNumber As Integer) As String
        Function SupportsAddDevice() As Boolean
        Function SupportsConfigDevice() As Boolean
        Function SupportsConfigDeviceAll() As Boolean
        Function SupportsMultipleInstances() As Boolean
        Function SupportsMultipleInstancesSingleEXE() As Boolean
        Function TriggerBuildUI(ByVal sUnique As String, ByVal TrigInfo As strTrigActInfo) As String
        ReadOnly Property TriggerConfigured(ByVal TrigInfo As strTrigActInfo) As Boolean
        ReadOnly Property TriggerCount As Integer
        Function TriggerFormatUI(ByVal TrigInfo As strTrigActInfo) As String
        ReadOnly Property TriggerName(ByVal TriggerNumber As Integer) As String
        Function TriggerProcessPostUI(ByVal PostData As System.Collections.Specialized.NameValueCollection, ByVal TrigInfoIN As strTrigActInfo) As strMultiReturn
        Function TriggerReferencesDevice(ByVal TrigInfo As strTrigActInfo, ByVal dvRef As Integer) As Boolean
        Function TriggerTrue(ByVal TrigInfo As strTrigActInfo) As Boolean
    End Interface

    Public Class Enums
        Public Enum eCapabilities
            CA_IO = 4
        End Enum
        Public Enum ConfigDevicePostReturn
            DoneAndCancel = 0
        End Enum
        Public Enum HSEvent
            VALUE_CHANGE = 1024
        End Enum
    End Class

    <Serializable> Public Class SearchReturn
        Public RefDesc As String
    End Class

    ''' <summary>A link to a plug-in page, registered with IAppCallbackAPI.RegisterConfigLink.</summary>
    <Serializable> Public Class WebPageDesc
        Public link As String
        Public linktext As String
        Public page_title As String
        Public plugInName As String
        Public plugInInstance As String
    End Class

    Namespace CAPI
        ''' <summary>One control a device offers. A label holding "(value)" takes ControlValue.</summary>
        <Serializable> Public Class CAPIControl
            Public Ref As Integer
            Public Label As String
            Public ControlValue As Double
        End Class

        <Serializable> Public Class CAPIStatus
            Public Status As String
        End Class

        ''' <summary>
        ''' The real library's CAPIControlResponse also has Some_Failed = 2; this stub declares only
        ''' 0, 1 and 3, so a stub handler can never report partial success.
        ''' </summary>
        Public Enum CAPIControlResponse
            Indeterminate = 0
            All_Success = 1
            All_Failed = 3
        End Enum
    End Namespace

End Namespace

Namespace Scheduler.Classes

    <Serializable> Public Class DeviceClass
        Private ReadOnly _ref As Integer
        Private ReadOnly _name, _location, _location2 As String

        Public Sub New(ByVal ref As Integer, ByVal name As String, ByVal location As String, ByVal location2 As String)
            _ref = ref
            _name = name
            _location = location
            _location2 = location2
        End Sub

        Public Function Ref(ByVal hs As HomeSeerAPI.IHSApplication) As Integer
            Return _ref
        End Function
        Public Function Name(ByVal hs As HomeSeerAPI.IHSApplication) As String
            Return _name
        End Function
        Public Function Location(ByVal hs As HomeSeerAPI.IHSApplication) As String
            Return _location
        End Function
        Public Function Location2(ByVal hs As HomeSeerAPI.IHSApplication) As String
            Return _location2
        End Function
    End Class

    ''' <summary>Walks a copy of the server's device list.</summary>
    <Serializable> Public Class clsDeviceEnumeration
        Private ReadOnly _devices As List(Of DeviceClass)
        Private _next As Integer

        Public Sub New(ByVal devices As List(Of DeviceClass))
            _devices = devices
        End Sub

        Public Function GetNext() As DeviceClass
            If _next >= _devices.Count Then Return Nothing
            _next += 1
            Return _devices(_next - 1)
        End Function

        Public ReadOnly Property Finished As Boolean
            Get
                Return _next >= _devices.Count
            End Get
        End Property
    End Class

End Namespace
