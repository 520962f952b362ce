' Empty script: Main takes a parameter and performs no action.
Imports System.IO.Ports

Public Class serialports

    Public Sub Main(ByVal Parms As Object)
    End Sub

End Class
