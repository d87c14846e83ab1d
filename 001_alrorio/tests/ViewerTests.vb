Imports SydeMex.RadarCube.WinForms

<Collection("forms")>
Public Class ViewerTests
    <Fact>
    Sub StructureButtonShowsAndHidesThePivotStructure()
        ' The structure summary is read from the grid's first child control; in pvRealized it is
        ' expected to omit the Rows section but still show the Integrazione filter.
        Using viewer = Show(New cyREPORTS_Fasce_Eta("b"))
            Dim shown = viewer.ptMain.Controls(0)
            Assert.Equal(TrsPivotView.pvRealized, viewer.ptMain.OLAPPanelSettings.PivotView)
            Assert.DoesNotContain("Rows", shown.Text)
            Assert.Contains("Integrazione | = N", shown.Text)
            ' tsbDettagli toggles between pvRealized and pvVisible; the visible view adds each row
            ' level with its sort mode.
            viewer.tsbDettagli.PerformClick()
            Assert.Equal(TrsPivotView.pvVisible, viewer.ptMain.OLAPPanelSettings.PivotView)
            Assert.Contains("Rows | Regionale (stNatural) | Provinciale (stNatural) | Delegazione (stNatural)", shown.Text)
            viewer.tsbDettagli.PerformClick()
            Assert.Equal(TrsPivotView.pvRealized, viewer.ptMain.OLAPPanelSettings.PivotView)
        End Using
    End Sub

    <Fact>
    Sub ExportWritesTheShownLayoutToExportXls()
        ' The export writes "export.xls" into the current directory, so the test points it at a
        ' fresh temporary folder and restores it in Finally for the tests that follow.
        Dim dir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Dim before = Environment.CurrentDirectory
        Environment.CurrentDirectory = dir
        Try
            Using viewer = Show(New cyREPORTS_Fasce_Eta("b"))
                Try
                    viewer.tsbExporta.PerformClick()
                Catch ex As ComponentModel.Win32Exception
                    ' No program here opens .xls files; the test checks only the file.
                End Try
                Dim book = XElement.Load(Path.Combine(dir, "export.xls"))
                Dim ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
                ' Each spreadsheet row becomes its Data cell values joined by "|"; the last row is
                ' expected to name the row levels and the measure.
                Dim cells = book.Descendants(ss + "Row").Select(Function(row) String.Join("|", row.Descendants(ss + "Data").Select(Function(d) d.Value))).ToList()
                Assert.Equal("Regionale|Provinciale|Delegazione|N°Tess", cells.Last())
                Assert.Contains("Integrazione|= N", cells)
            End Using
        Finally
            Environment.CurrentDirectory = before
        End Try
    End Sub
End Class
