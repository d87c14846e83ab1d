''' <summary>
''' Init starts with AddLega, then adds geography, AddDisciplina and time, filters on Integrazione
''' with SetIntegrazioneFilter applied, and finishes with the NTess total.
''' </summary>
Public Class cyREPORTS_Comitati_Lega
    Inherits absReport

    Sub New(ByVal reportCode As String)
        MyBase.New(reportCode)

    End Sub

    Public Overrides Sub Init()
        Me.AddLega()
        Me.AddPosizioneGeografica()
        Me.AddDisciplina()
        Me.AddPosizioneTemporale()
        Me.AddFilter("[Prodotti Generale].[Integrazione]")
        Me.SetIntegrazioneFilter()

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
