' Holds process-wide state that every class in the plug-in reads directly: the server interfaces
' set at startup, the main form, and the keyed script, export and project lists.
Imports HomeSeerAPI

Module Util

    Public Const IFACE_NAME As String = "belviTix"
    Public hs As IHSApplication
    Public callback As IAppCallbackAPI
    Friend sep As String = Chr(182)
    Friend qTriggers As New Queue(Of ScriptData)
    Friend Triggers As New System.ComponentModel.BindingList(Of TriggerData)
    Friend ln As Long = 0
    Friend StartupComplete As Boolean = False
    Friend SavedLocation As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & IO.Path.DirectorySeparatorChar & "tenScriptAidLocation.txt"
    Friend SavedLocation2 As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & IO.Path.DirectorySeparatorChar & "tenHsEventsLocation.txt"

    Public theMainForm As belviTix
    Friend ExportForm As New frmScriptExport
    Friend FastExport As Boolean = False
    Public Instance As String = ""
    ''' <summary>
    ''' SortedList keys must be unique, so adding an existing script name throws ArgumentException;
    ''' entries stay ordered by the default string comparer.
    ''' </summary>
    Public Scripts As New SortedList(Of String, ScriptData)
    Public Exports As New SortedList(Of String, Collections.Specialized.StringCollection)
    Public ProjectFiles As New SortedList(Of String, String)
End Module
