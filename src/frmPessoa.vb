Option Compare Text
Imports FirebirdSql.Data.FirebirdClient
''' <summary>
''' Customer register form: the grid lists Pessoa rows, and a click loads one row into the fields.
''' Save then inserts or updates depending on intIdPessoa, and the list is reloaded after each save
''' or delete.
''' </summary>
Public Class frmPessoa
    ' IdPessoa do cliente em edição; 0 quando é um cliente novo.
    Private intIdPessoa As Integer
    ' CPF/CNPJ gravado do cliente em edição; só um número mudado é conferido em VerificarSeExisteCpf.
    Private strCpfGravado As String = ""

    ''' <summary>
    ''' Com apenasInsPessoa (picPessoaE/S) o cadastro só inclui: a lista e Excluir ficam desligados
    ''' e o formulário fecha com OK depois de gravar.
    ''' </summary>
    Private Sub frmPessoa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' NovoPessoa runs before the grid is bound, so the form always opens in new-customer state
        ' with intIdPessoa at 0.
        NovoPessoa()
        ListarPessoa()
        ' The caller must set apenasInsPessoa before the form loads, because it is read here and
        ' again in btnSalvar_Click.
        dGridPessoa.Enabled = Not apenasInsPessoa
        btnExcluir.Enabled = Not apenasInsPessoa
        btnNovo.Enabled = Not apenasInsPessoa
    End Sub

    Private Sub frmPessoa_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Resetting the flag on close means the next opening starts in full mode unless the caller
        ' sets the flag again.
        apenasInsPessoa = False
    End Sub

    Private Sub ListarPessoa()
        Preencher_dSetPessoa()
        ' When no table was filled there is nothing to bind, so the grid keeps its previous data
        ' source.
        If dSetPessoa.Tables.Count = 0 Then Exit Sub
        dGridPessoa.DataSource = dSetPessoa.Tables(0)
        ' The headers assume the column order id, name, address, CPF/CNPJ; with fewer than four
        ' columns the default headers stay and no index error occurs.
        If dGridPessoa.Columns.Count > 3 Then
            ' Column 0 is only hidden, not removed, because CellClick reads the id from it.
            dGridPessoa.Columns(0).Visible = False
            dGridPessoa.Columns(1).HeaderText = "Nome"
            dGridPessoa.Columns(2).HeaderText = "Endereço"
            dGridPessoa.Columns(3).HeaderText = "CPF/CNPJ"
        End If
    End Sub

    Private Sub NovoPessoa()
        intIdPessoa = 0
        strCpfGravado = ""
        txtNomePessoa.Text = ""
        txtEndPessoa.Text = ""
        ' Resetting to CPF also restores the 11-digit mask that an earlier CNPJ selection may have
        ' replaced.
        rdCPF.Checked = True
        txtCpfPessoa.Mask = "000,000,000-00"
        txtCpfPessoa.Text = ""
    End Sub

    Private Sub dGridPessoa_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridPessoa.CellClick
        ' A click on the header row gives RowIndex -1, which has no data.
        If e.RowIndex < 0 Then Exit Sub
        Dim dRow As DataGridViewRow = dGridPessoa.Rows(e.RowIndex)
        intIdPessoa = CInt(dRow.Cells(0).Value)
        txtNomePessoa.Text = Convert.ToString(dRow.Cells(1).Value)
        txtEndPessoa.Text = Convert.ToString(dRow.Cells(2).Value)
        ' The value is kept trimmed so btnSalvar_Click can compare it with the trimmed number
        ' being saved and skip the duplicate check when the number is unchanged.
        strCpfGravado = Trim(Convert.ToString(dRow.Cells(3).Value))
        ' Como em frmEmpresa: mais de 14 caracteres é um CNPJ.
        If strCpfGravado.Length > 14 Then
            ' With literals, a full CPF is 11 digits plus 3 separators (14 characters) and a CNPJ
            ' is 14 digits plus 4 separators (18 characters), so only a CNPJ passes this test.
            rdCnpj.Checked = True
            txtCpfPessoa.Mask = "00,000,000/0000-00"
        Else
            rdCPF.Checked = True
            txtCpfPessoa.Mask = "000,000,000-00"
        End If
        ' The mask is set before the text so the stored number is laid into the matching pattern.
        txtCpfPessoa.Text = strCpfGravado
    End Sub

    Private Sub btnNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNovo.Click
        NovoPessoa()
        txtNomePessoa.Focus()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click
        Dim strCpf As String

        If Trim(txtNomePessoa.Text) = "" Then
            MsgBox("Digite o nome do cliente.", MsgBoxStyle.Information, "Preencher...")
            txtNomePessoa.Focus()
            Exit Sub
        End If

        ' Como em frmEmpresa: o CPF/CNPJ vai completo ou vazio.
        txtCpfPessoa.TextMaskFormat = Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        ' With prompts and literals excluded, Text holds only the typed digits, so an empty box
        ' reads as "" and is saved as no number.
        Dim strDado As String = Trim(txtCpfPessoa.Text)
        ' The format is restored before MaskFull and the read below. The saved CPF/CNPJ therefore
        ' keeps its separators, which is the same form CellClick later compares against.
        txtCpfPessoa.TextMaskFormat = Windows.Forms.MaskFormat.IncludePromptAndLiterals
        If strDado.Length = 0 Then
            strCpf = ""
        ElseIf txtCpfPessoa.MaskFull Then
            strCpf = Trim(txtCpfPessoa.Text)
        Else
            ' A partly typed number is neither saved nor cleared; the save just stops.
            MsgBox("CPF/CNPJ incompleto." + vbCrLf + "Preencha todos os dígitos.", MsgBoxStyle.Information, "Preencher...")
            txtCpfPessoa.SelectionStart = txtCpfPessoa.SelectionLength
            txtCpfPessoa.Focus()
            Exit Sub
        End If

        ' VerificarSeExisteCpf já diz sob qual nome o número está cadastrado.
        If strCpf <> "" And strCpf <> strCpfGravado Then
            ' Any result other than -1 means the number is already on file, so the save stops and
            ' the typed data is kept.
            If VerificarSeExisteCpf(strCpf) <> -1 Then
                txtCpfPessoa.Focus()
                Exit Sub
            End If
        End If

        Dim sql As String
        ' intIdPessoa is 0 after NovoPessoa and nonzero after a grid click, and that value picks
        ' INSERT or UPDATE.
        If intIdPessoa = 0 Then
            sql = "INSERT INTO Pessoa (NomePessoa, EnderecoPessoa, CpfCnpj) VALUES (@NomePessoa, @EnderecoPessoa, @CpfCnpj)"
        Else
            sql = "UPDATE Pessoa SET NomePessoa=@NomePessoa, EnderecoPessoa=@EnderecoPessoa, CpfCnpj=@CpfCnpj WHERE IdPessoa=@IdPessoa"
        End If
        Dim cmd As New FbCommand(sql, myConexaoF)
        cmd.Parameters.Add("@NomePessoa", FbDbType.VarChar, 50).Value = Trim(txtNomePessoa.Text)
        cmd.Parameters.Add("@EnderecoPessoa", FbDbType.VarChar, 50).Value = Trim(txtEndPessoa.Text)
        cmd.Parameters.Add("@CpfCnpj", FbDbType.VarChar, 20).Value = strCpf
        If intIdPessoa <> 0 Then
            ' Only the UPDATE text names @IdPessoa, so the parameter is added only in that case.
            cmd.Parameters.Add("@IdPessoa", FbDbType.Integer).Value = intIdPessoa
        End If
        Try
            ' The shared connection is opened just for this command and closed in Finally, which
            ' also runs after the Exit Sub in Catch.
            myConexaoF.Open()
            Dim res As Integer = cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("ATENÇÃO: Operação NÃO realizada!!" + vbCrLf + "O sistema retornou: -SalvarPessoa- " + ex.Message, MsgBoxStyle.Critical, "ERRO...")
            ' The fields keep what was typed so the user can try again.
            Exit Sub
        Finally
            myConexaoF.Close()
        End Try

        ' The list is reloaded before the mode check, so the saved row is listed in both modes.
        ListarPessoa()
        If apenasInsPessoa = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            ' In full mode the fields are cleared, which also drops the edited row's id.
            NovoPessoa()
        End If
    End Sub

    Private Sub btnExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcluir.Click
        ' intIdPessoa is 0 until a row is clicked, and again after each save or delete.
        If intIdPessoa = 0 Then
            MsgBox("Selecione um cliente na lista.", MsgBoxStyle.Information, "Cliente...")
            Exit Sub
        End If
        Dim mRes As MsgBoxResult
        ' DefaultButton2 makes No the answer chosen by Enter.
        mRes = MsgBox("Excluir o cliente: " + Trim(txtNomePessoa.Text) + " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Excluir Cliente...")
        If mRes <> MsgBoxResult.Yes Then Exit Sub

        Dim cmd As New FbCommand("DELETE FROM Pessoa WHERE IdPessoa=@IdPessoa", myConexaoF)
        cmd.Parameters.Add("@IdPessoa", FbDbType.Integer).Value = intIdPessoa
        Try
            myConexaoF.Open()
            Dim res As Integer = cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("ATENÇÃO: Operação NÃO realizada!!" + vbCrLf + "O sistema retornou: -DeletePessoa- " + ex.Message, MsgBoxStyle.Critical, "ERRO...")
            Exit Sub
        Finally
            myConexaoF.Close()
        End Try
        ' Both are reset so that intIdPessoa no longer points at the deleted row.
        ListarPessoa()
        NovoPessoa()
    End Sub

    Private Sub rdCPF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdCPF.Click, rdCnpj.Click
        ' One handler serves both radio buttons; the sender's name picks the mask.
        Dim rb As RadioButton = DirectCast(sender, RadioButton)
        rb.Checked = True
        If rb.Name = "rdCPF" Then
            txtCpfPessoa.Mask = "000,000,000-00"
        ElseIf rb.Name = "rdCnpj" Then
            txtCpfPessoa.Mask = "00,000,000/0000-00"
        End If
    End Sub

End Class
