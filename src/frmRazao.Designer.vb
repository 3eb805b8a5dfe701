<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRazao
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRazao))
        Me.pnlUp = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pnlUm = New System.Windows.Forms.Panel()
        Me.groupES = New System.Windows.Forms.GroupBox()
        Me.rdSaida = New System.Windows.Forms.RadioButton()
        Me.rdEntrada = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbHistorico = New System.Windows.Forms.ComboBox()
        Me.rdH = New System.Windows.Forms.RadioButton()
        Me.rdHS = New System.Windows.Forms.RadioButton()
        Me.rdHE = New System.Windows.Forms.RadioButton()
        Me.rdTodos = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblAno = New System.Windows.Forms.Label()
        Me.txtDiaF = New System.Windows.Forms.MaskedTextBox()
        Me.txtDiaI = New System.Windows.Forms.MaskedTextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.lblRazao = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblRazaoDetalhes = New System.Windows.Forms.Label()
        Me.pnlUp.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlUm.SuspendLayout()
        Me.groupES.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlUp
        '
        Me.pnlUp.Controls.Add(Me.GroupBox1)
        Me.pnlUp.Location = New System.Drawing.Point(22, 75)
        Me.pnlUp.Name = "pnlUp"
        Me.pnlUp.Size = New System.Drawing.Size(447, 142)
        Me.pnlUp.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Gainsboro
        Me.GroupBox1.Controls.Add(Me.pnlUm)
        Me.GroupBox1.Controls.Add(Me.rdH)
        Me.GroupBox1.Controls.Add(Me.rdHS)
        Me.GroupBox1.Controls.Add(Me.rdHE)
        Me.GroupBox1.Controls.Add(Me.rdTodos)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(441, 123)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'pnlUm
        '
        Me.pnlUm.Controls.Add(Me.groupES)
        Me.pnlUm.Controls.Add(Me.Label5)
        Me.pnlUm.Controls.Add(Me.cmbHistorico)
        Me.pnlUm.Enabled = False
        Me.pnlUm.Location = New System.Drawing.Point(217, 28)
        Me.pnlUm.Name = "pnlUm"
        Me.pnlUm.Size = New System.Drawing.Size(218, 89)
        Me.pnlUm.TabIndex = 96
        '
        'groupES
        '
        Me.groupES.Controls.Add(Me.rdSaida)
        Me.groupES.Controls.Add(Me.rdEntrada)
        Me.groupES.Location = New System.Drawing.Point(11, 11)
        Me.groupES.Name = "groupES"
        Me.groupES.Size = New System.Drawing.Size(195, 32)
        Me.groupES.TabIndex = 28
        Me.groupES.TabStop = False
        '
        'rdSaida
        '
        Me.rdSaida.AutoSize = True
        Me.rdSaida.Location = New System.Drawing.Point(102, 10)
        Me.rdSaida.Name = "rdSaida"
        Me.rdSaida.Size = New System.Drawing.Size(54, 17)
        Me.rdSaida.TabIndex = 89
        Me.rdSaida.Text = "Saída"
        Me.rdSaida.UseVisualStyleBackColor = True
        '
        'rdEntrada
        '
        Me.rdEntrada.AutoSize = True
        Me.rdEntrada.Checked = True
        Me.rdEntrada.Location = New System.Drawing.Point(20, 10)
        Me.rdEntrada.Name = "rdEntrada"
        Me.rdEntrada.Size = New System.Drawing.Size(62, 17)
        Me.rdEntrada.TabIndex = 88
        Me.rdEntrada.TabStop = True
        Me.rdEntrada.Text = "Entrada"
        Me.rdEntrada.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 95
        Me.Label5.Text = "Histórico"
        '
        'cmbHistorico
        '
        Me.cmbHistorico.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbHistorico.BackColor = System.Drawing.Color.White
        Me.cmbHistorico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHistorico.FormattingEnabled = True
        Me.cmbHistorico.Location = New System.Drawing.Point(10, 61)
        Me.cmbHistorico.MaxLength = 50
        Me.cmbHistorico.Name = "cmbHistorico"
        Me.cmbHistorico.Size = New System.Drawing.Size(196, 21)
        Me.cmbHistorico.TabIndex = 29
        Me.cmbHistorico.Tag = ""
        '
        'rdH
        '
        Me.rdH.AutoSize = True
        Me.rdH.Location = New System.Drawing.Point(17, 94)
        Me.rdH.Name = "rdH"
        Me.rdH.Size = New System.Drawing.Size(199, 17)
        Me.rdH.TabIndex = 3
        Me.rdH.Text = "Um Histórico (selecione o histórico)..."
        Me.rdH.UseVisualStyleBackColor = True
        '
        'rdHS
        '
        Me.rdHS.AutoSize = True
        Me.rdHS.Location = New System.Drawing.Point(17, 68)
        Me.rdHS.Name = "rdHS"
        Me.rdHS.Size = New System.Drawing.Size(118, 17)
        Me.rdHS.TabIndex = 2
        Me.rdHS.Text = "Históricos de Saída"
        Me.rdHS.UseVisualStyleBackColor = True
        '
        'rdHE
        '
        Me.rdHE.AutoSize = True
        Me.rdHE.Location = New System.Drawing.Point(17, 42)
        Me.rdHE.Name = "rdHE"
        Me.rdHE.Size = New System.Drawing.Size(126, 17)
        Me.rdHE.TabIndex = 1
        Me.rdHE.Text = "Históricos de Entrada"
        Me.rdHE.UseVisualStyleBackColor = True
        '
        'rdTodos
        '
        Me.rdTodos.AutoSize = True
        Me.rdTodos.Checked = True
        Me.rdTodos.Location = New System.Drawing.Point(17, 16)
        Me.rdTodos.Name = "rdTodos"
        Me.rdTodos.Size = New System.Drawing.Size(116, 17)
        Me.rdTodos.TabIndex = 0
        Me.rdTodos.TabStop = True
        Me.rdTodos.Text = "Todos os históricos"
        Me.rdTodos.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.btnCancelar)
        Me.Panel1.Location = New System.Drawing.Point(22, 221)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(447, 117)
        Me.Panel1.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(124, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(175, 13)
        Me.Label6.TabIndex = 97
        Me.Label6.Text = "Digite outro período, se necessário."
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Gainsboro
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.lblAno)
        Me.GroupBox2.Controls.Add(Me.txtDiaF)
        Me.GroupBox2.Controls.Add(Me.txtDiaI)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(333, 93)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(73, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 97
        Me.Label2.Text = "Período:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(82, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 96
        Me.Label1.Text = "ANO..:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(214, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 13)
        Me.Label4.TabIndex = 95
        Me.Label4.Text = "a"
        '
        'lblAno
        '
        Me.lblAno.AutoSize = True
        Me.lblAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAno.ForeColor = System.Drawing.Color.Maroon
        Me.lblAno.Location = New System.Drawing.Point(125, 16)
        Me.lblAno.Name = "lblAno"
        Me.lblAno.Size = New System.Drawing.Size(44, 17)
        Me.lblAno.TabIndex = 94
        Me.lblAno.Text = "2000"
        '
        'txtDiaF
        '
        Me.txtDiaF.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtDiaF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDiaF.Location = New System.Drawing.Point(233, 42)
        Me.txtDiaF.Mask = "00/00/0000"
        Me.txtDiaF.Name = "txtDiaF"
        Me.txtDiaF.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDiaF.Size = New System.Drawing.Size(75, 20)
        Me.txtDiaF.TabIndex = 93
        Me.txtDiaF.Text = "31122000"
        Me.txtDiaF.ValidatingType = GetType(Date)
        '
        'txtDiaI
        '
        Me.txtDiaI.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtDiaI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDiaI.Location = New System.Drawing.Point(127, 42)
        Me.txtDiaI.Mask = "00/00/0000"
        Me.txtDiaI.Name = "txtDiaI"
        Me.txtDiaI.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDiaI.Size = New System.Drawing.Size(75, 20)
        Me.txtDiaI.TabIndex = 92
        Me.txtDiaI.Text = "01012000"
        Me.txtDiaI.ValidatingType = GetType(Date)
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(357, 72)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(87, 27)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Location = New System.Drawing.Point(357, 30)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(87, 27)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "&Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'lblRazao
        '
        Me.lblRazao.AutoSize = True
        Me.lblRazao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRazao.Location = New System.Drawing.Point(107, 17)
        Me.lblRazao.Name = "lblRazao"
        Me.lblRazao.Size = New System.Drawing.Size(187, 16)
        Me.lblRazao.TabIndex = 95
        Me.lblRazao.Text = "Livro Razão de Históricos"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(27, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(267, 13)
        Me.Label3.TabIndex = 96
        Me.Label3.Text = "Selecione as opções e clique OK para gerar o relatório."
        '
        'lblRazaoDetalhes
        '
        Me.lblRazaoDetalhes.AutoSize = True
        Me.lblRazaoDetalhes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRazaoDetalhes.Location = New System.Drawing.Point(125, 17)
        Me.lblRazaoDetalhes.Name = "lblRazaoDetalhes"
        Me.lblRazaoDetalhes.Size = New System.Drawing.Size(265, 16)
        Me.lblRazaoDetalhes.TabIndex = 98
        Me.lblRazaoDetalhes.Text = "Livro Razão de Históricos + Detalhes"
        '
        'frmRazao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(494, 364)
        Me.Controls.Add(Me.lblRazaoDetalhes)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblRazao)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlUp)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRazao"
        Me.Text = "LivroCaixaME"
        Me.pnlUp.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlUm.ResumeLayout(False)
        Me.pnlUm.PerformLayout()
        Me.groupES.ResumeLayout(False)
        Me.groupES.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlUp As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdH As System.Windows.Forms.RadioButton
    Friend WithEvents rdHS As System.Windows.Forms.RadioButton
    Friend WithEvents rdHE As System.Windows.Forms.RadioButton
    Friend WithEvents rdTodos As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents groupES As System.Windows.Forms.GroupBox
    Friend WithEvents rdSaida As System.Windows.Forms.RadioButton
    Friend WithEvents rdEntrada As System.Windows.Forms.RadioButton
    Friend WithEvents cmbHistorico As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDiaF As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtDiaI As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblAno As System.Windows.Forms.Label
    Friend WithEvents lblRazao As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlUm As System.Windows.Forms.Panel
    Friend WithEvents lblRazaoDetalhes As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
