''' <summary>
''' Main window that lists the operator's reports and saved views in a tree and runs the selected
''' one. On load it registers itself in Parametri, fills the years label and calls RefreshReports.
''' Running a node maps its Name to a report class, copies the form's settings onto it and starts it
''' with the node's Tag.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Filled by RefreshReports for Parametri.IdOperatore; GetReports reads it, and viste, to
    ''' rebuild the tree.
    ''' </summary>
    Private reports As IList(Of GetReportsResult)
    Private viste As IList(Of Viste)

    ''' <summary>
    ''' cbMostra_Click calls this after creating the report and before Start.
    ''' </summary>
    Private Sub ImpostaParametri(ByVal r As absReport)
        r.filtroNumMinRisultati = Convert.ToInt32(tbNumMinTess.Value)
        r.filtroNumAnni = Convert.ToInt32(tbAnni.Value)

        r.visSocieta = chkSocieta.Checked
        r.visTempo = chkTempo.Checked
    End Sub

    Private Sub tbAnni_ValueChanged(ByVal sender As Object, ByVal [e] As System.EventArgs) Handles tbAnni.ValueChanged
        Dim annoInizio As Int32
        ' From September on, the next year counts as the start: in October of year Y annoInizio is
        ' Y+1, and with tbAnni at 3 the label reads dal Y-1 al Y+1.
        If Date.Today.Month > 8 Then
            annoInizio = Date.Today.Year + 1
        Else
            annoInizio = Date.Today.Year
        End If

        ' Zero years is shown as (tutti).
        If tbAnni.Value = 0 Then
            lAnni.Text = "(tutti)"
        Else
            lAnni.Text = "(dal " & (annoInizio - tbAnni.Value) + 1 & " al " & annoInizio & ")"
        End If

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal [e] As System.EventArgs) Handles MyBase.Load
        Parametri.frmMain = Me

        ' Called once directly so the label is filled before tbAnni is first moved.
        tbAnni_ValueChanged(sender, e)

        RefreshReports()
    End Sub

    Public Sub RefreshReports()
        Dim db As DbAlroRioDataContext = DataContextProvider.CreateDataContext()
        Dim visteMgr As New VisteManager
        reports = (From r In db.GetReports(Parametri.IdOperatore)).ToList
        viste = visteMgr.ElencoVisteOperatore()
        ' The queries run on the calling thread, then the tree is rebuilt through Invoke on the
        ' thread that owns TreeView1.
        Dim m As MethodInvoker = AddressOf GetReports
        TreeView1.Invoke(m)
    End Sub

    Private Sub GetReports()
        TreeView1.Nodes.Clear()
        For Each r As GetReportsResult In reports
            Dim n As New TreeNode
            ' Report nodes have an empty Tag, which cbMostra_Click passes to Start.
            n.Tag = String.Empty
            n.Name = r.idreport
            n.Text = r.descrizioneReport
            n.ImageIndex = 0
            For Each v As Viste In viste
                If v.tipovista = r.idreport Then

                    Dim n1 As New TreeNode

                    n1.Tag = v.idvista
                    ' View nodes reuse the report's idreport as Name, so cbMostra_Click maps them
                    ' to the same report class, with idvista in Tag.
                    n1.Name = r.idreport
                    n1.Text = v.descrizioneVista
                    n1.ImageIndex = 2
                    n1.SelectedImageIndex = 2

                    n.Nodes.Add(n1)

                End If
            Next

            Me.TreeView1.Nodes.Add(n)
        Next

        Me.TreeView1.ExpandAll()

    End Sub


    Private Sub cbMostra_Click(ByVal sender As System.Object, ByVal [e] As System.EventArgs) Handles cbMostra.Click
        If TreeView1.SelectedNode Is Nothing Then Exit Sub
        Dim r As absReport = Nothing
        With TreeView1.SelectedNode
            ' Matching uses the lowered Name, which is also passed to the report constructor.
            Select Case .Name.ToLower
                Case "a"
                    r = New cyREPORTS_TESSERE_SOC(.Name.ToLower)


                Case "b"
                    r = New cyREPORTS_Fasce_Eta(.Name.ToLower)

                Case "c"
                    r = New cyREPORTS_Leghe_Fasce_Eta(.Name.ToLower)

                Case "d"
                    r = New cyREPORTS_Tipi_Adesioni(.Name.ToLower)

                Case "e"
                    r = New cyREPORTS_Discipline_Tipo_Tessera(.Name.ToLower)

                Case "f"
                    r = New cyREPORTS_Comitati_Disciplina(.Name.ToLower)

                Case "g"
                    r = New cyREPORTS_Comitati_Lega(.Name.ToLower)

                Case "h"
                    r = New cyREPORTS_Comitati_Lega_TipiTessera(.Name.ToLower)

                Case "i"
                    r = New cyREPORTS_ComuniResidenza_Disciplina(.Name.ToLower)

                Case "l"
                    r = New cyREPORTS_ComuniNascita_Disciplina(.Name.ToLower)
            End Select

            ImpostaParametri(r)

            r.Start(CStr(.Tag))
        End With
    End Sub

    Private Sub lvMain_DoubleClick(ByVal sender As Object, ByVal [e] As System.EventArgs)
        cbMostra_Click(sender, e)
    End Sub

    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal [e] As System.EventArgs) Handles TreeView1.DoubleClick
        Cursor = Cursors.WaitCursor
        cbMostra_Click(sender, e)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Cancelling every collapse keeps the tree as ExpandAll left it.
    ''' </summary>
    Private Sub TreeView1_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeCollapse
        e.Cancel = True
    End Sub
End Class
