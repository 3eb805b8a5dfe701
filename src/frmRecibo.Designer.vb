<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecibo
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRecibo))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCpfRecebiDe = New System.Windows.Forms.TextBox()
        Me.txtRecebiDe = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.rchRecibo = New System.Windows.Forms.RichTextBox()
        Me.dGridRecibo = New System.Windows.Forms.DataGridView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblSubTotal = New System.Windows.Forms.Label()
        Me.txtSubTotal = New System.Windows.Forms.TextBox()
        Me.txtDesconto = New System.Windows.Forms.TextBox()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtCpfEmitente = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtObs = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDia = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtNomeEmitente = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtLocal = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnEmitirRecibo = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.lblDiaTitulo = New System.Windows.Forms.Label()
        Me.lblMesAno = New System.Windows.Forms.Label()
        Me.pnlSelPessoa = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdSaida = New System.Windows.Forms.RadioButton()
        Me.rdEntrada = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlRecibo = New System.Windows.Forms.Panel()
        Me.chkManual = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dGridRecibo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnlSelPessoa.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnlRecibo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtCpfRecebiDe)
        Me.Panel1.Controls.Add(Me.txtRecebiDe)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(13, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(495, 68)
        Me.Panel1.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(75, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "CPF/CNPJ:"
        '
        'txtCpfRecebiDe
        '
        Me.txtCpfRecebiDe.Location = New System.Drawing.Point(146, 36)
        Me.txtCpfRecebiDe.MaxLength = 100
        Me.txtCpfRecebiDe.Name = "txtCpfRecebiDe"
        Me.txtCpfRecebiDe.Size = New System.Drawing.Size(205, 20)
        Me.txtCpfRecebiDe.TabIndex = 5
        Me.txtCpfRecebiDe.Text = "txtCpfRecebiDe"
        '
        'txtRecebiDe
        '
        Me.txtRecebiDe.Location = New System.Drawing.Point(147, 10)
        Me.txtRecebiDe.MaxLength = 100
        Me.txtRecebiDe.Name = "txtRecebiDe"
        Me.txtRecebiDe.Size = New System.Drawing.Size(301, 20)
        Me.txtRecebiDe.TabIndex = 4
        Me.txtRecebiDe.Text = "txtRecebiDe"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(78, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Recebi de:"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.rchRecibo)
        Me.Panel2.Controls.Add(Me.dGridRecibo)
        Me.Panel2.Location = New System.Drawing.Point(13, 132)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel2.Size = New System.Drawing.Size(609, 160)
        Me.Panel2.TabIndex = 1
        '
        'rchRecibo
        '
        Me.rchRecibo.Location = New System.Drawing.Point(303, 50)
        Me.rchRecibo.Name = "rchRecibo"
        Me.rchRecibo.Size = New System.Drawing.Size(134, 66)
        Me.rchRecibo.TabIndex = 33
        Me.rchRecibo.Text = ""
        '
        'dGridRecibo
        '
        Me.dGridRecibo.AllowUserToAddRows = False
        Me.dGridRecibo.AllowUserToResizeRows = False
        Me.dGridRecibo.BackgroundColor = System.Drawing.Color.White
        Me.dGridRecibo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dGridRecibo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dGridRecibo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.NullValue = " "
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dGridRecibo.DefaultCellStyle = DataGridViewCellStyle2
        Me.dGridRecibo.Location = New System.Drawing.Point(30, 17)
        Me.dGridRecibo.Name = "dGridRecibo"
        Me.dGridRecibo.ReadOnly = True
        Me.dGridRecibo.RowHeadersVisible = False
        Me.dGridRecibo.RowHeadersWidth = 21
        DataGridViewCellStyle3.NullValue = " "
        Me.dGridRecibo.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dGridRecibo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dGridRecibo.Size = New System.Drawing.Size(185, 99)
        Me.dGridRecibo.TabIndex = 32
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.lblSubTotal)
        Me.Panel3.Controls.Add(Me.txtSubTotal)
        Me.Panel3.Controls.Add(Me.txtDesconto)
        Me.Panel3.Controls.Add(Me.lblTotal)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Location = New System.Drawing.Point(435, 309)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(184, 112)
        Me.Panel3.TabIndex = 1
        '
        'lblSubTotal
        '
        Me.lblSubTotal.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblSubTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSubTotal.Location = New System.Drawing.Point(82, 8)
        Me.lblSubTotal.Name = "lblSubTotal"
        Me.lblSubTotal.Size = New System.Drawing.Size(90, 20)
        Me.lblSubTotal.TabIndex = 15
        Me.lblSubTotal.Text = "0,00"
        Me.lblSubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSubTotal
        '
        Me.txtSubTotal.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtSubTotal.Location = New System.Drawing.Point(81, 14)
        Me.txtSubTotal.MaxLength = 30
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.Size = New System.Drawing.Size(91, 20)
        Me.txtSubTotal.TabIndex = 14
        Me.txtSubTotal.Text = "0,00"
        Me.txtSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSubTotal.Visible = False
        Me.txtSubTotal.WordWrap = False
        '
        'txtDesconto
        '
        Me.txtDesconto.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtDesconto.Location = New System.Drawing.Point(81, 42)
        Me.txtDesconto.MaxLength = 30
        Me.txtDesconto.Name = "txtDesconto"
        Me.txtDesconto.Size = New System.Drawing.Size(91, 20)
        Me.txtDesconto.TabIndex = 13
        Me.txtDesconto.Text = "0,00"
        Me.txtDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDesconto.WordWrap = False
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(82, 74)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(90, 14)
        Me.lblTotal.TabIndex = 7
        Me.lblTotal.Text = "lblTotal"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(20, 74)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Total......:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Desconto..:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "SubTotal..:"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.txtCpfEmitente)
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Controls.Add(Me.txtObs)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.txtDia)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.txtNomeEmitente)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.txtLocal)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Location = New System.Drawing.Point(12, 301)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(374, 120)
        Me.Panel4.TabIndex = 1
        '
        'txtCpfEmitente
        '
        Me.txtCpfEmitente.Location = New System.Drawing.Point(114, 91)
        Me.txtCpfEmitente.MaxLength = 18
        Me.txtCpfEmitente.Name = "txtCpfEmitente"
        Me.txtCpfEmitente.Size = New System.Drawing.Size(109, 20)
        Me.txtCpfEmitente.TabIndex = 14
        Me.txtCpfEmitente.Text = "txtCpfEmitente"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(9, 94)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(103, 13)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "CPF/CNPJ Emitente"
        '
        'txtObs
        '
        Me.txtObs.Location = New System.Drawing.Point(67, 11)
        Me.txtObs.MaxLength = 50
        Me.txtObs.Name = "txtObs"
        Me.txtObs.Size = New System.Drawing.Size(293, 20)
        Me.txtObs.TabIndex = 12
        Me.txtObs.Text = "Obs:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Observ..:"
        '
        'txtDia
        '
        Me.txtDia.Location = New System.Drawing.Point(273, 92)
        Me.txtDia.MaxLength = 10
        Me.txtDia.Name = "txtDia"
        Me.txtDia.Size = New System.Drawing.Size(87, 20)
        Me.txtDia.TabIndex = 10
        Me.txtDia.Text = "txtDia"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(231, 95)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Data..:"
        '
        'txtNomeEmitente
        '
        Me.txtNomeEmitente.Location = New System.Drawing.Point(67, 64)
        Me.txtNomeEmitente.MaxLength = 50
        Me.txtNomeEmitente.Name = "txtNomeEmitente"
        Me.txtNomeEmitente.Size = New System.Drawing.Size(293, 20)
        Me.txtNomeEmitente.TabIndex = 8
        Me.txtNomeEmitente.Text = "txtNomeEmitente"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 67)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Emitente:"
        '
        'txtLocal
        '
        Me.txtLocal.Location = New System.Drawing.Point(67, 37)
        Me.txtLocal.MaxLength = 50
        Me.txtLocal.Name = "txtLocal"
        Me.txtLocal.Size = New System.Drawing.Size(293, 20)
        Me.txtLocal.TabIndex = 6
        Me.txtLocal.Text = "txtLocal"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Local..:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(40, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(336, 26)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Selecione os itens (pressione CTRL ou SHIFT para selecionar vários) " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ou, se preferir" &
    " entrar manualmente, marque a caixinha abaixo:"
        '
        'btnEmitirRecibo
        '
        Me.btnEmitirRecibo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmitirRecibo.Location = New System.Drawing.Point(527, 37)
        Me.btnEmitirRecibo.Name = "btnEmitirRecibo"
        Me.btnEmitirRecibo.Size = New System.Drawing.Size(95, 36)
        Me.btnEmitirRecibo.TabIndex = 5
        Me.btnEmitirRecibo.Text = "&Ver Recibo"
        Me.btnEmitirRecibo.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelar.Location = New System.Drawing.Point(576, 45)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(82, 28)
        Me.btnCancelar.TabIndex = 6
        Me.btnCancelar.Text = " &Fechar"
        Me.btnCancelar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'lblDiaTitulo
        '
        Me.lblDiaTitulo.AutoSize = True
        Me.lblDiaTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiaTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDiaTitulo.Location = New System.Drawing.Point(53, 65)
        Me.lblDiaTitulo.Name = "lblDiaTitulo"
        Me.lblDiaTitulo.Size = New System.Drawing.Size(150, 13)
        Me.lblDiaTitulo.TabIndex = 7
        Me.lblDiaTitulo.Text = "Entradas/Saídas do DIA "
        '
        'lblMesAno
        '
        Me.lblMesAno.AutoSize = True
        Me.lblMesAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMesAno.ForeColor = System.Drawing.Color.DarkRed
        Me.lblMesAno.Location = New System.Drawing.Point(254, 20)
        Me.lblMesAno.Name = "lblMesAno"
        Me.lblMesAno.Size = New System.Drawing.Size(82, 17)
        Me.lblMesAno.TabIndex = 9
        Me.lblMesAno.Text = "lblMesAno"
        Me.lblMesAno.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlSelPessoa
        '
        Me.pnlSelPessoa.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlSelPessoa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSelPessoa.Controls.Add(Me.GroupBox2)
        Me.pnlSelPessoa.Controls.Add(Me.lblMesAno)
        Me.pnlSelPessoa.Location = New System.Drawing.Point(48, 45)
        Me.pnlSelPessoa.Name = "pnlSelPessoa"
        Me.pnlSelPessoa.Size = New System.Drawing.Size(496, 57)
        Me.pnlSelPessoa.TabIndex = 10
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdSaida)
        Me.GroupBox2.Controls.Add(Me.rdEntrada)
        Me.GroupBox2.Location = New System.Drawing.Point(43, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(171, 38)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        '
        'rdSaida
        '
        Me.rdSaida.AutoSize = True
        Me.rdSaida.ForeColor = System.Drawing.Color.Maroon
        Me.rdSaida.Location = New System.Drawing.Point(88, 14)
        Me.rdSaida.Name = "rdSaida"
        Me.rdSaida.Size = New System.Drawing.Size(59, 17)
        Me.rdSaida.TabIndex = 1
        Me.rdSaida.Text = "Saídas"
        Me.rdSaida.UseVisualStyleBackColor = True
        '
        'rdEntrada
        '
        Me.rdEntrada.AutoSize = True
        Me.rdEntrada.Checked = True
        Me.rdEntrada.ForeColor = System.Drawing.Color.Maroon
        Me.rdEntrada.Location = New System.Drawing.Point(6, 14)
        Me.rdEntrada.Name = "rdEntrada"
        Me.rdEntrada.Size = New System.Drawing.Size(67, 17)
        Me.rdEntrada.TabIndex = 0
        Me.rdEntrada.TabStop = True
        Me.rdEntrada.Text = "Entradas"
        Me.rdEntrada.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(57, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(86, 24)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "RECIBO"
        '
        'pnlRecibo
        '
        Me.pnlRecibo.BackColor = System.Drawing.Color.Silver
        Me.pnlRecibo.Controls.Add(Me.chkManual)
        Me.pnlRecibo.Controls.Add(Me.Panel4)
        Me.pnlRecibo.Controls.Add(Me.Panel3)
        Me.pnlRecibo.Controls.Add(Me.Panel2)
        Me.pnlRecibo.Controls.Add(Me.Label4)
        Me.pnlRecibo.Controls.Add(Me.Panel1)
        Me.pnlRecibo.Controls.Add(Me.btnEmitirRecibo)
        Me.pnlRecibo.Location = New System.Drawing.Point(36, 110)
        Me.pnlRecibo.Name = "pnlRecibo"
        Me.pnlRecibo.Size = New System.Drawing.Size(634, 433)
        Me.pnlRecibo.TabIndex = 14
        '
        'chkManual
        '
        Me.chkManual.AutoSize = True
        Me.chkManual.ForeColor = System.Drawing.Color.Maroon
        Me.chkManual.Location = New System.Drawing.Point(43, 111)
        Me.chkManual.Name = "chkManual"
        Me.chkManual.Size = New System.Drawing.Size(138, 17)
        Me.chkManual.TabIndex = 6
        Me.chkManual.Text = "Digitar o texto do recibo"
        Me.chkManual.UseVisualStyleBackColor = True
        '
        'frmRecibo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.ClientSize = New System.Drawing.Size(709, 572)
        Me.Controls.Add(Me.pnlRecibo)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.pnlSelPessoa)
        Me.Controls.Add(Me.lblDiaTitulo)
        Me.Controls.Add(Me.btnCancelar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRecibo"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GarvaTix  -  geração do recibo"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dGridRecibo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pnlSelPessoa.ResumeLayout(False)
        Me.pnlSelPessoa.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnlRecibo.ResumeLayout(False)
        Me.pnlRecibo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtRecebiDe As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDesconto As System.Windows.Forms.TextBox
    Friend WithEvents txtDia As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtNomeEmitente As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtLocal As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnEmitirRecibo As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents dGridRecibo As System.Windows.Forms.DataGridView
    Friend WithEvents txtObs As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDiaTitulo As System.Windows.Forms.Label
    Friend WithEvents lblMesAno As System.Windows.Forms.Label
    Friend WithEvents pnlSelPessoa As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents pnlRecibo As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCpfRecebiDe As System.Windows.Forms.TextBox
    Friend WithEvents txtCpfEmitente As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdSaida As System.Windows.Forms.RadioButton
    Friend WithEvents rdEntrada As System.Windows.Forms.RadioButton
    Friend WithEvents rchRecibo As System.Windows.Forms.RichTextBox
    Friend WithEvents chkManual As System.Windows.Forms.CheckBox
    Friend WithEvents txtSubTotal As System.Windows.Forms.TextBox
    Friend WithEvents lblSubTotal As System.Windows.Forms.Label
End Class
