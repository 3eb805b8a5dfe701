Public Class frmRefazerSaldos

    ''' <summary>
    ''' OK aceita o dia e o saldo anterior digitados: ficam em dteDiaAnterior e decSaldoAnterior,
    ''' que UpdateOrCreateSaldoAnterior grava, e refazerSaldos passa a True.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim dteDia As Date
        Dim strValor As String

        ' The mask's "/" is the culture's date separator, as in the format below.
        txtDia.TextMaskFormat = MaskFormat.IncludePromptAndLiterals
        If Not Date.TryParseExact(txtDia.Text, "dd/MM/yyyy", Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, dteDia) Then
            MsgBox("Data inválida." + vbCrLf + "Digite o dia do saldo anterior (dd/mm/aaaa).", MsgBoxStyle.Information, "Refazer Saldos...")
            txtDia.Focus()
            Exit Sub
        End If

        strValor = Trim(txtSaldoAnterior.Text)
        If strValor = "" Then strValor = "0,00"
        If Not IsNumeric(strValor) Then
            MsgBox("Valor inválido." + vbCrLf + "Digite o valor do saldo anterior.", MsgBoxStyle.Information, "Refazer Saldos...")
            txtSaldoAnterior.Focus()
            Exit Sub
        End If

        dteDiaAnterior = dteDia
        decSaldoAnterior = CDec(strValor)
        refazerSaldos = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        refazerSaldos = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' O valor é digitado como em txtValorE: cada dígito entra pela direita, em centavos.
    ''' Um saldo negativo vindo do livro guarda o sinal.
    ''' </summary>
    Private Sub txtSaldoAnterior_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSaldoAnterior.KeyPress
        Dim strDigitos As String
        Dim numberLong As Long

        Select Case e.KeyChar
            Case "0"c To "9"c
                strDigitos = InsereDigito(e.KeyChar, Trim(txtSaldoAnterior.Text))
            Case Chr(8)
                strDigitos = RetiraFormatacao(Trim(txtSaldoAnterior.Text))
                If strDigitos.Length > 0 Then strDigitos = strDigitos.Remove(strDigitos.Length - 1, 1)
            Case Else
                e.Handled = True
                Exit Sub
        End Select

        e.Handled = True
        If strDigitos = "" Then strDigitos = "0"
        If Not Long.TryParse(strDigitos, numberLong) Then Exit Sub
        txtSaldoAnterior.Text = IIf(txtSaldoAnterior.Text.StartsWith("-"), "-", "").ToString + Format(numberLong / 100, "###,###,##0.00")
        txtSaldoAnterior.SelectionStart = txtSaldoAnterior.Text.Length
    End Sub

End Class
