<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmElencoViste
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbOk = New System.Windows.Forms.Button()
        Me.cbAnnulla = New System.Windows.Forms.Button()
        Me.cbElimina = New System.Windows.Forms.Button()
        Me.cbModifica = New System.Windows.Forms.Button()
        Me.lbViste = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'cbOk
        '
        Me.cbOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cbOk.Location = New System.Drawing.Point(338, 12)
        Me.cbOk.Name = "cbOk"
        Me.cbOk.Size = New System.Drawing.Size(75, 23)
        Me.cbOk.TabIndex = 3
        Me.cbOk.Text = "&OK"
        Me.cbOk.UseVisualStyleBackColor = True
        '
        'cbAnnulla
        '
        Me.cbAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cbAnnulla.Location = New System.Drawing.Point(338, 41)
        Me.cbAnnulla.Name = "cbAnnulla"
        Me.cbAnnulla.Size = New System.Drawing.Size(75, 23)
        Me.cbAnnulla.TabIndex = 2
        Me.cbAnnulla.Text = "&Annulla"
        Me.cbAnnulla.UseVisualStyleBackColor = True
        '
        'cbElimina
        '
        Me.cbElimina.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbElimina.Location = New System.Drawing.Point(338, 99)
        Me.cbElimina.Name = "cbElimina"
        Me.cbElimina.Size = New System.Drawing.Size(75, 23)
        Me.cbElimina.TabIndex = 4
        Me.cbElimina.Text = "&Elimina..."
        Me.cbElimina.UseVisualStyleBackColor = True
        '
        'cbModifica
        '
        Me.cbModifica.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbModifica.Location = New System.Drawing.Point(338, 70)
        Me.cbModifica.Name = "cbModifica"
        Me.cbModifica.Size = New System.Drawing.Size(75, 23)
        Me.cbModifica.TabIndex = 5
        Me.cbModifica.Text = "&Modifica"
        Me.cbModifica.UseVisualStyleBackColor = True
        '
        'lbViste
        '
        Me.lbViste.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbViste.DisplayMember = "descrizioneVista"
        Me.lbViste.FormattingEnabled = True
        Me.lbViste.Location = New System.Drawing.Point(13, 12)
        Me.lbViste.Name = "lbViste"
        Me.lbViste.Size = New System.Drawing.Size(319, 355)
        Me.lbViste.TabIndex = 6
        Me.lbViste.ValueMember = "idvista"
        '
        'frmElencoViste
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(425, 383)
        Me.Controls.Add(Me.lbViste)
        Me.Controls.Add(Me.cbModifica)
        Me.Controls.Add(Me.cbElimina)
        Me.Controls.Add(Me.cbOk)
        Me.Controls.Add(Me.cbAnnulla)
        Me.Name = "frmElencoViste"
        Me.Text = "Viste"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbOk As System.Windows.Forms.Button
    Friend WithEvents cbAnnulla As System.Windows.Forms.Button
    Friend WithEvents cbElimina As System.Windows.Forms.Button
    Friend WithEvents cbModifica As System.Windows.Forms.Button
    Friend WithEvents lbViste As System.Windows.Forms.ListBox
End Class
