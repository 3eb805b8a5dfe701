<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRede_client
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRede_client))
        Me.btnAjuda = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.tabRequisitos = New System.Windows.Forms.TabPage
        Me.pnlDown = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtEndServer = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.pnlUp = New System.Windows.Forms.Panel
        Me.txtHelp = New System.Windows.Forms.TextBox
        Me.btnSair = New System.Windows.Forms.Button
        Me.btnSalvarEndServer = New System.Windows.Forms.Button
        Me.tabMain.SuspendLayout()
        Me.tabRequisitos.SuspendLayout()
        Me.pnlDown.SuspendLayout()
        Me.pnlUp.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAjuda
        '
        Me.btnAjuda.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAjuda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAjuda.Image = CType(resources.GetObject("btnAjuda.Image"), System.Drawing.Image)
        Me.btnAjuda.Location = New System.Drawing.Point(476, 18)
        Me.btnAjuda.Name = "btnAjuda"
        Me.btnAjuda.Size = New System.Drawing.Size(95, 28)
        Me.btnAjuda.TabIndex = 121
        Me.btnAjuda.Text = "&Ajuda"
        Me.btnAjuda.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAjuda.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(36, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(200, 13)
        Me.Label3.TabIndex = 120
        Me.Label3.Text = "Configurando os Clientes da Rede"
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabRequisitos)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(5, 5)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(723, 335)
        Me.tabMain.TabIndex = 2
        '
        'tabRequisitos
        '
        Me.tabRequisitos.BackColor = System.Drawing.Color.DimGray
        Me.tabRequisitos.Controls.Add(Me.pnlDown)
        Me.tabRequisitos.Controls.Add(Me.pnlUp)
        Me.tabRequisitos.Location = New System.Drawing.Point(4, 22)
        Me.tabRequisitos.Name = "tabRequisitos"
        Me.tabRequisitos.Padding = New System.Windows.Forms.Padding(10)
        Me.tabRequisitos.Size = New System.Drawing.Size(715, 309)
        Me.tabRequisitos.TabIndex = 0
        Me.tabRequisitos.Text = "      Configurando os Clientes"
        '
        'pnlDown
        '
        Me.pnlDown.BackColor = System.Drawing.Color.Silver
        Me.pnlDown.Controls.Add(Me.Label2)
        Me.pnlDown.Controls.Add(Me.txtEndServer)
        Me.pnlDown.Controls.Add(Me.Label10)
        Me.pnlDown.Controls.Add(Me.btnSalvarEndServer)
        Me.pnlDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDown.Location = New System.Drawing.Point(10, 72)
        Me.pnlDown.Name = "pnlDown"
        Me.pnlDown.Size = New System.Drawing.Size(695, 227)
        Me.pnlDown.TabIndex = 20
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(273, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(182, 13)
        Me.Label2.TabIndex = 119
        Me.Label2.Text = "AGconfig.txt guarda o ServerAddress"
        Me.Label2.Visible = False
        '
        'txtEndServer
        '
        Me.txtEndServer.BackColor = System.Drawing.Color.Ivory
        Me.txtEndServer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEndServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEndServer.Location = New System.Drawing.Point(9, 122)
        Me.txtEndServer.Name = "txtEndServer"
        Me.txtEndServer.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEndServer.Size = New System.Drawing.Size(675, 23)
        Me.txtEndServer.TabIndex = 116
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(9, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New System.Windows.Forms.Padding(5)
        Me.Label10.Size = New System.Drawing.Size(675, 82)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = resources.GetString("Label10.Text")
        '
        'pnlUp
        '
        Me.pnlUp.BackColor = System.Drawing.Color.Silver
        Me.pnlUp.Controls.Add(Me.txtHelp)
        Me.pnlUp.Controls.Add(Me.btnAjuda)
        Me.pnlUp.Controls.Add(Me.Label3)
        Me.pnlUp.Controls.Add(Me.btnSair)
        Me.pnlUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUp.Location = New System.Drawing.Point(10, 10)
        Me.pnlUp.Name = "pnlUp"
        Me.pnlUp.Size = New System.Drawing.Size(695, 62)
        Me.pnlUp.TabIndex = 19
        '
        'txtHelp
        '
        Me.txtHelp.Location = New System.Drawing.Point(243, 11)
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.Size = New System.Drawing.Size(53, 20)
        Me.txtHelp.TabIndex = 122
        Me.txtHelp.Text = "txtHelp"
        Me.txtHelp.Visible = False
        '
        'btnSair
        '
        Me.btnSair.BackColor = System.Drawing.Color.Transparent
        Me.btnSair.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSair.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSair.Image = CType(resources.GetObject("btnSair.Image"), System.Drawing.Image)
        Me.btnSair.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSair.Location = New System.Drawing.Point(589, 18)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(95, 28)
        Me.btnSair.TabIndex = 38
        Me.btnSair.Text = "  &Sair"
        Me.btnSair.UseVisualStyleBackColor = False
        '
        'btnSalvarEndServer
        '
        Me.btnSalvarEndServer.BackColor = System.Drawing.Color.Transparent
        Me.btnSalvarEndServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvarEndServer.Location = New System.Drawing.Point(537, 170)
        Me.btnSalvarEndServer.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSalvarEndServer.Name = "btnSalvarEndServer"
        Me.btnSalvarEndServer.Size = New System.Drawing.Size(95, 28)
        Me.btnSalvarEndServer.TabIndex = 118
        Me.btnSalvarEndServer.Text = "&Salvar"
        Me.btnSalvarEndServer.UseVisualStyleBackColor = False
        '
        'frmRede_client
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(733, 345)
        Me.Controls.Add(Me.tabMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRede_client"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Text = "GarvaTix - MÓDULO CLIENTE"
        Me.tabMain.ResumeLayout(False)
        Me.tabRequisitos.ResumeLayout(False)
        Me.pnlDown.ResumeLayout(False)
        Me.pnlDown.PerformLayout()
        Me.pnlUp.ResumeLayout(False)
        Me.pnlUp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAjuda As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabRequisitos As System.Windows.Forms.TabPage
    Friend WithEvents pnlDown As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtEndServer As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pnlUp As System.Windows.Forms.Panel
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents btnSair As System.Windows.Forms.Button
    Friend WithEvents btnSalvarEndServer As System.Windows.Forms.Button
End Class
