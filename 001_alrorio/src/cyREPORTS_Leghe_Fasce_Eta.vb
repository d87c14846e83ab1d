''' <summary>
''' Init groups by AddLega instead of geography, adds time, AddSesso and the Fascia columns from
''' Data Nascita, filters only on Integrazione with SetIntegrazioneFilter, and totals NTess.
''' </summary>
Public Class cyREPORTS_Leghe_Fasce_Eta
    Inherits absReport

    Sub New(ByVal reportCode As String)
        MyBase.New(reportCode)

    End Sub

    Public Overrides Sub Init()
        Me.AddLega()
        Me.AddPosizioneTemporale()
        Me.AddSesso()
        Me.AddColumn("[Data Nascita].[Fascia]")
        Me.AddFilter("[Prodotti Generale].[Integrazione]")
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
