Option Compare Text
Public Class frmTermo

    ''' <summary>
    ''' The callers load the file and set ReadOnly before ShowDialog: only the editable terms
    ''' (abertura and encerramento) get Salvar.
    ''' </summary>
    Private Sub frmTermo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnSalvar.Visible = Not rchTermo.ReadOnly
        btnSalvar.Enabled = Not rchTermo.ReadOnly
    End Sub

    ''' <summary>
    ''' Writes the text back to the file the Tag names, beside the executable.
    ''' </summary>
    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click
        Dim strArquivo As String
        Select Case CStr(Me.Tag)
            Case "frmTermoA"
                strArquivo = "abertura.rtf"
            Case "frmTermoE"
                strArquivo = "encerramento.rtf"
            Case Else
                Exit Sub
        End Select
        Try
            rchTermo.SaveFile(Application.StartupPath & "/" & strArquivo, RichTextBoxStreamType.RichText)
            MsgBox("Termo gravado com sucesso!", MsgBoxStyle.Information, "Salvar...")
        Catch ex As Exception
            MsgBox("ATENÇÃO: Operação NÃO realizada!!" + vbCrLf + "O sistema retornou: -SalvarTermo- " + ex.Message, MsgBoxStyle.Critical, "ERRO...")
        End Try
    End Sub

    Private Sub btnFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub

End Class
