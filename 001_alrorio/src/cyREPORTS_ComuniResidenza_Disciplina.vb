''' <summary>
''' Builds a report whose Init nests residence region, province and comune rows under the club
''' geography rows. It adds sporting year, discipline and product columns, counted with the tessere
''' measure.
''' </summary>
Public Class cyREPORTS_ComuniResidenza_Disciplina
    Inherits absReport

    Public Sub New(ByVal reportCode As String)
        MyBase.New(reportCode)
    End Sub


    Public Overrides Sub Init()


        ' Posizione Geografica

        AddPosizioneGeografica()
        AddPosizioneGeograficaResidenza()

        AddPosizioneTemporale()

        ' Pivoted after the year columns and before the product columns, so discipline nests
        ' between them.
        AddColumn("[Discipline].[Disciplina]", SydeMex.RadarCube.WinForms.TMembersSortType.stAscending)
        AddProdotto()

        AddTotaleNTess()

    End Sub


    Public Overrides Sub PreInit()
    End Sub

    Public Overrides ReadOnly Property Title() As String
        Get
            Return "Comitati per Comune di Residenza e Disciplina"
        End Get
    End Property

End Class
