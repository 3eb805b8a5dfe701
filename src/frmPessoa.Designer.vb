<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPessoa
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPessoa))
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dGridPessoa = New System.Windows.Forms.DataGridView()
        Me.pnlDia = New System.Windows.Forms.Panel()
        Me.txtNomePessoa = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEndPessoa = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdCnpj = New System.Windows.Forms.RadioButton()
        Me.rdCPF = New System.Windows.Forms.RadioButton()
        Me.txtCpfPessoa = New System.Windows.Forms.MaskedTextBox()
        Me.btnNovo = New System.Windows.Forms.Button()
        Me.btnExcluir = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnSalvar = New System.Windows.Forms.Button()
        CType(Me.dGridPessoa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDia.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(161, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(27, 15)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(420, 18)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "CLIENTES - sacado ou beneficiário do movimento"
        '
        'dGridPessoa
        '
        Me.dGridPessoa.AllowUserToAddRows = False
        Me.dGridPessoa.AllowUserToDeleteRows = False
        Me.dGridPessoa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dGridPessoa.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.dGridPessoa.Location = New System.Drawing.Point(27, 45)
        Me.dGridPessoa.MultiSelect = False
        Me.dGridPessoa.Name = "dGridPessoa"
        Me.dGridPessoa.ReadOnly = True
        Me.dGridPessoa.RowHeadersVisible = False
        Me.dGridPessoa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dGridPessoa.Size = New System.Drawing.Size(522, 200)
        Me.dGridPessoa.TabIndex = 1
        '
        'pnlDia
        '
        Me.pnlDia.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.pnlDia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlDia.Controls.Add(Me.txtNomePessoa)
        Me.pnlDia.Controls.Add(Me.Label1)
        Me.pnlDia.Controls.Add(Me.txtEndPessoa)
        Me.pnlDia.Controls.Add(Me.Label2)
        Me.pnlDia.Controls.Add(Me.GroupBox2)
        Me.pnlDia.Controls.Add(Me.txtCpfPessoa)
        Me.pnlDia.Location = New System.Drawing.Point(27, 258)
        Me.pnlDia.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlDia.Name = "pnlDia"
        Me.pnlDia.Size = New System.Drawing.Size(522, 135)
        Me.pnlDia.TabIndex = 2
        '
        'txtNomePessoa
        '
        Me.txtNomePessoa.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNomePessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomePessoa.Location = New System.Drawing.Point(86, 15)
        Me.txtNomePessoa.Margin = New System.Windows.Forms.Padding(4)
        Me.txtNomePessoa.MaxLength = 50
        Me.txtNomePessoa.Name = "txtNomePessoa"
        Me.txtNomePessoa.Size = New System.Drawing.Size(410, 22)
        Me.txtNomePessoa.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(161, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(4, 18)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "** Nome..."
        '
        'txtEndPessoa
        '
        Me.txtEndPessoa.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtEndPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEndPessoa.Location = New System.Drawing.Point(86, 50)
        Me.txtEndPessoa.Margin = New System.Windows.Forms.Padding(4)
        Me.txtEndPessoa.MaxLength = 50
        Me.txtEndPessoa.Name = "txtEndPessoa"
        Me.txtEndPessoa.Size = New System.Drawing.Size(410, 22)
        Me.txtEndPessoa.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(161, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(4, 53)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Endereço"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdCnpj)
        Me.GroupBox2.Controls.Add(Me.rdCPF)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(4, 85)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox2.Size = New System.Drawing.Size(131, 32)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'rdCnpj
        '
        Me.rdCnpj.AutoSize = True
        Me.rdCnpj.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(161, Byte), Integer))
        Me.rdCnpj.Location = New System.Drawing.Point(64, 10)
        Me.rdCnpj.Name = "rdCnpj"
        Me.rdCnpj.Size = New System.Drawing.Size(52, 17)
        Me.rdCnpj.TabIndex = 1
        Me.rdCnpj.Text = "CNPJ"
        Me.rdCnpj.UseVisualStyleBackColor = True
        '
        'rdCPF
        '
        Me.rdCPF.AutoSize = True
        Me.rdCPF.Checked = True
        Me.rdCPF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(161, Byte), Integer))
        Me.rdCPF.Location = New System.Drawing.Point(4, 10)
        Me.rdCPF.Name = "rdCPF"
        Me.rdCPF.Size = New System.Drawing.Size(45, 17)
        Me.rdCPF.TabIndex = 0
        Me.rdCPF.TabStop = True
        Me.rdCPF.Text = "CPF"
        Me.rdCPF.UseVisualStyleBackColor = True
        '
        'txtCpfPessoa
        '
        Me.txtCpfPessoa.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtCpfPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCpfPessoa.Location = New System.Drawing.Point(144, 93)
        Me.txtCpfPessoa.Mask = "000,000,000-00"
        Me.txtCpfPessoa.Name = "txtCpfPessoa"
        Me.txtCpfPessoa.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtCpfPessoa.Size = New System.Drawing.Size(352, 22)
        Me.txtCpfPessoa.TabIndex = 3
        '
        'btnNovo
        '
        Me.btnNovo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNovo.Location = New System.Drawing.Point(27, 407)
        Me.btnNovo.Margin = New System.Windows.Forms.Padding(4)
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(110, 30)
        Me.btnNovo.TabIndex = 3
        Me.btnNovo.Text = "Novo"
        Me.btnNovo.UseVisualStyleBackColor = True
        '
        'btnExcluir
        '
        Me.btnExcluir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExcluir.Location = New System.Drawing.Point(145, 407)
        Me.btnExcluir.Margin = New System.Windows.Forms.Padding(4)
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Size = New System.Drawing.Size(110, 30)
        Me.btnExcluir.TabIndex = 4
        Me.btnExcluir.Text = "Excluir"
        Me.btnExcluir.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Location = New System.Drawing.Point(321, 407)
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(110, 30)
        Me.btnCancelar.TabIndex = 6
        Me.btnCancelar.Text = "Fechar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnSalvar
        '
        Me.btnSalvar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvar.Location = New System.Drawing.Point(439, 407)
        Me.btnSalvar.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(110, 30)
        Me.btnSalvar.TabIndex = 5
        Me.btnSalvar.Text = "Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = True
        '
        'frmPessoa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(577, 452)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.dGridPessoa)
        Me.Controls.Add(Me.pnlDia)
        Me.Controls.Add(Me.btnNovo)
        Me.Controls.Add(Me.btnExcluir)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnSalvar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPessoa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GarvaTix   *   Cadastrar Clientes"
        CType(Me.dGridPessoa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDia.ResumeLayout(False)
        Me.pnlDia.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents dGridPessoa As System.Windows.Forms.DataGridView
    Friend WithEvents pnlDia As System.Windows.Forms.Panel
    Friend WithEvents txtNomePessoa As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEndPessoa As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdCnpj As System.Windows.Forms.RadioButton
    Friend WithEvents rdCPF As System.Windows.Forms.RadioButton
    Friend WithEvents txtCpfPessoa As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btnNovo As System.Windows.Forms.Button
    Friend WithEvents btnExcluir As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
End Class
