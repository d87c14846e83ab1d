''' <summary>
''' Holds process-wide shared values: the operator id that Main sets before the main form opens, and
''' a frmMain reference.
''' </summary>
Public Class Parametri
    Private Shared _idOperatore As Double
    Public Shared Property IdOperatore() As Double
        Get
            Return _idOperatore
        End Get
        Set(ByVal value As Double)
            _idOperatore = value
        End Set
    End Property

    Public Shared frmMain As frmMain

End Class
