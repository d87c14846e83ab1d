''' <summary>
''' Init uses AddPosizioneTemporaleAdesione for time and totals with AddTotaleNAffiliazioni instead
''' of NTess, grouping by Lega and geography with Prodotto as a column.
''' </summary>
Public Class cyREPORTS_Tipi_Adesioni
    Inherits absReport

    Sub New(ByVal reportCode As String)
        MyBase.New(reportCode)

    End Sub

    Public Overrides Sub Init()
        Me.AddLega()
        Me.AddPosizioneGeografica()
        Me.AddPosizioneTemporaleAdesione()
        Me.AddColumn("[Prodotti Generale].[Prodotto]")

        Me.AddTotaleNAffiliazioni()


    End Sub

    Public Overrides Sub PreInit()

    End Sub

    Public Overrides ReadOnly Property Title() As String
        Get
            Return "Tipi Adesioni"
        End Get
    End Property

End Class
