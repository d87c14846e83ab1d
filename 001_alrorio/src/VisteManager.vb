''' <summary>
''' Reads, creates, renames, updates and deletes Viste rows, and each method opens its own data
''' context from DataContextProvider. Lists are filtered by Parametri.IdOperatore, and optionally by
''' view type. ModificaVista and CaricaVista show modal forms and return a view id, or 0 when the
''' dialog is not confirmed. That id is what GetXml, SalvaVista and EliminaVista take.
''' </summary>
Public Class VisteManager

    Public Function ElencoViste(ByVal TipoVista As String) As IQueryable(Of Viste)

        Dim dc As DbAlroRioDataContext = DataContextProvider.CreateDataContext
        ' The query is returned unexecuted, so it runs only when enumerated, against the context
        ' created here.
        Return From Viste In dc.Vistes Where Viste.idoperatore = Parametri.IdOperatore And Viste.tipovista = TipoVista

    End Function

    Public Function ElencoVisteOperatore() As System.Collections.Generic.IList(Of Viste)

        Dim dc As DbAlroRioDataContext = DataContextProvider.CreateDataContext
        ' ToList runs the query at once, unlike ElencoViste.
        Return (From Viste In dc.Vistes Where Viste.idoperatore = Parametri.IdOperatore).ToList()

    End Function

    Public Function ModificaVista(ByVal idvista As Double, ByVal tipoVista As String, ByVal xml As String) As Decimal

        Dim dc As DbAlroRioDataContext = DataContextProvider.CreateDataContext()

        Dim frmNomeVista As New frmNomeVista

        Dim v As Viste = New Viste

        ' An id of 0 means a new view; any other id must match exactly one row, or Single throws.
        If idvista <> 0 Then
            v = (From el In dc.Vistes Where el.idvista = idvista).Single()
        End If

        frmNomeVista.tbNome.Text = v.descrizioneVista
        If frmNomeVista.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Only new views take type, operator and xml; an existing view gets just the new
            ' description.
            If idvista = 0 Then

                v.tipovista = tipoVista
                v.idoperatore = Parametri.IdOperatore
                v.xmlVista = xml

                dc.Vistes.InsertOnSubmit(v)

            End If

            v.descrizioneVista = frmNomeVista.tbNome.Text

            dc.SubmitChanges()

            Parametri.frmMain.RefreshReports()

            frmNomeVista.Dispose()
            Return v.idvista
        End If

        ' Reached when the dialog is not confirmed, so the function returns the Decimal default 0.
        frmNomeVista.Dispose()
    End Function

    Public Function SalvaVista(ByVal idvista As Double, ByVal xml As String) As Boolean

        Dim dc As DbAlroRioDataContext = DataContextProvider.CreateDataContext()
        Dim el = (From el1 In dc.Vistes Where el1.idvista = idvista).Single
        el.xmlVista = xml
        dc.SubmitChanges()
        Return True

    End Function

    Public Function EliminaVista(ByVal idvista As Double) As Boolean

        Dim dc As DbAlroRioDataContext = DataContextProvider.CreateDataContext()
        Dim el = (From el1 In dc.Vistes Where el1.idvista = idvista).Single
        dc.Vistes.DeleteOnSubmit(el)
        dc.SubmitChanges()
        Return True

    End Function

    Public Function CaricaVista(ByVal TipoVista As String) As Decimal

        Dim frmElencoViste As New frmElencoViste
        frmElencoViste.TipoVista = TipoVista

        ' Without OK, CaricaVista is never assigned and returns 0.
        If frmElencoViste.ShowDialog() = Windows.Forms.DialogResult.OK Then
            CaricaVista = frmElencoViste.VistaSelezionata
        End If
        frmElencoViste.Dispose()

    End Function

    Public Function GetXml(ByVal idvista As Decimal) As String

        Dim dc As DbAlroRioDataContext = DataContextProvider.CreateDataContext()

        Return (From el In dc.Vistes Where el.idvista = idvista).Single.xmlVista

    End Function


End Class
