' Hosts the ptMain grid for a report and lets the user export it to a spreadsheet, toggle its
' detail mode, and save or load views. A view is the grid's layout, serialized to XML through a
' memory stream. GetXml turns that layout into a UTF-8 string, and SetXml applies such a string
' back to the grid. VistaCorrente holds the code of the view bound to the window, where 0 means
' none, and it decides whether saving overwrites an existing view or creates a new one.
Imports SydeMex.RadarCube
Imports SydeMex.RadarCube.Common
Imports SydeMex.RadarCube.SpreadSheet
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.IO

Public Class frmReportViewer
    Dim cyDRiga, cyDColonna As String
    Dim cyDescApp As String

    Public instReport As absReport
    ''' <summary>
    ''' Stays 0 until a view is created or loaded, and then holds the code that later overwrites are
    ''' written to.
    ''' </summary>
    Dim VistaCorrente As Decimal = 0

    Private Sub tsbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExit.Click
        Me.Close()
    End Sub

    Private Sub frmReportViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' With operator id 0 the three view buttons are hidden, so that session can only browse,
        ' toggle details and export.
        If Parametri.IdOperatore = 0 Then
            tsSalvaVista.Visible = False
            tsCaricaVista.Visible = False
            tsNuovaVista.Visible = False
        End If
    End Sub

    Private Sub tsbExporta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExporta.Click
        Me.Cursor = Cursors.WaitCursor
        ' The file goes to a relative path in the working directory and replaces any earlier
        ' export; Process.Start then opens it with the program associated with .xls.
        ptMain.ExportTo("export.xls", WinForms.TConvertType.ctXLS)
        System.Diagnostics.Process.Start("export.xls")
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub tsbDettagli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDettagli.Click
        ' Switches between the realized and visible pivot modes, so each click flips the setting.
        If ptMain.OLAPPanelSettings.PivotView = WinForms.TrsPivotView.pvRealized Then
            ptMain.OLAPPanelSettings.PivotView = WinForms.TrsPivotView.pvVisible
        Else
            ptMain.OLAPPanelSettings.PivotView = WinForms.TrsPivotView.pvRealized
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ptMain.Serializer.WriteXML("C:\\prova.xml")
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ptMain.Serializer.ReadXML("C:\\prova.xml")
    End Sub

    Private Function GetXml() As String
        Dim stream As New MemoryStream

        Cursor = Cursors.WaitCursor

        ptMain.Serializer.WriteXML(stream)

        Cursor = Cursors.Default

        ' The buffer is sized to the whole stream. The position must be rewound first because
        ' writing left it at the end, and reading from there would return nothing.
        Dim myBytes(CInt(stream.Length) - 1) As Byte
        stream.Position = 0
        stream.Read(myBytes, 0, stream.Length)
        Return System.Text.Encoding.UTF8.GetString(myBytes)
    End Function

    Private Sub SetXml(ByVal xml As String)
        Dim stream As New MemoryStream
        Dim myBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(xml)

        stream.Write(myBytes, 0, myBytes.Length)
        ' Rewinds after writing so ReadXML parses from the first byte.
        stream.Position = 0

        Cursor = Cursors.WaitCursor

        ptMain.Serializer.ReadXML(stream)

        Cursor = Cursors.Default
    End Sub

    Private Sub tsSalvaVista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsSalvaVista.Click
        Dim scelta As MsgBoxResult

        ' With no bound view there is nothing to overwrite, so saving becomes creating.
        If VistaCorrente = 0 Then
            tsNuovaVista_Click(sender, e)
            Exit Sub
        End If

        scelta = MsgBox("Vuoi sovrascrivere la vista esistente o vuoi crearne una nuova?" + vbCrLf + vbCrLf + _
            "Si - per sovrascrivere la vista esistente" + vbCrLf + _
            "No - per creare una nuova vista", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "AbsReport")
        ' Yes overwrites the bound view, No creates a new one, and Cancel does nothing.
        If scelta = MsgBoxResult.Yes Then
            Dim vm As New VisteManager()
            Cursor = Cursors.WaitCursor

            vm.SalvaVista(VistaCorrente, GetXml())

            Cursor = Cursors.Default
        ElseIf scelta = MsgBoxResult.No Then
            tsNuovaVista_Click(sender, e)
            Exit Sub
        End If

    End Sub

    Private Sub tsNuovaVista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNuovaVista.Click
        Dim vm As New VisteManager
        Dim xmlData As String
        Dim NewViewCode As Decimal

        xmlData = GetXml()
        ' A nonzero result becomes the bound view; a result of 0 leaves the previous binding in
        ' place.
        NewViewCode = vm.ModificaVista(0, instReport.ReportCode, xmlData)

        If NewViewCode <> 0 Then
            VistaCorrente = NewViewCode
        End If

    End Sub

    Private Sub tsCaricaVista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCaricaVista.Click
        Dim vm As New VisteManager
        Dim code As Decimal
        Dim xml As String

        code = vm.CaricaVista(instReport.ReportCode)
        ' A code of 0 means no view was chosen, so the grid and the bound view are left as they are.
        If code <> 0 Then
            xml = vm.GetXml(code)
            SetXml(xml)
            VistaCorrente = code
        End If

    End Sub

    Public Sub CaricaVista(ByVal viewCode As String)
        Dim vm As New VisteManager
        Dim xml As String

        xml = vm.GetXml(viewCode)
        SetXml(xml)

        ' The string code is converted to the Decimal field, so later saves overwrite this view.
        VistaCorrente = viewCode
    End Sub
End Class
