''' <summary>
''' Shows, in DataGridView1, the rows returned by the query text in cySQL. The query runs over OLE
''' DB with the shared absReport connection string, and the row and column descriptions appear in
''' two labels. The caller fills the public fields before the form loads. Load then runs a first
''' fetch, and cyFill may call itself once with bAll True to fetch everything.
''' </summary>
Public Class frmDrill

    Public cyCodiceAutoOLAP As String
    Public cySQLConnectString As String
    Public cySQL As String
    Public cyDescrizioneRiga As String
    Public cyDescrizioneColonna As String

    Private Sub tsbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub frmDrill_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lRiga.Text = cyDescrizioneRiga
        lColonna.Text = cyDescrizioneColonna

        cyFill(False)
    End Sub

    Private Sub cyFill(ByVal bAll As Boolean)
        Dim cn As New OleDb.OleDbConnection
        Dim ds As New DataSet
        Dim cm As OleDb.OleDbCommand
        Dim da As New OleDb.OleDbDataAdapter

        Cursor.Current = Cursors.WaitCursor
        cn.ConnectionString = absReport.ConnectionString
        cn.Open()
        cm = cn.CreateCommand

        cm.CommandText = cySQL
        ' The full rerun gets 180 seconds against 60 for the first fetch.
        If bAll Then
            cm.CommandTimeout = 180
        Else
            cm.CommandTimeout = 60
        End If
        da.SelectCommand = cm

        Try
            da.Fill(ds, "tabella")
        Catch ex As OleDb.OleDbException
            MsgBox(ex.Message & vbCrLf & cySQL)
        End Try

        DataGridView1.DataSource = ds
        DataGridView1.DataMember = "tabella"

        Cursor.Current = Cursors.Default

        cn.Dispose()
        cm.Dispose()
        da.Dispose()

        If ds.Tables.Count > 0 Then
            ' Exactly 1000 rows from the capped query is taken to mean the MAXROWS 1000 cap was hit,
            ' so the user is offered the full result.
            If Not bAll AndAlso ds.Tables(0).Rows.Count = 1000 Then
                If MsgBox("I dati attualmente visualizzati sono solo i primi 1000 dell'intera serie." & vbCrLf & "Desideri visualizzare tutti i dati?" _
                    , MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    ' Passing True means the 1000-row check is skipped on the rerun, so the user
                    ' is asked at most once.
                    cySQL = cySQL.Replace("MAXROWS 1000", "")
                    cyFill(True)
                End If
            End If
        End If

    End Sub
End Class
