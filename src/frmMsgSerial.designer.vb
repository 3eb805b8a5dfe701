<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMsgSerial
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMsgSerial))
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.pnlMsg = New System.Windows.Forms.Panel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.chkMostrarMsg = New System.Windows.Forms.CheckBox()
        Me.pnlMsg.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.White
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(16, 17)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(318, 102)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Text = resources.GetString("TextBox2.Text")
        '
        'pnlMsg
        '
        Me.pnlMsg.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMsg.Controls.Add(Me.TextBox2)
        Me.pnlMsg.Controls.Add(Me.btnOk)
        Me.pnlMsg.Controls.Add(Me.chkMostrarMsg)
        Me.pnlMsg.ForeColor = System.Drawing.Color.Black
        Me.pnlMsg.Location = New System.Drawing.Point(23, 21)
        Me.pnlMsg.Name = "pnlMsg"
        Me.pnlMsg.Size = New System.Drawing.Size(353, 175)
        Me.pnlMsg.TabIndex = 3
        '
        'btnOk
        '
        Me.btnOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.Location = New System.Drawing.Point(253, 133)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(79, 23)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'chkMostrarMsg
        '
        Me.chkMostrarMsg.AutoSize = True
        Me.chkMostrarMsg.Location = New System.Drawing.Point(21, 126)
        Me.chkMostrarMsg.Name = "chkMostrarMsg"
        Me.chkMostrarMsg.Size = New System.Drawing.Size(187, 17)
        Me.chkMostrarMsg.TabIndex = 0
        Me.chkMostrarMsg.Text = "Não mostrar mais esta mensagem."
        Me.chkMostrarMsg.UseVisualStyleBackColor = True
        '
        'frmMsgSerial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(404, 219)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlMsg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMsgSerial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Serial inválido ou com erro..."
        Me.pnlMsg.ResumeLayout(False)
        Me.pnlMsg.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents pnlMsg As System.Windows.Forms.Panel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents chkMostrarMsg As System.Windows.Forms.CheckBox
End Class
