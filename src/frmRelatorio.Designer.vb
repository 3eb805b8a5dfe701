<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorio
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorio))
        Me.tsRelatorio = New System.Windows.Forms.ToolStrip()
        Me.lblMes = New System.Windows.Forms.ToolStripLabel()
        Me.cmbMes = New System.Windows.Forms.ToolStripComboBox()
        Me.tstLivro = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstRazao = New System.Windows.Forms.ToolStripButton()
        Me.tstRazaoDetalhes = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstRecibo = New System.Windows.Forms.ToolStripButton()
        Me.tstReciboManual = New System.Windows.Forms.ToolStripButton()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.tsRelatorio.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsRelatorio
        '
        Me.tsRelatorio.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMes, Me.cmbMes, Me.tstLivro, Me.ToolStripSeparator1, Me.tstRazao, Me.tstRazaoDetalhes, Me.ToolStripSeparator2, Me.tstRecibo, Me.tstReciboManual})
        Me.tsRelatorio.Location = New System.Drawing.Point(0, 0)
        Me.tsRelatorio.Name = "tsRelatorio"
        Me.tsRelatorio.Size = New System.Drawing.Size(784, 25)
        Me.tsRelatorio.TabIndex = 0
        '
        'lblMes
        '
        Me.lblMes.Name = "lblMes"
        Me.lblMes.Size = New System.Drawing.Size(32, 22)
        Me.lblMes.Text = "Mês:"
        '
        'cmbMes
        '
        Me.cmbMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMes.Name = "cmbMes"
        Me.cmbMes.Size = New System.Drawing.Size(100, 25)
        '
        'tstLivro
        '
        Me.tstLivro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tstLivro.Name = "tstLivro"
        Me.tstLivro.Size = New System.Drawing.Size(70, 22)
        Me.tstLivro.Text = "LivroCaixa"
        Me.tstLivro.ToolTipText = "Livro Caixa do mês selecionado."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tstRazao
        '
        Me.tstRazao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tstRazao.Name = "tstRazao"
        Me.tstRazao.Size = New System.Drawing.Size(45, 22)
        Me.tstRazao.Text = "Razão"
        Me.tstRazao.ToolTipText = "Livro Razão de Históricos."
        '
        'tstRazaoDetalhes
        '
        Me.tstRazaoDetalhes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tstRazaoDetalhes.Name = "tstRazaoDetalhes"
        Me.tstRazaoDetalhes.Size = New System.Drawing.Size(105, 22)
        Me.tstRazaoDetalhes.Text = "Razão + Detalhes"
        Me.tstRazaoDetalhes.ToolTipText = "Livro Razão de Históricos + Detalhes."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tstRecibo
        '
        Me.tstRecibo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tstRecibo.Name = "tstRecibo"
        Me.tstRecibo.Size = New System.Drawing.Size(48, 22)
        Me.tstRecibo.Text = "Recibo"
        '
        'tstReciboManual
        '
        Me.tstReciboManual.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tstReciboManual.Name = "tstReciboManual"
        Me.tstReciboManual.Size = New System.Drawing.Size(95, 22)
        Me.tstReciboManual.Text = "Recibo Manual"
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 25)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.Size = New System.Drawing.Size(784, 536)
        Me.ReportViewer1.TabIndex = 1
        '
        'frmRelatorio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.ReportViewer1)
        Me.Controls.Add(Me.tsRelatorio)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRelatorio"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GarvaTix   *   Relatórios"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tsRelatorio.ResumeLayout(False)
        Me.tsRelatorio.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsRelatorio As System.Windows.Forms.ToolStrip
    Friend WithEvents lblMes As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmbMes As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tstLivro As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstRazao As System.Windows.Forms.ToolStripButton
    Friend WithEvents tstRazaoDetalhes As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstRecibo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tstReciboManual As System.Windows.Forms.ToolStripButton
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
End Class
