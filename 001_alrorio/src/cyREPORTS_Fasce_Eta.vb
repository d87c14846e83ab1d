''' <summary>
''' Init crosses geography, time and AddSesso with the Fascia level of Data Nascita as columns.
''' Integrazione and Prodotto are both added as filters, SetIntegrazioneFilter is applied after
''' them, and the NTess total closes the layout.
''' </summary>
Public Class cyREPORTS_Fasce_Eta
    Inherits absReport

    Sub New(ByVal reportCode As String)
        MyBase.New(reportCode)

    End Sub

    Public Overrides Sub Init()
        Me.AddPosizioneGeografica()
        Me.AddPosizioneTemporale()
        Me.AddSesso()
        Me.AddColumn("[Data Nascita].[Fascia]")
        Me.AddFilter("[Prodotti Generale].[Integrazione]")
        Me.AddFilter("[Prodotti Generale].[Prodotto]")
        Me.SetIntegrazioneFilter()
        Me.AddTotaleNTess()

    End Sub

    Public Overrides Sub PreInit()

    End Sub

    Public Overrides ReadOnly Property Title() As String
        Get
            Return "Fasce di Età"
        End Get
    End Property

End Class
