' Edits the single owner company record. Load fills the boxes from the shared strEmpresa values
' and picks the CPF or CNPJ mask. Saving copies the boxes back into those values, then runs
' DeleteOwner and InsertOwner. Those two share the open connection myConexaoF and the transaction
' in transOwner, so the delete and the insert commit together.
Option Compare Text
Imports FirebirdSql.Data.FirebirdClient
Public Class frmEmpresa
    ''' <summary>
    ''' Begun by DeleteOwner and committed by InsertOwner, so it is only valid between those two
    ''' calls within one save.
    ''' </summary>
    Private transOwner As FbTransaction
    Private Sub frmEmpresa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtNomeEmpresa.Text = strNomeEmpresa
        txtEndEmpresa.Text = strEndEmpresa
        txtTelEmpresa.Text = strTelEmpresa
        txtCidadeEmpresa.Text = strCidadeEmpresa
        ' A full CPF with mask literals is 14 characters and a full CNPJ is 18, the size of the
        ' @CnpjOwner parameter. Anything longer than 14 is shown as a CNPJ, and an empty value
        ' falls to CPF.
        If strCnpjEmpresa.Length > 14 Then
            rdCnpj.Checked = True
            txtCnpjEmpresa.Mask = "00,000,000/0000-00"
            txtCnpjEmpresa.Text = strCnpjEmpresa
        Else
            rdCPF.Checked = True
            txtCnpjEmpresa.Mask = "000,000,000-00"
            txtCnpjEmpresa.Text = strCnpjEmpresa
        End If
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click
        If txtCnpjEmpresa.MaskFull Then
            'Permite que continue a gravar
        Else
            ' With prompts and literals excluded only typed digits remain, e.g. "123" for a partly
            ' filled CPF. The format is restored afterwards so the saved Text keeps its literals.
            txtCnpjEmpresa.TextMaskFormat = Windows.Forms.MaskFormat.ExcludePromptAndLiterals
            Dim strDado As String = Trim(txtCnpjEmpresa.Text)
            txtCnpjEmpresa.TextMaskFormat = Windows.Forms.MaskFormat.IncludePromptAndLiterals

            ' Nothing converts to 0 for an Integer, so this passes only when no digit was typed.
            ' An empty CPF/CNPJ may be saved, a partial one may not.
            If strDado.Length = Nothing Then
                'Continue para gravar
            Else
                MsgBox("CPF/CNPJ incompleto." + vbCrLf + "Preencha todos os dígitos.", MsgBoxStyle.Information, "Preencher...")
                txtCnpjEmpresa.SelectionStart = txtCnpjEmpresa.SelectionLength
                txtCnpjEmpresa.Focus()
                Exit Sub
            End If
        End If
        ' These shared values are assigned before any database work, so they hold the form's text
        ' even if the delete or insert then fails.
        strEndEmpresa = Trim(txtEndEmpresa.Text)
        strTelEmpresa = Trim(txtTelEmpresa.Text)
        strCnpjEmpresa = Trim(txtCnpjEmpresa.Text)
        strCidadeEmpresa = Trim(txtCidadeEmpresa.Text)

        ' The insert needs the connection and transaction that DeleteOwner left open, so it runs
        ' only after a successful delete.
        Dim DeletarPassou As Boolean = DeleteOwner()
        If DeletarPassou = False Then
            Exit Sub
        Else
            InsertOwner()
        End If
    End Sub
    Private Sub InsertOwner()
        Try
            Dim sql As String = "INSERT INTO Owner (NomeOwner, EnderecoOwner, TelefoneOwner, CnpjOwner, CidadeOwner) VALUES (@NomeOwner, @EnderecoOwner, @TelefoneOwner, @CnpjOwner, @CidadeOwner)"
            Dim cmd As New FbCommand(sql, myConexaoF, transOwner)
            cmd.Parameters.Add("@NomeOwner", FbDbType.VarChar, 40).Value = strNomeEmpresa
            cmd.Parameters.Add("@EnderecoOwner", FbDbType.VarChar, 40).Value = strEndEmpresa
            cmd.Parameters.Add("@TelefoneOwner", FbDbType.VarChar, 40).Value = strTelEmpresa
            cmd.Parameters.Add("@CnpjOwner", FbDbType.VarChar, 18).Value = strCnpjEmpresa
            cmd.Parameters.Add("@CidadeOwner", FbDbType.VarChar, 40).Value = strCidadeEmpresa
            Dim res2 As Integer = cmd.ExecuteNonQuery()
            ' Both statements ran in transOwner, so this commit also makes the earlier delete
            ' permanent.
            transOwner.Commit()
        Catch ex As Exception
            ' Closing the connection below rolls back the delete, so the old owner record stays.
            MsgBox("ATENÇÃO: Operação NÃO realizada!!" + vbCrLf + "O sistema retornou: -InsertOwner- " + ex.Message, MsgBoxStyle.Critical, "ERRO...")
            Exit Sub
        Finally
            myConexaoF.Close()
        End Try
        Call Preencher_dSetOwner()
        MsgBox("Empresa cadastrada com sucesso!", MsgBoxStyle.Information, "Cadastro...")
    End Sub
    Private Function DeleteOwner() As Boolean
        ' Every row with a positive id is removed, keeping the table to the one owner record
        ' inserted next. The delete is left uncommitted, with the connection open, for InsertOwner
        ' to commit together with the insert.
        Dim strSQL = "DELETE  FROM Owner Where IdOwner>0"
        Dim cmd As New FbCommand(strSQL, myConexaoF)
        Try
            myConexaoF.Open()
            transOwner = myConexaoF.BeginTransaction()
            cmd.Transaction = transOwner
            Dim res As Integer = cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Não foi possível atualizar a empresa." + vbCrLf + "O sistema retornou: -DeleteOwner- " + ex.Message, MsgBoxStyle.Critical, "ERRO...")
            ' InsertOwner is not called after a False return, so the connection is closed here
            ' instead.
            myConexaoF.Close()
            Return False
        End Try
        Return True
    End Function
    Private Sub rdCPF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdCPF.Click, rdCnpj.Click
        Dim rb As RadioButton = DirectCast(sender, RadioButton)
        ' Clears every radio button under the same parent before checking the clicked one, keeping
        ' the pair exclusive.
        If Not rb.Checked Then
            For Each c As Control In rb.Parent.Controls
                If TypeOf (c) Is RadioButton Then
                    DirectCast(c, RadioButton).Checked = False
                End If
            Next c
            rb.Checked = True
        End If
        ' Option Compare Text makes this match the control named rdCPF too.
        If rb.Name = "rdCpf" Then
            txtCnpjEmpresa.Mask = "000,000,000-00"
        ElseIf rb.Name = "rdCnpj" Then
            txtCnpjEmpresa.Mask = "00,000,000/0000-00"
        End If

    End Sub
    Private Sub txtCnpjEmpresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCnpjEmpresa.Click
        txtCnpjEmpresa.TextMaskFormat = Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        ' Empty Text here means no digit was typed, so the caret goes to the first position rather
        ' than where the click landed.
        If txtCnpjEmpresa.Text = "" Then
            txtCnpjEmpresa.SelectionStart = 0
        End If
        txtCnpjEmpresa.TextMaskFormat = Windows.Forms.MaskFormat.IncludePromptAndLiterals
    End Sub

End Class
