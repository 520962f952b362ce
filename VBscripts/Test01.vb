''' <summary>
''' Divides 25 by zero; VB's / yields Double Infinity, whose Integer conversion throws
''' OverflowException.
''' </summary>
Public Class Test01
    Public Sub Main(ByVal Parms As String)
        Dim myValue As Integer = 25
        Dim myValue2 As Integer = 0

        myValue = myValue / myValue2

        Debug.Print("Value: " & myValue)

    End Sub
End Class
