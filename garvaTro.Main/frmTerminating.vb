' Shown by belviTix while it disconnects from the server and ends.
Public Class frmTerminating
End Class
