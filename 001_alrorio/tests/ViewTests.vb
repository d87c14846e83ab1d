Imports SydeMex.RadarCube.WinForms

''' <summary>
''' The report tree and the saved views, on the database stand-in. Each test has operators of its own.
''' </summary>
<Collection("forms")>
Public Class ViewTests
    Implements IDisposable

    ''' <summary>
    ''' A saved layout holding only Sesso on the rows; loading it replaces the report's own rows, so
    ''' laRow then reads "Sesso.Sesso".
    ''' </summary>
    Const SessoOnRows As String = "<OLAPGrid cube=""Tesseramento DW""><Hierarchy uniqueName=""[Sesso].[Sesso]"" area=""laRow"" sort=""stNatural"" /></OLAPGrid>"

    ''' <summary>
    ''' Runs after every test and closes all forms, because Mostra takes the last open viewer and
    ''' Answering the last modal, and leftovers would be picked instead.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    <Fact>
    Sub TreeShowsTheReportsWithTheOperatorsViews()
        Database.Seed(101, "a", "Vista A")
        Database.Seed(101, "b", "Vista B1")
        Database.Seed(101, "b", "Vista B2")
        Database.Seed(102, "a", "Di un altro")
        Dim frm = OpenMain(101)
        ' Node names are the report codes in the Report factory's order, ten of them, with no j or
        ' k.
        Assert.Equal("abcdefghil", String.Concat(frm.TreeView1.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Name)))
        Assert.Equal("Tessere per Società", ReportNode(frm, "a").Text)
        Assert.Equal({"Vista A"}, ReportNode(frm, "a").Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        Assert.Equal({"Vista B1", "Vista B2"}, ReportNode(frm, "b").Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        Assert.Empty(ReportNode(frm, "c").Nodes)
        ' Collapsing is expected to be undone: the report node stays expanded after the call.
        ReportNode(frm, "b").Collapse()
        Assert.True(ReportNode(frm, "b").IsExpanded)
    End Sub

    <Fact>
    Sub FormFiltersReachTheReport()
        Dim frm = OpenMain(103)
        frm.tbNumMinTess.Value = 100
        frm.tbAnni.Value = 2
        ' chkTempo puts quarter and month right after the season in the columns, and chkSocieta
        ' adds the society level after the three geography rows.
        frm.chkTempo.Checked = True
        frm.chkSocieta.Checked = True
        ' Mostra goes through frmMain's button, so these form settings reach the report, unlike
        ' Show in ReportTests.
        Dim layout = LayoutXml(Mostra(frm, ReportNode(frm, "b")).ptMain)
        Assert.Equal("Societa Regionali.Regionale, Societa Provinciali.Provinciale, Societa Delegazioni.Delegazione, Societa.Societa - Societa", Area(layout, "laRow"))
        Assert.Equal("Data Tessera.Anno Sportivo, Data Tessera.Trimestre Sportivo, Data Tessera.Mese, Sesso.Sesso, Data Nascita.Fascia", Area(layout, "laColumn"))
        Assert.Equal("stAscending", Hierarchy(layout, "[Data Tessera].[Trimestre Sportivo]").@sort)
        Dim years = Hierarchy(layout, "[Data Tessera].[Anno Sportivo]").<Filter>
        Assert.Equal({CStr(CurrentSeason() - 1), CStr(CurrentSeason())}, {years.@first, years.@second})
        Assert.Equal({"fcAtLeast", "100"}, {layout.<Measure>.<Filter>.@condition, layout.<Measure>.<Filter>.@first})

        ' 0 seasons means all of them; the adhesion reports add their own quarters and months.
        frm.tbAnni.Value = 0
        layout = LayoutXml(Mostra(frm, ReportNode(frm, "d")).ptMain)
        Assert.Equal("Data Adesione.Anno Sportivo, Data Adesione.Trimestre Sportivo, Data Adesione.Mese, Prodotti Generale.Prodotto", Area(layout, "laColumn"))
        ' With 0 the year hierarchy gets no Filter element at all, rather than a range covering
        ' everything.
        Assert.Null(Hierarchy(layout, "[Data Adesione].[Anno Sportivo]").Element("Filter"))
    End Sub

    <Fact>
    Sub NewViewIsStoredAndListedInTheTree()
        Dim frm = OpenMain(104)
        Dim viewer = Mostra(frm, ReportNode(frm, "b"))
        Answering(Sub() viewer.tsNuovaVista.PerformClick(), Press("Annulla"))
        Assert.Empty(Database.Rows(104))
        Answering(Sub() viewer.tsNuovaVista.PerformClick(), Nome("Mia vista"))
        Dim v = Database.Rows(104).Single()
        Assert.Equal({"b", "Mia vista"}, {v.tipovista, v.descrizioneVista})
        ' Report b's columns are season, Sesso, Fascia, so index 1 of the stored layout's columns
        ' is Sesso.Sesso; what is stored is the grid's own layout.
        Assert.Equal("Sesso.Sesso", Area(XElement.Parse(v.xmlVista), "laColumn").Split({", "}, StringSplitOptions.None)(1))
        Assert.Equal({"Mia vista"}, ReportNode(frm, "b").Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
    End Sub

    <Fact>
    Sub SaveViewOverwritesOrMakesANewOne()
        Dim frm = OpenMain(105)
        Dim viewer = Mostra(frm, ReportNode(frm, "b"))
        ' No view bound yet: saving asks a name for a new one.
        Answering(Sub() viewer.tsSalvaVista.PerformClick(), Nome("Prima"))
        Dim first = Database.Rows(105).Single()
        ' Moving Sesso to the filters changes the layout, so the next save has something to
        ' overwrite.
        viewer.instReport.AddFilter("[Sesso].[Sesso]")
        Dim asked As New List(Of String)
        ' The viewer is now bound to "Prima", so saving asks Yes, No or Cancel instead of a name;
        ' Yes keeps the same row and id.
        Answering(Sub() viewer.tsSalvaVista.PerformClick(), Read(asked, "Yes"))
        Assert.Equal("AbsReport: Yes No Cancel", asked.Single())
        Dim saved = Database.Rows(105).Single()
        Assert.Equal(first.idvista, saved.idvista)
        Assert.Contains("Sesso.Sesso", Area(XElement.Parse(saved.xmlVista), "laFilter"))
        ' No turns the save into a new view that asks for a name; Rows orders by idvista, so
        ' "Prima" lists first.
        Answering(Sub() viewer.tsSalvaVista.PerformClick(), Press("No"), Nome("Seconda"))
        Assert.Equal({"Prima", "Seconda"}, Database.Rows(105).Select(Function(v) v.descrizioneVista))
        viewer.instReport.AddRow("[Sesso].[Sesso]")
        ' Cancel writes nothing, and "Seconda" was saved from the same layout as the Yes save, so
        ' both rows match it.
        Answering(Sub() viewer.tsSalvaVista.PerformClick(), Press("Cancel"))
        Assert.Equal({saved.xmlVista, saved.xmlVista}, Database.Rows(105).Select(Function(v) v.xmlVista))
    End Sub

    <Fact>
    Sub LoadRenameAndDeleteThroughTheList()
        Dim id = Database.Seed(106, "b", "Per sesso", SessoOnRows)
        Database.Seed(106, "b", "Da eliminare")
        ' A view of report a for the same operator stays out of report b's list.
        Database.Seed(106, "a", "Di un altro report")
        Dim frm = OpenMain(106)
        Dim viewer = Mostra(frm, ReportNode(frm, "b"))
        Dim before = Area(LayoutXml(viewer.ptMain), "laRow")
        Dim listed As New List(Of String)
        ' Records the list's contents each time it is called, then selects by exact text; a
        ' missing name gives -1, which clears the selection.
        Dim pick As Action(Of Form, String) = Sub(f, name)
                                                   Dim list = CType(f, frmElencoViste).lbViste
                                                   listed.Add(String.Join(", ", list.Items.Cast(Of Viste)().Select(Function(v) v.descrizioneVista)))
                                                   list.SelectedIndex = list.FindStringExact(name)
                                               End Sub
        Answering(Sub() viewer.tsCaricaVista.PerformClick(),
                  Sub(f)
                      pick(f, "Per sesso")
                      Press("Annulla")(f)
                  End Sub)
        Assert.Equal(before, Area(LayoutXml(viewer.ptMain), "laRow"))
        Answering(Sub() viewer.tsCaricaVista.PerformClick(),
                  Sub(f)
                      pick(f, "Per sesso")
                      Press("OK")(f)
                  End Sub)
        Assert.Equal("Sesso.Sesso", Area(LayoutXml(viewer.ptMain), "laRow"))
        ' Saving then overwrites the loaded view.
        viewer.instReport.AddFilter("[Data Nascita].[Fascia]")
        Answering(Sub() viewer.tsSalvaVista.PerformClick(), Press("Yes"))
        ' Rows orders by idvista, so First is "Per sesso"; its layout had no filters, so only the
        ' added Fascia shows there.
        Assert.Equal("Data Nascita.Fascia", Area(XElement.Parse(Database.Rows(106).First().xmlVista), "laFilter"))

        Answering(Sub() viewer.tsCaricaVista.PerformClick(),
                  Sub(f)
                      pick(f, "Per sesso")
                      ' The outer Answering has already used its one answer, so only these nested
                      ' calls answer the name and confirm dialogs that the list's buttons open.
                      Answering(Sub() Press("Modifica")(f), Nome("Rinominata"))
                      pick(f, "Da eliminare")
                      Answering(Sub() Press("Elimina...")(f), Press("No"))
                      pick(f, "Da eliminare")
                      Answering(Sub() Press("Elimina...")(f), Press("Yes"))
                      pick(f, "Rinominata")
                      Press("Annulla")(f)
                  End Sub)
        ' Six picks in all: the two earlier loads and the first pick here see the old names, the
        ' pick after renaming sees the new one, refusing deletion keeps both, and confirming it
        ' leaves one.
        Assert.Equal({"Per sesso, Da eliminare", "Per sesso, Da eliminare", "Per sesso, Da eliminare"}, listed.Take(3))
        Assert.Equal({"Rinominata, Da eliminare", "Rinominata, Da eliminare", "Rinominata"}, listed.Skip(3))
        Dim left = Database.Rows(106).Where(Function(v) v.tipovista = "b").Single()
        ' CObj makes the array Object, so the Decimal id and the name compare together; renaming
        ' keeps the id.
        Assert.Equal({id, "Rinominata"}, {CObj(left.idvista), left.descrizioneVista})
        ' Renaming refreshes the tree.
        Assert.Equal("Rinominata", ReportNode(frm, "b").Nodes(0).Text)
    End Sub

    <Fact>
    Sub SavedViewOpensFromTheTree()
        Database.Seed(107, "c", "Per sesso", SessoOnRows)
        Dim frm = OpenMain(107)
        ' Selecting a view node under report c opens that report with the view applied.
        Dim viewer = Mostra(frm, ReportNode(frm, "c").Nodes(0))
        Assert.Equal("Fasce di Età : Visializzatore Report", viewer.Text)
        Assert.Equal("Sesso.Sesso", Area(LayoutXml(viewer.ptMain), "laRow"))
        ' The view is bound, so saving offers to overwrite it.
        Dim asked As New List(Of String)
        Answering(Sub() viewer.tsSalvaVista.PerformClick(), Read(asked, "Cancel"))
        Assert.Equal("AbsReport: Yes No Cancel", asked.Single())
    End Sub

    <Fact>
    Sub ViewButtonsHiddenForOperatorZeroAndCloseCloses()
        For Each operatore In {0, 108}
            ' Show bypasses frmMain, so the operator is set here; operator 0 hides the three view
            ' buttons.
            Parametri.IdOperatore = operatore
            Dim viewer = Show(New cyREPORTS_Fasce_Eta("b"))
            Dim shown = {viewer.tsNuovaVista.Visible, viewer.tsSalvaVista.Visible, viewer.tsCaricaVista.Visible}
            Assert.Equal(Enumerable.Repeat(operatore <> 0, 3), shown)
            viewer.tsbExit.PerformClick()
            Assert.True(viewer.IsDisposed)
        Next
    End Sub
End Class
