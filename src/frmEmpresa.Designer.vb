<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmpresa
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmpresa))
        Me.txtEndEmpresa = New System.Windows.Forms.TextBox()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.txtNomeEmpresa = New System.Windows.Forms.TextBox()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlDia = New System.Windows.Forms.Panel()
        Me.txtCidadeEmpresa = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTelEmpresa = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdCnpj = New System.Windows.Forms.RadioButton()
        Me.rdCPF = New System.Windows.Forms.RadioButton()
        Me.txtCnpjEmpresa = New System.Windows.Forms.MaskedTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlDia.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtEndEmpresa
        '
        Me.txtEndEmpresa.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtEndEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEndEmpresa.Location = New System.Drawing.Point(86, 50)
        Me.txtEndEmpresa.Margin = New System.Windows.Forms.Padding(4)
        Me.txtEndEmpresa.MaxLength = 40
        Me.txtEndEmpresa.Name = "txtEndEmpresa"
        Me.txtEndEmpresa.Size = New System.Drawing.Size(410, 22)
        Me.txtEndEmpresa.TabIndex = 94
        '
        'btnCancelar
        '
        Me.btnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Location = New System.Drawing.Point(253, 397)
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(110, 30)
        Me.btnCancelar.TabIndex = 100
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'txtNomeEmpresa
        '
        Me.txtNomeEmpresa.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNomeEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomeEmpresa.Location = New System.Drawing.Point(86, 15)
        Me.txtNomeEmpresa.Margin = New System.Windows.Forms.Padding(4)
        Me.txtNomeEmpresa.MaxLength = 40
        Me.txtNomeEmpresa.Name = "txtNomeEmpresa"
        Me.txtNomeEmpresa.ReadOnly = True
        Me.txtNomeEmpresa.Size = New System.Drawing.Size(410, 22)
        Me.txtNomeEmpresa.TabIndex = 93
        '
        'btnSalvar
        '
        Me.btnSalvar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvar.Location = New System.Drawing.Point(415, 397)
        Me.btnSalvar.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(110, 30)
        Me.btnSalvar.TabIndex = 99
        Me.btnSalvar.Text = "Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(161, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(4, 16)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "** Nome..."
        '
        'pnlDia
        '
        Me.pnlDia.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.pnlDia.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlDia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlDia.Controls.Add(Me.txtCidadeEmpresa)
        Me.pnlDia.Controls.Add(Me.Label5)
        Me.pnlDia.Controls.Add(Me.txtTelEmpresa)
        Me.pnlDia.Controls.Add(Me.Label6)
        Me.pnlDia.Controls.Add(Me.GroupBox2)
        Me.pnlDia.Controls.Add(Me.txtCnpjEmpresa)
        Me.pnlDia.Controls.Add(Me.txtEndEmpresa)
        Me.pnlDia.Controls.Add(Me.txtNomeEmpresa)
        Me.pnlDia.Controls.Add(Me.Label1)
        Me.pnlDia.Controls.Add(Me.Label2)
        Me.pnlDia.Location = New System.Drawing.Point(27, 153)
        Me.pnlDia.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlDia.Name = "pnlDia"
        Me.pnlDia.Size = New System.Drawing.Size(522, 220)
        Me.pnlDia.TabIndex = 101
        '
        'txtCidadeEmpresa
        '
        Me.txtCidadeEmpresa.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtCidadeEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCidadeEmpresa.Location = New System.Drawing.Point(86, 175)
        Me.txtCidadeEmpresa.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCidadeEmpresa.MaxLength = 40
        Me.txtCidadeEmpresa.Name = "txtCidadeEmpresa"
        Me.txtCidadeEmpresa.Size = New System.Drawing.Size(410, 22)
        Me.txtCidadeEmpresa.TabIndex = 103
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(161, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(4, 180)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 102
        Me.Label5.Text = "Cidade - UF"
        '
        'txtTelEmpresa
        '
        Me.txtTelEmpresa.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtTelEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelEmpresa.Location = New System.Drawing.Point(86, 133)
        Me.txtTelEmpresa.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTelEmpresa.MaxLength = 40
        Me.txtTelEmpresa.Name = "txtTelEmpresa"
        Me.txtTelEmpresa.Size = New System.Drawing.Size(410, 22)
        Me.txtTelEmpresa.TabIndex = 101
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(161, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(4, 136)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 100
        Me.Label6.Text = "Telefone"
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
        Me.GroupBox2.TabIndex = 97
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
        'txtCnpjEmpresa
        '
        Me.txtCnpjEmpresa.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtCnpjEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCnpjEmpresa.Location = New System.Drawing.Point(144, 93)
        Me.txtCnpjEmpresa.Mask = "000,000,000-00"
        Me.txtCnpjEmpresa.Name = "txtCnpjEmpresa"
        Me.txtCnpjEmpresa.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtCnpjEmpresa.Size = New System.Drawing.Size(352, 22)
        Me.txtCnpjEmpresa.TabIndex = 96
        Me.txtCnpjEmpresa.Text = "11122233344"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(161, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(4, 52)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Endereço"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(161, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(61, 23)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(370, 18)
        Me.Label7.TabIndex = 109
        Me.Label7.Text = "EMPRESA OU USUÁRIO proprietário da licença"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(161, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(50, 60)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(453, 64)
        Me.Label8.TabIndex = 108
        Me.Label8.Text = resources.GetString("Label8.Text")
        '
        'frmEmpresa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(587, 450)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnSalvar)
        Me.Controls.Add(Me.pnlDia)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEmpresa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GarvaTix   *   Cadastrar Empresa ou usuário"
        Me.pnlDia.ResumeLayout(False)
        Me.pnlDia.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtEndEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents txtNomeEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlDia As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdCnpj As System.Windows.Forms.RadioButton
    Friend WithEvents rdCPF As System.Windows.Forms.RadioButton
    Friend WithEvents txtCnpjEmpresa As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCidadeEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTelEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
