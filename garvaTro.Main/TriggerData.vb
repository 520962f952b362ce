' Holds six strings (device, condition, file, script, method and parameters), set together by the
' constructor and then read or replaced one at a time through matching properties, and declares a
' delegate type for single-string methods.
Imports Scheduler
Class TriggerData
    Private _Device As String
    Private _Condition As String
    Private _File As String
    Private _Script As String
    Private _Method As String
    Private _Parms As String

    ''' <summary>
    ''' Arguments are stored as given with no checks, so Nothing or empty strings are kept and
    ''' returned unchanged by the properties.
    ''' </summary>
    Sub New(ByVal Device As String, ByVal Condition As String, ByVal File As String, ByVal Script As String, ByVal Method As String, ByVal Parms As String)
        _Device = Device
        _Condition = Condition
        _File = File
        _Script = Script
        _Method = Method
        _Parms = Parms
    End Sub
    Public Property Device() As String
        Get
            Return _Device
        End Get
        Set(ByVal value As String)
            ' Value and value are the same parameter, since Visual Basic names ignore case.
            _Device = Value
        End Set
    End Property
    Public Property Condition() As String
        Get
            Return _Condition
        End Get
        Set(ByVal value As String)
            _Condition = Value
        End Set
    End Property
    Public Property File() As String
        Get
            Return _File
        End Get
        Set(ByVal value As String)
            _File = Value
        End Set
    End Property
    Public Property Script() As String
        Get
            Return _Script
        End Get
        Set(ByVal value As String)
            _Script = Value
        End Set
    End Property
    Public Property Method() As String
        Get
            Return _Method
        End Get
        Set(ByVal value As String)
            _Method = Value
        End Set
    End Property
    Public Property Parms() As String
        Get
            Return _Parms
        End Get
        Set(ByVal value As String)
            _Parms = Value
        End Set
    End Property
End Class

''' <summary>
''' Any Sub taking one String can be bound to this type through AddressOf.
''' </summary>
Delegate Sub UpdateDevicesDelegate(ByVal p As String)
