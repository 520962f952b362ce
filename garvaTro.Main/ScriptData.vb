' Holds the file, class and method names of one script together with a Type, all four fixed by the
' constructor. The Util module keeps these objects in its keyed Scripts list and in the qTriggers
' queue.
Friend Class ScriptData
    Private _FileName As String
    Private _ClassName As String
    Private _MethodName As String
    Private _oType As Type

    ''' <summary>
    ''' The constructor does not set Parms, so it stays Nothing until assigned.
    ''' </summary>
    Private _Parms As String
    Friend Sub New(ByVal FileName As String, ByVal ClassName As String, ByVal MethodName As String, ByVal oType As Type)
        _FileName = FileName
        _ClassName = ClassName
        _MethodName = MethodName
        _oType = oType
    End Sub


    Friend Property Parms() As String
        Get
            Return _Parms
        End Get
        Set(ByVal Value As String)
            _Parms = Value
        End Set
    End Property

    Friend ReadOnly Property Filename() As String
        Get
            Return _FileName
        End Get
    End Property

    Friend ReadOnly Property ClassName() As String
        Get
            Return _ClassName
        End Get
    End Property

    Friend ReadOnly Property MethodName() As String
        Get
            Return _MethodName
        End Get
    End Property

    ''' <summary>
    ''' Unlike the three name properties, oType can be replaced after construction.
    ''' </summary>
    Friend Property oType() As Type
        Get
            Return _oType
        End Get
        Set(ByVal value As Type)
            _oType = value
        End Set
    End Property
End Class
