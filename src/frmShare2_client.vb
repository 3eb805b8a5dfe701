''' <summary>
''' Shows the version text from strVersao, closes when OK is clicked, and tries to open the download
''' page, showing the address and the system's error message if that fails.
''' </summary>
Public Class frmShare2_client

    Private Sub frmShare2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        lblVersao.Text = strVersao
        btnOK.Focus()
    End Sub

    Private Sub btnOK_Click_1(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub LinkLabelNova_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelNova.LinkClicked
        Try
            ' This passes a bare web address to the shell, so it depends on the system resolving
            ' it to a browser; any exception goes to the message below instead.
            System.Diagnostics.Process.Start("www.fornecedor.example/download.htm")
        Catch ex As Exception
            MsgBox("Acesse: www.fornecedor.example/download.htm" & vbNewLine & "O sistema retornou: " & ex.Message, MsgBoxStyle.Information, "Obter serial...")
        End Try
    End Sub
End Class
