''' <summary>
''' Report whose Init adds geography, AddDisciplina and time through base helpers, adds Integrazione
''' from Prodotti Generale as a filter, applies SetIntegrazioneFilter, then adds the NTess total.
''' </summary>
Public Class cyREPORTS_Comitati_Disciplina
    Inherits absReport

    Sub New(ByVal reportCode As String)
        MyBase.New(reportCode)

    End Sub

    Public Overrides Sub Init()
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
            Return "Comitati per disciplina"
        End Get
    End Property


End Class
