''' <summary>
''' Form that closes on OK, shows strVersao when loaded, and opens a download page from its link
''' label.
''' </summary>
Public Class frmShare2

    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_Click(sender As System.Object, e As System.EventArgs) Handles LinkLabel1.Click
        Try
            System.Diagnostics.Process.Start("www.fornecedor.example/download.htm")
        Catch ex As Exception
            ' Runs when Process.Start throws, such as when no program opens the address, so the
            ' user still gets the address to enter by hand.
            MsgBox("Acesse: www.fornecedor.example/download.htm" & vbNewLine & "O sistema retornou: " & ex.Message, MsgBoxStyle.Information, "Obter serial...")
        End Try
    End Sub

    Private Sub frmShare2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Overrides the designer text, so the version shown always comes from strVersao.
        lblVersao.Text = strVersao
    End Sub
End Class
