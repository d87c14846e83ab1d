''' <summary>
''' Serves as the program's entry point. It starts only when given one or two arguments and the
''' first is "absolute" in any letter case; otherwise it shows an error box. Any second argument is
''' parsed with Val into the shared Parametri.IdOperatore, which defaults to 0, before frmMain
''' opens.
''' </summary>
Module [Global]
    Private Sub AppError()
        ' Uso interno ...
        MsgBox("L'applicazione non può essere avviata in modo autonomo.")
    End Sub

    <STAThread()> _
    Public Sub Main(ByVal Args() As String)
        Application.EnableVisualStyles()
        If Args.Length = 0 Or Args.Length > 2 Then
            AppError()
        Else
            If Args(0).ToLower = "absolute" Then
                If Args.Length = 2 Then
                    Dim idOperatore As Double
                    ' Legge eventuale parametro 2 e lo verifica
                    Try
                        idOperatore = Val(Args(1))
                    Catch ex As Exception
                        AppError()
                        Return
                    End Try
                    Parametri.IdOperatore = idOperatore
                Else
                    Parametri.IdOperatore = 0
                End If
                Dim frm As New frmMain
                ' ShowDialog is modal, so Main returns only after the main form is closed.
                frm.ShowDialog()
            Else
                AppError()
            End If
        End If
    End Sub

End Module
