''' <summary>
''' Init lays out geography and time, with both Integrazione and Prodotto from Prodotti Generale as
''' columns rather than filters, and ends with the NTess total.
''' </summary>
Public Class cyREPORTS_TESSERE_SOC
    Inherits absReport

    Sub New(ByVal reportCode As String)
        MyBase.New(reportCode)

    End Sub

    Public Overrides Sub Init()
        Me.AddPosizioneGeografica()
        Me.AddPosizioneTemporale()
        Me.AddColumn("[Prodotti Generale].[Integrazione]")
        Me.AddColumn("[Prodotti Generale].[Prodotto]")
        Me.AddTotaleNTess()
    End Sub

    Public Overrides Sub PreInit()

    End Sub

    Public Overrides ReadOnly Property Title() As String
        Get
            Return "Tessere per Società"
        End Get
    End Property

End Class
