' Globals of the script project: the server object that the script classes call as hs or Util.hs.
' The main form hands it in at startup through VBinit.SetHsObject.
Friend Module Util
    Public hs As HomeSeerAPI.IHSApplication
End Module

Namespace VBscripts
    Public Class VBinit
        Public Sub SetHsObject(ByVal hsObject As HomeSeerAPI.IHSApplication)
            Util.hs = hsObject
        End Sub
    End Class
End Namespace
