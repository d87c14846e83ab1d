''' <summary>
''' Init adds the Disciplina level of Discipline directly as a row instead of calling AddDisciplina,
''' then time, AddProdotto and the NTess total, with no geography or Integrazione filter.
''' </summary>
Public Class cyREPORTS_Discipline_Tipo_Tessera
    Inherits absReport

    Sub New(ByVal reportCode As String)
        MyBase.New(reportCode)

    End Sub

    Public Overrides Sub Init()
        Me.AddRow("[Discipline].[Disciplina]")
        Me.AddPosizioneTemporale()
        Me.AddProdotto()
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
