' Provides the base for OLAP pivot reports shown in the RadarCube grid. A caller builds a subclass
' with a report code and calls Start. Start shows a wait form, runs the subclass PreInit and opens
' a frmReportViewer. It then activates a TMDCube through the shared connection string, switching
' to the LAN address if that throws. Last, it either runs the subclass Init or passes the view
' code to the viewer. Init implementations build the layout from the Add* helpers, which act on
' ptMain and read the filtroNumMinRisultati, filtroNumAnni, visTempo and visSocieta fields. The
' connection string is shared by every report instance and by frmDrill.
Imports SydeMex.RadarCube.WinForms
Imports SydeMex.RadarCube.Common


''' <summary>
''' Subclasses supply PreInit, Init and Title; ptMain is assigned inside Start before Init runs, so
''' the Add* helpers work only from that point on.
''' </summary>
Public MustInherit Class absReport

    Public absData As DataSet

    Private instWait As frmWait

    Public AllowDrill As Boolean = False

    ''' <summary>
    ''' Minimum value for measures added through AddTotaleN; 0 or less applies no minimum filter.
    ''' </summary>
    Friend filtroNumMinRisultati As Integer = 0
    ''' <summary>
    ''' Number of sporting years kept by the year filter in both date helpers; 0 or less turns the
    ''' filter off.
    ''' </summary>
    Friend filtroNumAnni As Integer = 4
    ''' <summary>
    ''' When True, the date helpers also add quarter and month columns beneath the sporting year.
    ''' </summary>
    Friend visTempo As Boolean = False

    Friend WithEvents ptMain As TOLAPGrid

    Friend cube As TMDCube

    Public ReadOnly ReportCode As String

    Public ViewCode As String

    Public Sub New(ByVal reportCodeParam As String)
        MyBase.New()
        ReportCode = reportCodeParam
    End Sub

    ''' <summary>
    ''' WaitStart and WaitEnd are meant to be paired; WaitEnd closes and disposes the form made by
    ''' the latest WaitStart.
    ''' </summary>
    Public Sub WaitStart()
        ' Apre il form di attesa elaborazione
        instWait = New frmWait
        instWait.Show()
        ' Update paints the wait form at once so it is visible while the synchronous setup below
        ' runs on the UI thread.
        instWait.Update()

    End Sub

    Public Sub WaitEnd()
        ' Chiude il form di attesa elaborazione
        instWait.Close()
        instWait.Dispose()
    End Sub

    Public MustOverride Sub PreInit()
    Public Sub Start(ByVal viewCode As String)
        ' Inizializza i parametri di elaborazione della estrazione
        '------------------------------------------------------------------------

        Me.ViewCode = viewCode

        ' Visualizza la finestra di attesa
        WaitStart()

        ' PreInit runs before the viewer and cube for this run are created.
        PreInit()

        ' Apre la finestra per la visualizzazione dell'estrazione
        Dim frmReportViewer As New frmReportViewer
        frmReportViewer.Text = Me.Title & " : Visializzatore Report"

        ' Crea un cubo olap
        frmReportViewer.instReport = Me
        frmReportViewer.ptMain.OLAPPanelSettings.PivotView = TrsPivotView.pvRealized
        frmReportViewer.ptMain.OLAPGridSettings.AllowEditing = False

        ' Empty means no connection has been chosen yet in this process; the internet address is
        ' tried first, and the choice stays in the shared field for later reports and frmDrill.
        If ConnectionString = "" Then
            SetInternetConn()
        End If

        ' Any exception while building or activating the cube switches the shared string to the
        ' LAN address and retries once; after that switch, later reports go straight to the LAN
        ' address.
        Try
            cube = New TMDCube
            cube.ConnectionString = ConnectionString
            cube.CubeName = "Tesseramento DW"

            frmReportViewer.ptMain.Cube = cube
            cube.Active = True

        Catch ex As Exception
            ' Provo la connessione diretta
            SetLanConn()
            cube = New TMDCube
            cube.ConnectionString = ConnectionString
            cube.CubeName = "Tesseramento DW"

            frmReportViewer.ptMain.Cube = cube
            cube.Active = True
        End Try

        ' Setta la proprietà interna
        ptMain = frmReportViewer.ptMain

        ' Carica la vista inizializziamo solo se necessario
        If viewCode = String.Empty Then
            ' BeginUpdate and EndUpdate group all the layout changes made by Init into one grid
            ' update.
            ptMain.BeginUpdate()
            Init()
            ptMain.EndUpdate()
        Else
            ' With a view code, Init is skipped and the layout is left to the viewer's
            ' CaricaVista.
            frmReportViewer.CaricaVista(viewCode)
        End If

        ' Chiude la finestra di attesa
        WaitEnd()

        ' Visualizza il report
        frmReportViewer.Show()

    End Sub

    Public MustOverride Sub Init()
    Public MustOverride ReadOnly Property Title() As String

    Private Shared mConnectionInternetString As String = "Provider=MSOLAP;Data Source=http://olap.example/olap/msmdpump.dll;Catalog=Analysis Services Tesseramento;"
    Private Shared mConnectionLanString As String = "Provider=MSOLAP;Data Source=http://olap-lan.example/olap/msmdpump.dll;Catalog=Analysis Services Tesseramento;"

    ''' <summary>
    ''' Stays empty until SetInternetConn or SetLanConn copies one of the two fixed strings into it.
    ''' </summary>
    Private Shared mConnectionString As String = ""
    Public Shared Sub SetInternetConn()
        mConnectionString = mConnectionInternetString
    End Sub

    Public Shared Sub SetLanConn()
        mConnectionString = mConnectionLanString
    End Sub

    Public Shared ReadOnly Property ConnectionString() As String
        Get
            Return mConnectionString
        End Get
    End Property

    Public Sub AddTotaleNAffiliazioni()
        AddTotaleN("[Measures].[Fatti Societa Count]", "N°Aff")
    End Sub
    Public Sub AddTotaleNTess()
        AddTotaleN("[Measures].[Fatti Tessere Count]", "N°Tess")
    End Sub
    ''' <summary>
    ''' totName must name a measure in the cube. If filtroNumMinRisultati is 5, the measure gets an
    ''' at-least-5 filter. It is then shown with the given caption and the #,##0 format, so 12345
    ''' displays as 12,345.
    ''' </summary>
    Public Sub AddTotaleN(ByVal totName As String, ByVal displayName As String)
        If filtroNumMinRisultati > 0 Then
            Dim minimumFilter As New TMeasureFilter(Me.ptMain.Measures.Item(totName), TOLAPFilterCondition.fcAtLeast, filtroNumMinRisultati, "")
            Me.ptMain.Measures.Item(totName).Filter = minimumFilter
        End If

        Me.ptMain.Measures.Item(totName).Visible = True
        Me.ptMain.Measures.Item(totName).DisplayName = displayName
        Me.ptMain.Measures.Item(totName).DefaultFormat = "#,##0"

    End Sub

    Public Sub AddSesso()
        AddColumn("[Sesso].[Sesso]")
    End Sub

    Public Sub AddPosizioneTemporale()
        Dim sDimension As String = "[Data Tessera].[Anno Sportivo]"

        AddColumn(sDimension)
        If filtroNumAnni > 0 Then
            Dim filterData01 As TFilter
            Dim annoCorrente As Integer

            ' From September on, the current sporting year counts as the next calendar year. In
            ' October of year Y with filtroNumAnni 4, annoCorrente is Y+1, so the between-filter
            ' keeps Y-2 through Y+1, four years inclusive.
            If DateTime.Today.Month > 8 Then
                annoCorrente = DateTime.Today.Year + 1
            Else
                annoCorrente = DateTime.Today.Year
            End If
            filterData01 = New TFilter(Me.ptMain.Dimensions.FindHierarchy("[Data Tessera].[Anno Sportivo]").Levels.Item(0), Nothing, TOLAPFilterType.ftCaption, Nothing, TOLAPFilterCondition.fcBetween, annoCorrente + 1 - filtroNumAnni, annoCorrente)
            Me.ptMain.Dimensions.FindHierarchy("[Data Tessera].[Anno Sportivo]").Levels.Item(0).Filter = filterData01

        End If
        ' Overrides the natural order set by AddColumn, putting the newest year first whether or
        ' not the filter was applied.
        Me.ptMain.Dimensions.FindHierarchy(sDimension).Levels.Item(0).SortType = TMembersSortType.stDescending

        ' Quarter and month are pivoted after the year, so they become inner column levels under
        ' it.
        If visTempo Then
            AddColumn("[Data Tessera].[Trimestre Sportivo]")
            Me.ptMain.Dimensions.FindHierarchy("[Data Tessera].[Trimestre Sportivo]").Levels.Item(0).SortType = TMembersSortType.stAscending

            AddColumn("[Data Tessera].[Mese]")
        End If

    End Sub

    Public Sub AddPosizioneTemporaleAdesione()
        Dim sDimension As String = "[Data Adesione].[Anno Sportivo]"

        AddColumn(sDimension)
        If filtroNumAnni > 0 Then
            Dim filterData01 As TFilter
            Dim annoCorrente As Integer

            ' Same sporting-year rule and window as AddPosizioneTemporale, applied here to the
            ' [Data Adesione] hierarchy.
            If DateTime.Today.Month > 8 Then
                annoCorrente = DateTime.Today.Year + 1
            Else
                annoCorrente = DateTime.Today.Year
            End If
            filterData01 = New TFilter(Me.ptMain.Dimensions.FindHierarchy("[Data Adesione].[Anno Sportivo]").Levels.Item(0), Nothing, TOLAPFilterType.ftCaption, Nothing, TOLAPFilterCondition.fcBetween, annoCorrente + 1 - filtroNumAnni, annoCorrente)
            Me.ptMain.Dimensions.FindHierarchy("[Data Adesione].[Anno Sportivo]").Levels.Item(0).Filter = filterData01

        End If
        Me.ptMain.Dimensions.FindHierarchy(sDimension).Levels.Item(0).SortType = TMembersSortType.stDescending

        ' Unlike AddPosizioneTemporale, the quarter level here keeps the natural order that
        ' AddColumn sets.
        If visTempo Then
            AddColumn("[Data Adesione].[Trimestre Sportivo]")
            AddColumn("[Data Adesione].[Mese]")
        End If

    End Sub


    ''' <summary>
    ''' PivotingLast appends the hierarchy after those already in the column area, so call order
    ''' decides nesting; the sort type applies only to the first level and defaults to natural
    ''' order.
    ''' </summary>
    Public Sub AddColumn(ByVal sDimensionName As String, Optional ByVal SortType As TMembersSortType = TMembersSortType.stNatural)
        Me.ptMain.PivotingLast(Me.ptMain.Dimensions.FindHierarchy(sDimensionName), TLayoutArea.laColumn)
        Me.ptMain.Dimensions.FindHierarchy(sDimensionName).Levels.Item(0).SortType = SortType
    End Sub

    ''' <summary>
    ''' Row counterpart of AddColumn: earlier calls become the outer row levels.
    ''' </summary>
    Public Sub AddRow(ByVal sDimensionName As String, Optional ByVal SortType As TMembersSortType = TMembersSortType.stNatural)
        Me.ptMain.PivotingLast(Me.ptMain.Dimensions.FindHierarchy(sDimensionName), TLayoutArea.laRow)
        Me.ptMain.Dimensions.FindHierarchy(sDimensionName).Levels.Item(0).SortType = SortType
    End Sub
    ''' <summary>
    ''' Moves the hierarchy to the filter area without changing its sort.
    ''' </summary>
    Public Sub AddFilter(ByVal sDimensionName As String)
        Me.ptMain.PivotingLast(Me.ptMain.Dimensions.FindHierarchy(sDimensionName), TLayoutArea.laFilter)
    End Sub

    ''' <summary>
    ''' When True, each geographic helper adds the [Societa].[Societa - Societa] level as the
    ''' innermost row, sorted ascending.
    ''' </summary>
    Friend visSocieta As Boolean = False

    Public Sub SetIntegrazioneFilter()
        Dim integrazioneFilter As TFilter
        ' Both bounds are "N", so only members whose Integrazione caption equals "N" remain.
        integrazioneFilter = New TFilter(Me.ptMain.Dimensions.FindHierarchy("[Prodotti Generale].[Integrazione]").Levels.Item(0), Nothing, TOLAPFilterType.ftCaption, Nothing, TOLAPFilterCondition.fcEqual, "N", "N")
        Me.ptMain.Dimensions.FindHierarchy("[Prodotti Generale].[Integrazione]").Levels.Item(0).Filter = integrazioneFilter

    End Sub
    Public Sub AddPosizioneGeografica()

        ' Call order makes Regionale the outer row, with Provinciale and then Delegazione nested
        ' inside it.
        AddRow("[Societa Regionali].[Regionale]")
        AddRow("[Societa Provinciali].[Provinciale]")
        AddRow("[Societa Delegazioni].[Delegazione]")

        If visSocieta Then
            AddRow("[Societa].[Societa - Societa]", TMembersSortType.stAscending)
        End If

    End Sub


    Public Sub AddPosizioneGeograficaResidenza()

        AddRow("[Comune Residenza Persona].[Regione]")
        AddRow("[Comune Residenza Persona].[Provincia]")
        AddRow("[Comune Residenza Persona].[Comune]")

        If visSocieta Then
            AddRow("[Societa].[Societa - Societa]", TMembersSortType.stAscending)
        End If

    End Sub


    Public Sub AddPosizioneGeograficaNascita()

        AddRow("[Comune Nascita Persona].[Regione]")
        AddRow("[Comune Nascita Persona].[Provincia]")
        AddRow("[Comune Nascita Persona].[Comune]")

        If visSocieta Then
            AddRow("[Societa].[Societa - Societa]", TMembersSortType.stAscending)
        End If

    End Sub


    Public Sub AddLega()
        AddRow("[Leghe].[Lega]", TMembersSortType.stAscending)
    End Sub

    Public Sub AddDisciplina()
        AddRow("[Discipline].[Disciplina]", TMembersSortType.stAscending)
    End Sub

    Public Sub AddProdotto()
        ' Integrazione is pivoted first, so it becomes the outer column above Prodotto.
        AddColumn("[Prodotti Generale].[Integrazione]")
        AddColumn("[Prodotti Generale].[Prodotto]", TMembersSortType.stAscending)
    End Sub


End Class
