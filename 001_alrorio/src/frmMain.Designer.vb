<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
    'Non modificarla mai nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.gbFiltri = New System.Windows.Forms.GroupBox
        Me.chkSocieta = New System.Windows.Forms.CheckBox
        Me.chkTempo = New System.Windows.Forms.CheckBox
        Me.lAnni = New System.Windows.Forms.Label
        Me.tbAnni = New System.Windows.Forms.NumericUpDown
        Me.lAnni1 = New System.Windows.Forms.Label
        Me.tbNumMinTess = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cbMostra = New System.Windows.Forms.Button
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.gbFiltri.SuspendLayout()
        CType(Me.tbAnni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbNumMinTess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbFiltri
        '
        Me.gbFiltri.Controls.Add(Me.chkSocieta)
        Me.gbFiltri.Controls.Add(Me.chkTempo)
        Me.gbFiltri.Controls.Add(Me.lAnni)
        Me.gbFiltri.Controls.Add(Me.tbAnni)
        Me.gbFiltri.Controls.Add(Me.lAnni1)
        Me.gbFiltri.Controls.Add(Me.tbNumMinTess)
        Me.gbFiltri.Controls.Add(Me.Label1)
        Me.gbFiltri.Location = New System.Drawing.Point(12, 296)
        Me.gbFiltri.Name = "gbFiltri"
        Me.gbFiltri.Size = New System.Drawing.Size(290, 119)
        Me.gbFiltri.TabIndex = 6
        Me.gbFiltri.TabStop = False
        Me.gbFiltri.Text = "Filtri e Criteri di Selezione"
        '
        'chkSocieta
        '
        Me.chkSocieta.AutoSize = True
        Me.chkSocieta.Location = New System.Drawing.Point(9, 96)
        Me.chkSocieta.Name = "chkSocieta"
        Me.chkSocieta.Size = New System.Drawing.Size(136, 17)
        Me.chkSocieta.TabIndex = 8
        Me.chkSocieta.Text = "Visualizza Soc.Sportive"
        Me.chkSocieta.UseVisualStyleBackColor = True
        '
        'chkTempo
        '
        Me.chkTempo.AutoSize = True
        Me.chkTempo.Location = New System.Drawing.Point(9, 73)
        Me.chkTempo.Name = "chkTempo"
        Me.chkTempo.Size = New System.Drawing.Size(148, 17)
        Me.chkTempo.TabIndex = 6
        Me.chkTempo.Text = "Visualizza Trimestri e Mesi"
        Me.chkTempo.UseVisualStyleBackColor = True
        '
        'lAnni
        '
        Me.lAnni.AutoSize = True
        Me.lAnni.Location = New System.Drawing.Point(54, 42)
        Me.lAnni.Name = "lAnni"
        Me.lAnni.Size = New System.Drawing.Size(36, 13)
        Me.lAnni.TabIndex = 5
        Me.lAnni.Text = "(ultimi)"
        '
        'tbAnni
        '
        Me.tbAnni.Location = New System.Drawing.Point(216, 40)
        Me.tbAnni.Maximum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.tbAnni.Name = "tbAnni"
        Me.tbAnni.Size = New System.Drawing.Size(68, 20)
        Me.tbAnni.TabIndex = 1
        Me.tbAnni.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbAnni.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'lAnni1
        '
        Me.lAnni1.AutoSize = True
        Me.lAnni1.Location = New System.Drawing.Point(6, 42)
        Me.lAnni1.Name = "lAnni1"
        Me.lAnni1.Size = New System.Drawing.Size(42, 26)
        Me.lAnni1.TabIndex = 3
        Me.lAnni1.Text = "Anni:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(0=tutti)"
        '
        'tbNumMinTess
        '
        Me.tbNumMinTess.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.tbNumMinTess.Location = New System.Drawing.Point(216, 17)
        Me.tbNumMinTess.Maximum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.tbNumMinTess.Name = "tbNumMinTess"
        Me.tbNumMinTess.Size = New System.Drawing.Size(68, 20)
        Me.tbNumMinTess.TabIndex = 0
        Me.tbNumMinTess.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "N° Minimo Risultati:"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "cube_molecule.png")
        Me.ImageList1.Images.SetKeyName(1, "cube_molecule_preferences.png")
        Me.ImageList1.Images.SetKeyName(2, "cube_molecule_view.png")
        '
        'cbMostra
        '
        Me.cbMostra.Image = CType(resources.GetObject("cbMostra.Image"), System.Drawing.Image)
        Me.cbMostra.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbMostra.Location = New System.Drawing.Point(12, 420)
        Me.cbMostra.Name = "cbMostra"
        Me.cbMostra.Size = New System.Drawing.Size(290, 32)
        Me.cbMostra.TabIndex = 9
        Me.cbMostra.Text = "Mostra Report"
        Me.cbMostra.UseVisualStyleBackColor = True
        '
        'TreeView1
        '
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.Location = New System.Drawing.Point(12, 8)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.Size = New System.Drawing.Size(290, 282)
        Me.TreeView1.TabIndex = 10
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 462)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.cbMostra)
        Me.Controls.Add(Me.gbFiltri)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.Text = "Selezione Report"
        Me.gbFiltri.ResumeLayout(False)
        Me.gbFiltri.PerformLayout()
        CType(Me.tbAnni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbNumMinTess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbFiltri As System.Windows.Forms.GroupBox
    Friend WithEvents tbNumMinTess As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbAnni As System.Windows.Forms.NumericUpDown
    Friend WithEvents lAnni1 As System.Windows.Forms.Label
    Friend WithEvents lAnni As System.Windows.Forms.Label
    Friend WithEvents chkTempo As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cbMostra As System.Windows.Forms.Button
    Friend WithEvents chkSocieta As System.Windows.Forms.CheckBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
End Class
