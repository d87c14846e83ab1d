''' <summary>
''' Init uses AddLega, geography and time, and places Integrazione as a column rather than a filter,
''' so SetIntegrazioneFilter is not called; AddProdotto and the NTess total follow.
''' </summary>
Public Class cyREPORTS_Comitati_Lega_TipiTessera
    Inherits absReport

    Sub New(ByVal reportCode As String)
        MyBase.New(reportCode)

    End Sub

    Public Overrides Sub Init()
        Me.AddLega()
        Me.AddPosizioneGeografica()
        Me.AddPosizioneTemporale()
        Me.AddColumn("[Prodotti Generale].[Integrazione]")
        Me.AddProdotto()
        Me.AddTotaleNTess()
    End Sub

    Public Overrides Sub PreInit()

    End Sub

    Public Overrides ReadOnly Property Title() As String
        Get
            Return "Comitati per lega"
        End Get
    End Property

End Class
