' Implements the server's plug-in interface as an HSCF service object whose members the server
' calls by interface. Many members return fixed values declaring that the plug-in offers no
' triggers, actions, conditions or device configuration. InitIO logs startup and registers one
' configuration link tagged with the shared Instance value. Scripts are run through
' PluginFunction, which finds a public method by name through reflection; AutoRunScript then hands
' the call to the main form on its own thread. ShutdownIO only raises the shared bShutDown flag.
Imports HomeSeerAPI


Imports System.Collections.Generic
Imports System.ComponentModel

Public Class HSPI
    Inherits HSCF.Communication.ScsServices.Service.ScsService
    Implements IPlugInAPI

    Public OurInstanceFriendlyName As String = ""
    ''' <summary>
    ''' Must be assigned before AutoRunScript is called, because that method invokes on it directly.
    ''' </summary>
    Public MainForm As belviTix

    ''' <summary>
    ''' Shared, so one flag covers every HSPI object in the process and can be read without an
    ''' instance reference.
    ''' </summary>
    Public Shared bShutDown As Boolean = False

    ''' <summary>
    ''' Its one String parameter is what lets AutoRunScript wrap MainForm.AutoScriptEvent for
    ''' Control.Invoke, so AutoScriptEvent must be callable with a single String.
    ''' </summary>
    Public Delegate Sub delAutoScriptEvent(ByVal parms As String)
    Public Function AccessLevel() As Integer Implements IPlugInAPI.AccessLevel
        Return 1
    End Function
    Public Property ActionAdvancedMode As Boolean Implements IPlugInAPI.ActionAdvancedMode
        Get
            Return False
        End Get
        Set(value As Boolean)

        End Set
    End Property

    Public Function ActionBuildUI(sUnique As String, ActInfo As IPlugInAPI.strTrigActInfo) As String Implements IPlugInAPI.ActionBuildUI
        Return ""
    End Function

    Public Function ActionConfigured(ActInfo As IPlugInAPI.strTrigActInfo) As Boolean Implements IPlugInAPI.ActionConfigured
        Return False
    End Function

    ''' <summary>
    ''' Zero declares that the plug-in offers no actions; the other Action members return empty or
    ''' false values to match.
    ''' </summary>
    Public Function ActionCount() As Integer Implements IPlugInAPI.ActionCount
        Return 0
    End Function

    Public Function ActionFormatUI(ActInfo As IPlugInAPI.strTrigActInfo) As String Implements IPlugInAPI.ActionFormatUI
        Return ""
    End Function

    Public ReadOnly Property ActionName(ActionNumber As Integer) As String Implements IPlugInAPI.ActionName
        Get
            Return ""
        End Get
    End Property

    Public Function ActionProcessPostUI(PostData As Collections.Specialized.NameValueCollection, TrigInfoIN As IPlugInAPI.strTrigActInfo) As IPlugInAPI.strMultiReturn Implements IPlugInAPI.ActionProcessPostUI
        Return Nothing
    End Function

    Public Function ActionReferencesDevice(ActInfo As IPlugInAPI.strTrigActInfo, dvRef As Integer) As Boolean Implements IPlugInAPI.ActionReferencesDevice
        Return False
    End Function

    ''' <summary>
    ''' The value is a bitmask of capability flags, and only the I/O flag is set.
    ''' </summary>
    Public Function Capabilities() As Integer Implements IPlugInAPI.Capabilities
        Return Enums.eCapabilities.CA_IO
    End Function

    Public Property Condition(TrigInfo As IPlugInAPI.strTrigActInfo) As Boolean Implements IPlugInAPI.Condition
        Get
            Return False
        End Get
        Set(value As Boolean)

        End Set
    End Property

    Public Function ConfigDevice(ref As Integer, user As String, userRights As Integer, newDevice As Boolean) As String Implements IPlugInAPI.ConfigDevice
        Return ""
    End Function

    Public Function ConfigDevicePost(ref As Integer, data As String, user As String, userRights As Integer) As Enums.ConfigDevicePostReturn Implements IPlugInAPI.ConfigDevicePost
        Return Enums.ConfigDevicePostReturn.DoneAndCancel
    End Function

    Public Function GenPage(link As String) As String Implements IPlugInAPI.GenPage
        Return ""
    End Function

    Public Function GetPagePlugin(page As String, user As String, userRights As Integer, queryString As String) As String Implements IPlugInAPI.GetPagePlugin
        Return ""
    End Function

    Public Function HandleAction(ActInfo As IPlugInAPI.strTrigActInfo) As Boolean Implements IPlugInAPI.HandleAction
        Return False
    End Function

    Public ReadOnly Property HasConditions(TriggerNumber As Integer) As Boolean Implements IPlugInAPI.HasConditions
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' No triggers are offered, and HasConditions is False for every trigger number as well.
    ''' </summary>
    Public ReadOnly Property HasTriggers As Boolean Implements IPlugInAPI.HasTriggers
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property HSCOMPort As Boolean Implements IPlugInAPI.HSCOMPort
        Get
            Return False
        End Get
    End Property

    Public Sub HSEvent(EventType As Enums.HSEvent, parms() As Object) Implements IPlugInAPI.HSEvent

    End Sub

    Public Function InitIO(port As String) As String Implements IPlugInAPI.InitIO
        ' Both hs and callback from Util must be set before InitIO runs; hs is used first, so a
        ' missing hs fails before any link is registered.
        hs.WriteLog("belviTix", "InitIO called, plug-in is being initialized...")
        
        Dim pg As New HomeSeerAPI.WebPageDesc()
        pg.link = "http://www.plugin-vendor.example/plugins/belviTix/default.aspx"
        pg.linktext = "belviTix"
        pg.page_title = "belviTix"
        pg.plugInName = "belviTix"
        ' Ties the link to this instance's name, the same value InstanceFriendlyName returns.
        pg.plugInInstance = Instance
        callback.RegisterConfigLink(pg)
        ' An empty string reports successful initialization; the port argument is not used and
        ' nothing is opened.
        Return ""
    End Function

    Public Function InstanceFriendlyName() As String Implements IPlugInAPI.InstanceFriendlyName
        Return Instance
    End Function

    ''' <summary>
    ''' Status is always OK; nothing in this class reports errors through it.
    ''' </summary>
    Public Function InterfaceStatus() As IPlugInAPI.strInterfaceStatus Implements IPlugInAPI.InterfaceStatus
        Dim ifStat As New IPlugInAPI.strInterfaceStatus With {.intStatus = IPlugInAPI.enumInterfaceStatus.OK}
        Return ifStat
    End Function

    Public ReadOnly Property Name As String Implements IPlugInAPI.Name
        Get
            Return IFACE_NAME
        End Get
    End Property

    Public Function PagePut(data As String) As String Implements IPlugInAPI.PagePut
        Return ""
    End Function
    ''' <summary>
    ''' Type.GetMethod(String) matches public methods by exact, case-sensitive name, inherited ones
    ''' included; a name with overloads throws AmbiguousMatchException, which the Catch logs.
    ''' </summary>
    Public Function PluginFunction(ByVal proc As String, ByVal parms As Object()) As Object Implements IPlugInAPI.PluginFunction
        Try
            Dim aType As Type = Me.GetType()
            Dim aMethodInfo As System.Reflection.MethodInfo = aType.GetMethod(proc)
            ' An unknown name is logged under the PluginFunction source and returns Nothing
            ' instead of throwing.
            If aMethodInfo Is Nothing Then
                hs.WriteLog("PluginFunction", "Method " & proc & " does not exist in this plugin.")
                Return Nothing
            End If
            ' parms goes straight to Invoke, so its length and types must fit the target: proc
            ' "AutoRunScript" with parms {"Script1"} calls AutoRunScript("Script1"). A count
            ' mismatch throws TargetParameterCountException, and an exception inside the target
            ' arrives wrapped in TargetInvocationException; both reach the Catch.
            Dim aReturnObject As Object = aMethodInfo.Invoke(Me, parms)
            Return aReturnObject

        Catch ex As Exception
            hs.WriteLog("PluginFunction", "Error in PluginProc: " & ex.Message)
        End Try
        ' Every failure path ends here, returning Nothing after logging.
        Return Nothing
    End Function

    ''' <summary>
    ''' Reached by name through PluginFunction. Control.Invoke runs AutoScriptEvent on the thread
    ''' that owns the form and blocks until it returns, even when the server call comes in on
    ''' another thread. MainForm must be assigned and its handle created. A Nothing parm1 throws on
    ''' ToString, and through PluginFunction that exception is caught and logged.
    ''' </summary>
    Public Function AutoRunScript(ByVal parm1 As Object) As Object
        MainForm.Invoke(New delAutoScriptEvent(AddressOf MainForm.AutoScriptEvent), parm1.ToString)
        ' The script's outcome is not passed back; the caller always gets Nothing.
        Return Nothing
    End Function

    Public Function PluginPropertyGet(ByVal procName As String, parms() As Object) As Object Implements IPlugInAPI.PluginPropertyGet

    End Function

    Public Sub PluginPropertySet(ByVal procName As String, value As Object) Implements IPlugInAPI.PluginPropertySet

    End Sub

    Public Function PollDevice(dvref As Integer) As IPlugInAPI.PollResultInfo Implements IPlugInAPI.PollDevice

    End Function

    Public Function PostBackProc(page As String, data As String, user As String, userRights As Integer) As String Implements IPlugInAPI.PostBackProc
        Return ""
    End Function

    Public Function RaisesGenericCallbacks() As Boolean Implements IPlugInAPI.RaisesGenericCallbacks

    End Function

    Public Function Search(SearchString As String, RegEx As Boolean) As SearchReturn() Implements IPlugInAPI.Search

    End Function

    Public Sub SetIOMulti(colSend As List(Of CAPI.CAPIControl)) Implements IPlugInAPI.SetIOMulti

    End Sub

    ''' <summary>
    ''' Only the shared flag changes here; no resources are released.
    ''' </summary>
    Public Sub ShutdownIO() Implements IPlugInAPI.ShutdownIO
        bShutDown = True
    End Sub

    Public Sub SpeakIn(device As Integer, txt As String, w As Boolean, host As String) Implements IPlugInAPI.SpeakIn

    End Sub

    Public ReadOnly Property SubTriggerCount(TriggerNumber As Integer) As Integer Implements IPlugInAPI.SubTriggerCount
        Get

        End Get
    End Property

    Public ReadOnly Property SubTriggerName(TriggerNumber As Integer, SubTriggerNumber As Integer) As String Implements IPlugInAPI.SubTriggerName
        Get

        End Get
    End Property

    Public Function SupportsAddDevice() As Boolean Implements IPlugInAPI.SupportsAddDevice

    End Function

    Public Function SupportsConfigDevice() As Boolean Implements IPlugInAPI.SupportsConfigDevice

    End Function

    Public Function SupportsConfigDeviceAll() As Boolean Implements IPlugInAPI.SupportsConfigDeviceAll

    End Function

    ''' <summary>
    ''' Multiple instances are allowed, but not inside one executable; the Instance value from Util
    ''' tells instances apart in InstanceFriendlyName and in the config link.
    ''' </summary>
    Public Function SupportsMultipleInstances() As Boolean Implements IPlugInAPI.SupportsMultipleInstances
        Return True
    End Function

    Public Function SupportsMultipleInstancesSingleEXE() As Boolean Implements IPlugInAPI.SupportsMultipleInstancesSingleEXE
        Return False
    End Function

    Public Function TriggerBuildUI(sUnique As String, TrigInfo As IPlugInAPI.strTrigActInfo) As String Implements IPlugInAPI.TriggerBuildUI

    End Function

    Public ReadOnly Property TriggerConfigured(TrigInfo As IPlugInAPI.strTrigActInfo) As Boolean Implements IPlugInAPI.TriggerConfigured
        Get

        End Get
    End Property

    Public ReadOnly Property TriggerCount As Integer Implements IPlugInAPI.TriggerCount
        Get

        End Get
    End Property

    Public Function TriggerFormatUI(TrigInfo As IPlugInAPI.strTrigActInfo) As String Implements IPlugInAPI.TriggerFormatUI

    End Function

    Public ReadOnly Property TriggerName(TriggerNumber As Integer) As String Implements IPlugInAPI.TriggerName
        Get

        End Get
    End Property

    Public Function TriggerProcessPostUI(PostData As Collections.Specialized.NameValueCollection, TrigInfoIN As IPlugInAPI.strTrigActInfo) As IPlugInAPI.strMultiReturn Implements IPlugInAPI.TriggerProcessPostUI

    End Function

    Public Function TriggerReferencesDevice(TrigInfo As IPlugInAPI.strTrigActInfo, dvRef As Integer) As Boolean Implements IPlugInAPI.TriggerReferencesDevice

    End Function

    Public Function TriggerTrue(TrigInfo As IPlugInAPI.strTrigActInfo) As Boolean Implements IPlugInAPI.TriggerTrue

    End Function

End Class
