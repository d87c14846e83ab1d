' Shows the views of type TipoVista, fetched through VisteManager, in a list box and lets the user
' edit, delete or pick one. Edit and delete go through VisteManager and then reload the list via
' Aggiorna. Ok copies the selected value into VistaSelezionata and closes the form, so callers
' read it after the form shuts.
Imports absdal
Imports absdal.absdalDataContext
Imports SydeMex.RadarCube.Common
Imports SydeMex.RadarCube.Data
Imports SydeMex.RadarCube.WinForms.Data

Public Class frmElencoViste

    ''' <summary>
    ''' Set this before the form loads, since Load calls Aggiorna, which lists views by this type.
    ''' </summary>
    Public TipoVista As String

    Public VistaSelezionata As Double

    Private Sub frmElencoViste_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call Aggiorna()

    End Sub

    Private Sub cbModifica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbModifica.Click

        Dim iVista = lbViste.SelectedValue

        If iVista <> Nothing Then

            ' The list reloads only when ModificaVista returns True.
            If New VisteManager().ModificaVista(iVista, String.Empty, String.Empty) Then

                Call Aggiorna()

            End If

        End If

    End Sub


    Public Sub Aggiorna()
        Dim elenco = New VisteManager().ElencoViste(TipoVista)

        lbViste.DataSource = elenco
    End Sub

    Private Sub cbElimina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbElimina.Click

        Dim iVista = lbViste.SelectedValue

        If iVista <> Nothing Then

            If MessageBox.Show("Eliminare la vista selezionata?", "Attenzione !", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then

                Dim VisteMng = New VisteManager()

                VisteMng.EliminaVista(iVista)

                Call Aggiorna()

            End If

        End If

    End Sub

    Private Sub cbOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbOk.Click
        Dim iVista = lbViste.SelectedValue

        If iVista <> Nothing Then
            VistaSelezionata = iVista
            Me.Close()
        End If
    End Sub
End Class
