Imports SydeMex.RadarCube.WinForms

''' <summary>
''' Reads back what the program laid out on a viewer's grid, through the grid's own XML writer.
''' </summary>
Module Layout
    Function LayoutXml(ByVal grid As TOLAPGrid) As XElement
        Dim stream As New MemoryStream
        grid.Serializer.WriteXML(stream)
        stream.Position = 0
        Return XElement.Load(stream)
    End Function

    ''' <summary>The unique names in one area, in order, brackets dropped: "Sesso.Sesso, ...".</summary>
    Function Area(ByVal layout As XElement, ByVal name As String) As String
        Return String.Join(", ", From h In layout.Elements("Hierarchy") Where h.@area = name Select h.@uniqueName.Replace("[", "").Replace("]", ""))
    End Function

    Function Hierarchy(ByVal layout As XElement, ByVal uniqueName As String) As XElement
        Return layout.Elements("Hierarchy").Single(Function(h) h.@uniqueName = uniqueName)
    End Function

    ''' <summary>The season that absReport and frmMain count as the current one.</summary>
    Function CurrentSeason() As Integer
        Return If(Date.Today.Month > 8, Date.Today.Year + 1, Date.Today.Year)
    End Function

    ''' <summary>Starts a report as frmMain does and hands back the viewer it opened.</summary>
    Function Show(ByVal r As absReport, Optional ByVal viewCode As String = "") As frmReportViewer
        r.Start(viewCode)
        Return CType(r.ptMain.FindForm(), frmReportViewer)
    End Function
End Module

Module Screens
    ''' <summary>Opens frmMain for an operator as Main does, but without waiting for it to close.</summary>
    Function OpenMain(ByVal operatore As Double) As frmMain
        Parametri.IdOperatore = operatore
        Dim frm As New frmMain
        frm.Show()
        Return frm
    End Function

    ''' <summary>Selects a node of the report tree and presses "Mostra Report"; gives the viewer it opened.</summary>
    Function Mostra(ByVal frm As frmMain, ByVal node As TreeNode) As frmReportViewer
        frm.TreeView1.SelectedNode = node
        frm.cbMostra.PerformClick()
        Return Application.OpenForms.OfType(Of frmReportViewer)().Last()
    End Function

    Function ReportNode(ByVal frm As frmMain, ByVal code As String) As TreeNode
        Return frm.TreeView1.Nodes(code)
    End Function

    Sub CloseAll()
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
    End Sub

    ''' <summary>Types a name into frmNomeVista and confirms it.</summary>
    Function Nome(ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   CType(f, frmNomeVista).tbNome.Text = text
                   CType(f, frmNomeVista).cbOk.PerformClick()
               End Sub
    End Function
End Module
