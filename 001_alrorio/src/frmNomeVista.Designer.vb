<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNomeVista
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
        Me.cbAnnulla = New System.Windows.Forms.Button()
        Me.cbOk = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbNome = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cbAnnulla
        '
        Me.cbAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cbAnnulla.Location = New System.Drawing.Point(340, 12)
        Me.cbAnnulla.Name = "cbAnnulla"
        Me.cbAnnulla.Size = New System.Drawing.Size(75, 23)
        Me.cbAnnulla.TabIndex = 2
        Me.cbAnnulla.Text = "&Annulla"
        Me.cbAnnulla.UseVisualStyleBackColor = True
        '
        'cbOk
        '
        Me.cbOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cbOk.Location = New System.Drawing.Point(259, 12)
        Me.cbOk.Name = "cbOk"
        Me.cbOk.Size = New System.Drawing.Size(75, 23)
        Me.cbOk.TabIndex = 1
        Me.cbOk.Text = "&OK"
        Me.cbOk.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Descrizione Vista:"
        '
        'tbNome
        '
        Me.tbNome.Location = New System.Drawing.Point(12, 41)
        Me.tbNome.Name = "tbNome"
        Me.tbNome.Size = New System.Drawing.Size(403, 20)
        Me.tbNome.TabIndex = 0
        '
        'frmNomeVista
        '
        Me.AcceptButton = Me.cbOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cbAnnulla
        Me.ClientSize = New System.Drawing.Size(427, 71)
        Me.Controls.Add(Me.tbNome)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbOk)
        Me.Controls.Add(Me.cbAnnulla)
        Me.Name = "frmNomeVista"
        Me.Text = "Gestione Vista"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbAnnulla As System.Windows.Forms.Button
    Friend WithEvents cbOk As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents tbNome As System.Windows.Forms.TextBox
End Class
