''' <summary>
''' Declares the frmNomeVista form class without adding any members here.
''' </summary>
Public Class frmNomeVista
End Class
