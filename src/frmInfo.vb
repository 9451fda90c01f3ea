''' <summary>
''' The code side of the info window, which the main form refreshes and then shows modally.
''' </summary>
Public Class frmInfo

End Class
