Imports SydeMex.RadarCube.WinForms

''' <summary>
''' Joins the "forms" collection, so xUnit builds the Database fixture once for all its classes and
''' runs their tests one at a time, which keeps forms from different classes from overlapping.
''' </summary>
<Collection("forms")>
Public Class ReportTests
    Const Geo As String = "Societa Regionali.Regionale, Societa Provinciali.Provinciale, Societa Delegazioni.Delegazione"
    Const Season As String = "Data Tessera.Anno Sportivo"

    ''' <summary>
    ''' Maps each one-letter code to its report class and passes the code on; any code not listed,
    ''' "l" included, gets the last class.
    ''' </summary>
    Shared Function Report(ByVal code As String) As absReport
        Select Case code
            Case "a" : Return New cyREPORTS_TESSERE_SOC(code)
            Case "b" : Return New cyREPORTS_Fasce_Eta(code)
            Case "c" : Return New cyREPORTS_Leghe_Fasce_Eta(code)
            Case "d" : Return New cyREPORTS_Tipi_Adesioni(code)
            Case "e" : Return New cyREPORTS_Discipline_Tipo_Tessera(code)
            Case "f" : Return New cyREPORTS_Comitati_Disciplina(code)
            Case "g" : Return New cyREPORTS_Comitati_Lega(code)
            Case "h" : Return New cyREPORTS_Comitati_Lega_TipiTessera(code)
            Case "i" : Return New cyREPORTS_ComuniResidenza_Disciplina(code)
            Case Else : Return New cyREPORTS_ComuniNascita_Disciplina(code)
        End Select
    End Function

    ''' <summary>
    ''' Each row gives a code, the expected row, column and filter areas, and the measure caption;
    ''' the first column entry must be the season hierarchy, because the year check below reads it.
    ''' </summary>
    <Theory>
    <InlineData("a", Geo, Season & ", Prodotti Generale.Integrazione, Prodotti Generale.Prodotto", "", "N°Tess")>
    <InlineData("b", Geo, Season & ", Sesso.Sesso, Data Nascita.Fascia", "Prodotti Generale.Integrazione, Prodotti Generale.Prodotto", "N°Tess")>
    <InlineData("c", "Leghe.Lega", Season & ", Sesso.Sesso, Data Nascita.Fascia", "Prodotti Generale.Integrazione", "N°Tess")>
    <InlineData("d", "Leghe.Lega, " & Geo, "Data Adesione.Anno Sportivo, Prodotti Generale.Prodotto", "", "N°Aff")>
    <InlineData("e", "Discipline.Disciplina", Season & ", Prodotti Generale.Integrazione, Prodotti Generale.Prodotto", "", "N°Tess")>
    <InlineData("f", Geo & ", Discipline.Disciplina", Season, "Prodotti Generale.Integrazione", "N°Tess")>
    <InlineData("g", "Leghe.Lega, " & Geo & ", Discipline.Disciplina", Season, "Prodotti Generale.Integrazione", "N°Tess")>
    <InlineData("h", "Leghe.Lega, " & Geo, Season & ", Prodotti Generale.Integrazione, Prodotti Generale.Prodotto", "", "N°Tess")>
    <InlineData("i", Geo & ", Comune Residenza Persona.Regione, Comune Residenza Persona.Provincia, Comune Residenza Persona.Comune", Season & ", Discipline.Disciplina, Prodotti Generale.Integrazione, Prodotti Generale.Prodotto", "", "N°Tess")>
    <InlineData("l", Geo & ", Comune Nascita Persona.Regione, Comune Nascita Persona.Provincia, Comune Nascita Persona.Comune", Season & ", Discipline.Disciplina, Prodotti Generale.Integrazione, Prodotti Generale.Prodotto", "", "N°Tess")>
    Sub EachReportLaysOutItsGrid(ByVal code As String, ByVal rows As String, ByVal columns As String, ByVal filters As String, ByVal measure As String)
        Dim r = Report(code)
        Using viewer = Show(r)
            Assert.Equal(r.Title & " : Visializzatore Report", viewer.Text)
            ' Reading through the grid's serializer checks what the grid ended up holding, not
            ' what the report asked for.
            Dim layout = LayoutXml(viewer.ptMain)
            Assert.Equal(rows, Area(layout, "laRow"))
            Assert.Equal(columns, Area(layout, "laColumn"))
            Assert.Equal(filters, Area(layout, "laFilter"))
            Dim m = layout.Elements("Measure").Single()
            Assert.Equal({measure, "#,##0", "true"}, {m.@displayName, m.@format, m.@visible})
            ' Show starts the report without frmMain's settings, and the measure is expected to
            ' carry no Filter element.
            Assert.Null(m.Element("Filter"))
            ' Four seasons up to the current one, newest first.
            Dim years = Hierarchy(layout, "[" & columns.Split(","c)(0).Replace(".", "].[") & "]")
            ' Attributes read back as strings, so the season numbers go through CStr; with current
            ' season S the bounds are "S-3" and "S".
            Assert.Equal({"stDescending", "fcBetween", CStr(CurrentSeason() - 3), CStr(CurrentSeason())},
                         {years.@sort, years.<Filter>.@condition, years.<Filter>.@first, years.<Filter>.@second})
            ' Only rows whose filter area begins with Integrazione (b, c, f and g) check its
            ' filter; the Prodotto filter of b is left unchecked.
            If filters.StartsWith("Prodotti Generale.Integrazione") Then
                ' .<Filter> yields the Filter children and .@ reads the attribute of the first
                ' one, which is expected to pin Integrazione to "N" at both bounds.
                Dim integrazione = Hierarchy(layout, "[Prodotti Generale].[Integrazione]").<Filter>
                Assert.Equal({"fcEqual", "N", "N"}, {integrazione.@condition, integrazione.@first, integrazione.@second})
            End If
        End Using
    End Sub

    <Fact>
    Sub SeasonsLabelFollowsTheSpinner()
        ' The form is only constructed, never shown; the label is still expected to follow the
        ' spinner.
        Using frm As New frmMain
            ' Three seasons ending at the current one S label as S-2 to S.
            frm.tbAnni.Value = 3
            Assert.Equal("(dal " & (CurrentSeason() - 2) & " al " & CurrentSeason() & ")", frm.lAnni.Text)
            frm.tbAnni.Value = 0
            Assert.Equal("(tutti)", frm.lAnni.Text)
        End Using
    End Sub
End Class
