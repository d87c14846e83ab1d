''' <summary>
''' Provides an empty form that absReport shows while a report is being set up.
''' </summary>
Public Class frmWait

End Class
