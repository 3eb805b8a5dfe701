' Saves the edited exit rows of dSetSaida to the cash-book table, clears the entry/exit inputs and
' summary tables, asks about unsaved edits before the month changes or the program closes, and
' reconnects to the database from the menu. Each Update function builds the update, insert and
' delete commands on a data adapter against the table named in strEntradaSaidaVersao. It then
' sends every pending change of dSetSaida.Tables(0) in one Update call. Form-level flags carry
' state between the handlers. Setting formLoading before changing cmbMes.SelectedIndex makes the
' resulting SelectedIndexChanged return at once. Option Compare Text makes string comparisons in
' this file case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports FirebirdSql.Data.FirebirdClient
Imports Microsoft.Reporting.WinForms
Imports RichPrinter

Partial Public Class frmMainFlow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds all three commands on each call, then lets the adapter choose one per row by
    ''' RowState: Added rows go to INSERT, Modified rows to UPDATE and Deleted rows to DELETE. Any
    ''' exception is shown to the user and turned into False, so callers only learn success or
    ''' failure.
    ''' </summary>
    Public Function UpdateEntradaSaida_com_dSetSaida() As Boolean

        Dim SQL_UpDateES As String = ""
        SQL_UpDateES += "UPDATE " & strEntradaSaidaVersao
        SQL_UpDateES += " SET IdSaldo=@IdSaldo, HistoricoES=@HistoricoES, HistoricoComplementar=@HistoricoComplementar, ValorES=@ValorES, ES=@ES, IdPessoa=@IdPessoa, IdHistorico=@IdHistorico WHERE IdES=@IdES"

        objAdaptadorF.UpdateCommand = New FbCommand(SQL_UpDateES, myConexaoF)

        ' IdSaldo has a fixed Value instead of a SourceColumn, so every inserted or updated row is
        ' tied to the intIdLivro value read when the command is built, whatever the row itself
        ' holds.
        objAdaptadorF.UpdateCommand.Parameters.Add("@IdSaldo", FbDbType.Numeric).Value = intIdLivro
        ' Parameters with a SourceColumn take each row's value during Update. The size of 50
        ' bounds the text sent for HistoricoES.
        objAdaptadorF.UpdateCommand.Parameters.Add("@HistoricoES", FbDbType.VarChar, 50, "HistoricoES")
        ' DataTable column lookup falls back to a case-insensitive match when only one column
        ' fits, so this casing of the column name still resolves.
        objAdaptadorF.UpdateCommand.Parameters.Add("@HistoricoComplementar", FbDbType.VarChar, 255, "historicoComplementar")
        Dim pUpdateVE As FbParameter = objAdaptadorF.UpdateCommand.Parameters.Add("@ValorES", FbDbType.Double)
        pUpdateVE.SourceColumn = "ValorES"
        ' ES gets the constant "F" for every row the UPDATE touches, not a value taken from the
        ' row.
        objAdaptadorF.UpdateCommand.Parameters.Add("@ES", FbDbType.Char).Value = "F"  ' Este dado não é atualizado
        Dim pUpdateIdPessoa As FbParameter = objAdaptadorF.UpdateCommand.Parameters.Add("@IdPessoa", FbDbType.Integer)
        pUpdateIdPessoa.SourceColumn = "IdPessoa"
        Dim pUpdateIdHistorico As FbParameter = objAdaptadorF.UpdateCommand.Parameters.Add("@IdHistorico", FbDbType.Integer)
        pUpdateIdHistorico.SourceColumn = "IdHistorico"

        ' IdES only feeds the WHERE clause and identifies the single record each modified row
        ' rewrites.
        Dim pUpdateIdES As FbParameter = objAdaptadorF.UpdateCommand.Parameters.Add("@IdES", FbDbType.Numeric)
        pUpdateIdES.SourceColumn = "IdES"

        Dim SQL_InsertES As String = ""
        SQL_InsertES += "INSERT INTO " & strEntradaSaidaVersao
        ' IdES is left out of the column list, so its value for new rows comes from the database
        ' side, not from the DataTable.
        SQL_InsertES += " ( IdSaldo, HistoricoES, HistoricoComplementar, ValorES, ES, IdPessoa, IdHistorico) VALUES (@IdSaldo, @HistoricoES, @HistoricoComplementar, @ValorES, @ES, @IdPessoa, @IdHistorico)"

        objAdaptadorF.InsertCommand = New FbCommand(SQL_InsertES, myConexaoF)

        ' The insert repeats the update's bindings: fixed IdSaldo and ES, with every other value
        ' coming from the row.
        objAdaptadorF.InsertCommand.Parameters.Add("@IdSaldo", FbDbType.Numeric).Value = intIdLivro
        objAdaptadorF.InsertCommand.Parameters.Add("@HistoricoES", FbDbType.VarChar, 50, "HistoricoES")
        objAdaptadorF.InsertCommand.Parameters.Add("@HistoricoComplementar", FbDbType.VarChar, 255, "historicocomplementar")
        Dim pVE As FbParameter = objAdaptadorF.InsertCommand.Parameters.Add("@ValorES", FbDbType.Double)
        pVE.SourceColumn = "ValorES"
        objAdaptadorF.InsertCommand.Parameters.Add("@ES", FbDbType.Char).Value = "F"
        Dim pIdPessoa As FbParameter = objAdaptadorF.InsertCommand.Parameters.Add("@IdPessoa", FbDbType.Integer)
        pIdPessoa.SourceColumn = "IdPessoa"
        Dim pIdHistorico As FbParameter = objAdaptadorF.InsertCommand.Parameters.Add("@IdHistorico", FbDbType.Integer)
        pIdHistorico.SourceColumn = "IdHistorico"

        Dim SQL_DeleteES As String = ""
        SQL_DeleteES += "DELETE   FROM " & strEntradaSaidaVersao & " WHERE IdES=@IdES"

        objAdaptadorF.DeleteCommand = New FbCommand(SQL_DeleteES, myConexaoF)

        ' Deleted rows are matched on IdES alone, with no check of the other columns.
        Dim pD As FbParameter = objAdaptadorF.DeleteCommand.Parameters.Add("@IdES", FbDbType.Numeric)
        pD.SourceColumn = "IdES"

        Try
            ' Only rows whose RowState is not Unchanged are sent. Rows that succeed are accepted,
            ' so a repeated call sends nothing new. With no table in dSetSaida, Tables(0) throws
            ' and the Catch reports it.
            objAdaptadorF.Update(dSetSaida.Tables(0))

        Catch ex As Exception
            MsgBox("Operação abortada." & "O sistema retornou: UpdateEntradaSaida_com_dSetSaida -" & vbCrLf & ex.Message, MsgBoxStyle.Information, "ERRO...")
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Follows the same flow as UpdateEntradaSaida_com_dSetSaida, but the commands write only
    ''' IdSaldo, the two history texts, ValorES and ES. IdPessoa and IdHistorico are left untouched,
    ''' and HistoricoES is bounded to 25 characters.
    ''' </summary>
    Public Function UpdateEntradaSaida_com_dSetSaida_OLD2() As Boolean

        Dim SQL_UpDateES As String = ""
        SQL_UpDateES += "UPDATE " & strEntradaSaidaVersao
        SQL_UpDateES += " SET IdSaldo=@IdSaldo, HistoricoES=@HistoricoES, HistoricoComplementar=@HistoricoComplementar, ValorES=@ValorES, ES=@ES WHERE IdES=@IdES"

        objAdaptadorF.UpdateCommand = New FbCommand(SQL_UpDateES, myConexaoF)

        objAdaptadorF.UpdateCommand.Parameters.Add("@IdSaldo", FbDbType.Numeric).Value = intIdLivro
        objAdaptadorF.UpdateCommand.Parameters.Add("@HistoricoES", FbDbType.VarChar, 25, "HistoricoES")
        objAdaptadorF.UpdateCommand.Parameters.Add("@HistoricoComplementar", FbDbType.VarChar, 255, "historicoComplementar")
        Dim pUpdateVE As FbParameter = objAdaptadorF.UpdateCommand.Parameters.Add("@ValorES", FbDbType.Double)
        pUpdateVE.SourceColumn = "ValorES"
        objAdaptadorF.UpdateCommand.Parameters.Add("@ES", FbDbType.Char).Value = "F"  ' Este dado não é atualizado

        Dim pUpdateIdES As FbParameter = objAdaptadorF.UpdateCommand.Parameters.Add("@IdES", FbDbType.Numeric)
        pUpdateIdES.SourceColumn = "IdES"

        Dim SQL_InsertES As String = ""
        SQL_InsertES += "INSERT INTO " & strEntradaSaidaVersao
        SQL_InsertES += " ( IdSaldo, HistoricoES, HistoricoComplementar, ValorES, ES) VALUES (@IdSaldo, @HistoricoES, @HistoricoComplementar, @ValorES, @ES)"

        objAdaptadorF.InsertCommand = New FbCommand(SQL_InsertES, myConexaoF)

        objAdaptadorF.InsertCommand.Parameters.Add("@IdSaldo", FbDbType.Numeric).Value = intIdLivro
        objAdaptadorF.InsertCommand.Parameters.Add("@HistoricoES", FbDbType.VarChar, 25, "HistoricoES")
        objAdaptadorF.InsertCommand.Parameters.Add("@HistoricoComplementar", FbDbType.VarChar, 255, "historicocomplementar")
        Dim pVE As FbParameter = objAdaptadorF.InsertCommand.Parameters.Add("@ValorES", FbDbType.Double)
        pVE.SourceColumn = "ValorES"
        objAdaptadorF.InsertCommand.Parameters.Add("@ES", FbDbType.Char).Value = "F"

        Dim SQL_DeleteES As String = ""
        SQL_DeleteES += "DELETE   FROM " & strEntradaSaidaVersao & " WHERE IdES=@IdES"

        objAdaptadorF.DeleteCommand = New FbCommand(SQL_DeleteES, myConexaoF)

        Dim pD As FbParameter = objAdaptadorF.DeleteCommand.Parameters.Add("@IdES", FbDbType.Numeric)
        pD.SourceColumn = "IdES"

        Try
            objAdaptadorF.Update(dSetSaida.Tables(0))

        Catch ex As Exception
            MsgBox("Operação abortada." & "O sistema retornou: UpdateEntradaSaida_com_dSetSaida -" & vbCrLf & ex.Message, MsgBoxStyle.Information, "ERRO...")
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Applies the same three-command pattern through the OleDb adapter objAdaptador on myConexao,
    ''' writing the IdLivro and historico columns instead of IdSaldo and HistoricoES.
    ''' </summary>
    Public Function UpdateEntradaSaida_com_dSetSaidaOLD() As Boolean

        Dim SQL_UpDateES As String = ""
        SQL_UpDateES += "UPDATE " & strEntradaSaidaVersao
        SQL_UpDateES += " SET IdLivro=parIdLivro, historico=parHistorico, historicoComplementar=parHistoricoComplementar, ValorES=parValorES, ES=parES WHERE IdES = parIdES"

        objAdaptador.UpdateCommand = New OleDbCommand(SQL_UpDateES, myConexao)

        ' OleDb binds parameters by position, not by name, so the Add order must follow the order
        ' the par names appear in the SQL. That is why parIdES is added last, matching the WHERE
        ' clause.
        objAdaptador.UpdateCommand.Parameters.Add("parIdLivro", OleDbType.Numeric).Value = intIdLivro
        objAdaptador.UpdateCommand.Parameters.Add("parHistorico", OleDbType.Char, 25, "historico")
        objAdaptador.UpdateCommand.Parameters.Add("parHistoricoComplementar", OleDbType.Char, 25, "historicoComplementar")
        Dim pUpdateVE As OleDbParameter = objAdaptador.UpdateCommand.Parameters.Add("parValorES", OleDbType.Double)
        pUpdateVE.SourceColumn = "ValorES"
        ' ES receives the fixed value "False" for every row, in the same way the Firebird commands
        ' send "F".
        objAdaptador.UpdateCommand.Parameters.Add("parES", OleDbType.Boolean).Value = "False"

        Dim pU As OleDbParameter = objAdaptador.UpdateCommand.Parameters.Add("parIdES", OleDbType.Numeric)
        pU.SourceColumn = "IdES"

        Dim SQL_InsertES As String = ""
        SQL_InsertES += "INSERT INTO " & strEntradaSaidaVersao
        SQL_InsertES += " ( IdLivro, Historico, HistoricoComplementar, ValorES, ES) VALUES (parIdLivro, parHistorico, parHistoricoComplementar, parValorES, parES)"

        objAdaptador.InsertCommand = New OleDbCommand(SQL_InsertES, myConexao)

        objAdaptador.InsertCommand.Parameters.Add("parIdLivro", OleDbType.Numeric).Value = intIdLivro
        objAdaptador.InsertCommand.Parameters.Add("parHistorico", OleDbType.Char, 25, "historico")
        objAdaptador.InsertCommand.Parameters.Add("parHistoricoComplementar", OleDbType.Char, 25, "historicocomplementar")
        Dim pVE As OleDbParameter = objAdaptador.InsertCommand.Parameters.Add("parValorES", OleDbType.Double)
        pVE.SourceColumn = "ValorES"
        objAdaptador.InsertCommand.Parameters.Add("parES", OleDbType.Boolean).Value = "False"

        Dim SQL_DeleteES As String = ""
        SQL_DeleteES += "Delete    FROM " & strEntradaSaidaVersao
        SQL_DeleteES += " WHERE IdES=parIdES"

        objAdaptador.DeleteCommand = New OleDbCommand(SQL_DeleteES, myConexao)
        Dim pD As OleDbParameter = objAdaptador.DeleteCommand.Parameters.Add("parIdES", OleDbType.Numeric)
        pD.SourceColumn = "IdES"

        Try
            objAdaptador.Update(dSetSaida.Tables(0))

        Catch ex As Exception
            MsgBox("Operação abortada." & "O sistema retornou: UpdateEntradaSaida_com_dSetSaida -" & vbCrLf & ex.Message, MsgBoxStyle.Information, "ERRO...")
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Empties and removes the entry and exit tables, then resets totals, inputs, date labels and
    ''' person selections. Afterwards both DataSets hold no tables, which MovimentoAlterado treats
    ''' as nothing to save.
    ''' </summary>
    Private Sub LimparInterfaceEntradaSaida()

        '--------- ENTRADAS -------------
        If dSetEntrada.Tables.Count > 0 Then
            If dSetEntrada.Tables(0).Rows.Count > 0 Then
                ' Rows.Clear removes rows outright rather than marking them Deleted, so no change
                ' is left pending for an adapter Update.
                dSetEntrada.Tables(0).Rows.Clear()
            End If
            dSetEntrada.Tables.Clear()
        End If

        lblTotalEntrada.Text = "0,00"
        txtHistoricoEC.Text = ""
        txtValorE.Text = "0,00"

        '--------- SAIDAS --------------
        If dSetSaida.Tables.Count > 0 Then
            If dSetSaida.Tables(0).Rows.Count > 0 Then
                dSetSaida.Tables(0).Rows.Clear()
            End If
            dSetSaida.Tables.Clear()
        End If

        lblTotalSaida.Text = "0,00"
        txtHistoricoSC.Text = ""
        txtValorS.Text = "0,00"
        lblDiaS.Text = "  /  /    "
        lblDiaE.Text = "  /  /    "

        ' SelectedIndex -1 clears the combo selection. intIdPessoa is set to -1 to match a state
        ' where no person is chosen.
        cmbPessoaS.SelectedIndex = -1
        txtCpfCnpjS.Text = ""
        cmbPessoaE.SelectedIndex = -1
        txtCpfCnpjE.Text = ""

        intIdPessoa = -1

    End Sub
    ''' <summary>
    ''' Performs the same resets as LimparInterfaceEntradaSaida, but leaves the person combos, the
    ''' CpfCnpj boxes and intIdPessoa as they were.
    ''' </summary>
    Private Sub LimparInterfaceEntradaSaidaOLD()

        '--------- ENTRADAS -------------
        If dSetEntrada.Tables.Count > 0 Then
            If dSetEntrada.Tables(0).Rows.Count > 0 Then
                dSetEntrada.Tables(0).Rows.Clear()
            End If
            dSetEntrada.Tables.Clear()
        End If

        lblTotalEntrada.Text = "0,00"
        txtHistoricoEC.Text = ""
        txtValorE.Text = "0,00"

        '--------- SAIDAS --------------
        If dSetSaida.Tables.Count > 0 Then
            If dSetSaida.Tables(0).Rows.Count > 0 Then
                dSetSaida.Tables(0).Rows.Clear()
            End If
            dSetSaida.Tables.Clear()
        End If

        lblTotalSaida.Text = "0,00"
        txtHistoricoSC.Text = ""
        txtValorS.Text = "0,00"
        lblDiaS.Text = "  /  /    "
        lblDiaE.Text = "  /  /    "

    End Sub
    ''' <summary>
    ''' Rebuilds dSetResumoE as one empty table with a String Historico column and a Double Valor
    ''' column, so the entry summary always starts from zero rows.
    ''' </summary>
    Private Sub LimparResumoEntrada()
        ' The old table is dropped first so that Tables(0) below refers to the new table.
        If dSetResumoE.Tables.Count > 0 Then
            dSetResumoE.Tables.Clear()
        End If

        Dim colHist As DataColumn
        Dim colVal As DataColumn
        Dim DtTblResumoE As New DataTable

        dSetResumoE.Tables.Add(DtTblResumoE)

        colHist = New DataColumn()
        colHist.ColumnName = "Historico"
        dSetResumoE.Tables(0).Columns.Add("Historico", System.Type.GetType("System.String"))

        colVal = New DataColumn()
        colVal.ColumnName = "Valor"
        dSetResumoE.Tables(0).Columns.Add("Valor", System.Type.GetType("System.Double"))

    End Sub
    ''' <summary>
    ''' Does the same rebuild as LimparResumoEntrada, for the exit summary in dSetResumoS.
    ''' </summary>
    Private Sub LimparResumoSaida()
        If dSetResumoS.Tables.Count > 0 Then
            dSetResumoS.Tables.Clear()
        End If

        Dim colHist As DataColumn
        Dim colVal As DataColumn
        Dim DtTblResumoS As New DataTable

        dSetResumoS.Tables.Add(DtTblResumoS)

        colHist = New DataColumn()
        colHist.ColumnName = "Historico"
        dSetResumoS.Tables(0).Columns.Add("Historico", System.Type.GetType("System.String"))

        colVal = New DataColumn()
        colVal.ColumnName = "Valor"
        dSetResumoS.Tables(0).Columns.Add("Valor", System.Type.GetType("System.Double"))

    End Sub
    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns True only when there is something to save and the user answers Yes. Something to
    ''' save means ESexcluida is set, or a row in the first table of either DataSet is not
    ''' Unchanged. ESexcluida is reset after either answer, so a deletion triggers the prompt only
    ''' once.
    ''' </summary>
    Private Function MovimentoAlterado() As Boolean
        Dim alterado As Boolean = False
        If ESexcluida Then
            alterado = True
        Else
            ' With no tables on either side and no deletion flag, the function returns False
            ' without asking. If only one side has a table, the other side's check is skipped by
            ' its Count guard.
            If dSetEntrada.Tables.Count <= 0 AndAlso dSetSaida.Tables.Count <= 0 Then  'Nenhum registro foi inserido no form para ser gravado no LIVRO
                Return False
            End If
            If dSetEntrada.Tables.Count > 0 Then

                If dSetEntrada.Tables(0).Rows.Count > 0 Then

                    Dim ultEntrada As Integer = dSetEntrada.Tables(0).Rows.Count
                    Dim i As Integer
                    Dim j As Integer = ultEntrada - 1
                    For i = 0 To j
                        ' Added, Modified and Deleted rows all count, and Deleted rows are still
                        ' reachable by index. Example: with 3 rows where the second is Modified,
                        ' the loop stops at i = 1.
                        If dSetEntrada.Tables(0).Rows(i).RowState <> DataRowState.Unchanged Then
                            alterado = True
                            Exit For
                        End If
                    Next
                End If
            End If

            ' The exit table is scanned only when no entry change has been found, since one change
            ' is enough.
            If Not alterado Then
                If dSetSaida.Tables.Count > 0 Then

                    If dSetSaida.Tables(0).Rows.Count > 0 Then

                        Dim UltReg As Integer = dSetSaida.Tables(0).Rows.Count
                        Dim i As Integer
                        Dim j As Integer = UltReg - 1
                        For i = 0 To j
                            If dSetSaida.Tables(0).Rows(i).RowState <> DataRowState.Unchanged Then
                                alterado = True
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        End If

        If alterado Then
            Dim resp As MsgBoxResult = MsgBox("Entradas e/ou Saídas editadas NÃO SALVAS NO LIVRO serão perdidas." & vbCrLf & "Salvar agora??", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Salvar alterações de Entrada/Saída no Livro...")
            If resp = MsgBoxResult.Yes Then
                ESexcluida = False
                Return True
            Else
                ESexcluida = False
                Return False
            End If
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Handles a month change: first it decides whether to stay put because edits are pending, then
    ''' it loads the chosen month. Index 0 only empties dSetLivroMes and leaves mesSelecionado as it
    ''' was. Higher indexes become mesSelecionado and load that month for anoSelecionado.
    ''' </summary>
    Private Sub cmbMes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMes.SelectedIndexChanged

        cliqueGridLivro = False
        picMesAnterior.Enabled = True
        picMesSeguinte.Enabled = True

        ' Setting SelectedIndex in code raises this event again. The flag absorbs that one call
        ' and is cleared, so the next user change is processed.
        If formLoading Then
            formLoading = False

            Exit Sub
        End If

        salvarES = SalvarESeditada()
        If salvarES Then
            cliqueGridLivro = False
            btnAtualizarLC.Enabled = True
            formLoading = True
            ' Example: with mesSelecionado 3, the user picks 5 and SalvarESeditada returns True.
            ' The handler sets formLoading and SelectedIndex 3, the re-raised event exits early,
            ' and the month stays 3 with the save button enabled.
            cmbMes.SelectedIndex = mesSelecionado
            Exit Sub
        End If

        lblSaldoMensalAnterior.Text = "0,00"

        Dim i As Integer = cmbMes.SelectedIndex
        ' A negative index means the combo has no selection, so there is nothing to load.
        If i < 0 Then
            Exit Sub
        End If

        If i = 0 Then
            If dSetLivroMes.Tables.Count > 0 Then
                If dSetLivroMes.Tables(0).Rows.Count > 0 Then
                    dSetLivroMes.Tables(0).Rows.Clear()
                End If
            End If

            Exit Sub
        End If

        mesSelecionado = i

        MostrarMesGridLivro(mesSelecionado, anoSelecionado)

    End Sub
    ''' <summary>
    ''' Runs the same flow as the handler above, but checks for edits with VerificarESeditada on
    ''' both DataSets, only once a month has been chosen. The answer is read from saveMsg after
    ''' frmMsgSaveLivro closes.
    ''' </summary>
    Private Sub cmbMes_SelectedIndexChangedOLD(ByVal sender As System.Object, ByVal e As System.EventArgs)

        cliqueGridLivro = False
        picMesAnterior.Enabled = True
        picMesSeguinte.Enabled = True

        If formLoading Then
            formLoading = False

            Exit Sub
        End If

        If mesSelecionado >= 0 Then
            Dim ESalterado As Boolean = VerificarESeditada(dSetEntrada)
            If Not ESalterado Then
                ESalterado = VerificarESeditada(dSetSaida)
            End If
            If ESalterado Then
                frmMsgSaveLivro.ShowDialog()
                If saveMsg Then
                    cliqueGridLivro = False
                    btnAtualizarLC.Enabled = True
                    formLoading = True
                    cmbMes.SelectedIndex = mesSelecionado
                    Exit Sub
                End If
            End If
        End If

        lblSaldoMensalAnterior.Text = "0,00"

        Dim i As Integer = cmbMes.SelectedIndex
        If i < 0 Then
            Exit Sub
        End If

        If i = 0 Then
            If dSetLivroMes.Tables.Count > 0 Then
                If dSetLivroMes.Tables(0).Rows.Count > 0 Then
                    dSetLivroMes.Tables(0).Rows.Clear()
                End If
            End If

            Exit Sub
        End If

        mesSelecionado = i

        MostrarMesGridLivro(mesSelecionado, anoSelecionado)

    End Sub
    ''' <summary>
    ''' This variant never clears formLoading, so while the flag is True every change returns at
    ''' once, and the month arrows are left as they were.
    ''' </summary>
    Private Sub cmbMes_SelectedIndexChangedOD(ByVal sender As System.Object, ByVal e As System.EventArgs)

        cliqueGridLivro = False

        If formLoading Then

            Exit Sub
        End If

        lblSaldoMensalAnterior.Text = "0,00"

        Dim i As Integer = cmbMes.SelectedIndex
        If i < 0 Then
            Exit Sub
        End If

        If i = 0 Then
            If dSetLivroMes.Tables.Count > 0 Then
                If dSetLivroMes.Tables(0).Rows.Count > 0 Then
                    dSetLivroMes.Tables(0).Rows.Clear()
                End If
            End If

            Exit Sub
        End If

        mesSelecionado = i

        MostrarMesGridLivro(mesSelecionado, anoSelecionado)

    End Sub
    ''' <summary>
    ''' Enter moves the caret from the history combo into the complementary text with its contents
    ''' selected, so typing replaces the old text.
    ''' </summary>
    Private Sub cmbHistoricoE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbHistoricoE.KeyDown

        If e.KeyCode = Keys.Enter Then

            txtHistoricoEC.Focus()
            txtHistoricoEC.SelectAll()
            txtHistoricoEC.SelectionStart = 0

        End If

    End Sub
    Private Sub txtHistoricoEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHistoricoEC.Click

    End Sub
    ''' <summary>
    ''' Enter continues the keyboard order history, then complement, then value on the entry side.
    ''' </summary>
    Private Sub txtHistoricoEC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHistoricoEC.KeyDown

        If e.KeyCode = Keys.Enter Then

            txtValorE.Focus()

        End If

    End Sub
    ''' <summary>
    ''' Provides the same Enter navigation as the entry side, for the exit fields.
    ''' </summary>
    Private Sub cmbHistoricoS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbHistoricoS.KeyDown

        If e.KeyCode = Keys.Enter Then

            txtHistoricoSC.Focus()
            txtHistoricoSC.SelectAll()
            txtHistoricoSC.SelectionStart = 0

        End If

    End Sub
    Private Sub txtHistoricoSC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHistoricoSC.Click

    End Sub
    Private Sub txtHistoricoSC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHistoricoSC.KeyDown

        If e.KeyCode = Keys.Enter Then

            txtValorS.Focus()

        End If

    End Sub
    Private Sub mnuSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSair.Click
        ' The menu item delegates to the toolbar button, so both follow one exit path.
        tstSair.PerformClick()
    End Sub
    ''' <summary>
    ''' Closing is cancelled when edits exist and the save dialog leaves saveMsg True, with the save
    ''' button enabled. Otherwise cliqueSair is set before frmRelatorio is disposed and the
    ''' application exits.
    ''' </summary>
    Private Sub tstSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstSair.Click

        Dim ESalterado As Boolean = VerificarESeditada(dSetEntrada)
        If Not ESalterado Then
            ESalterado = VerificarESeditada(dSetSaida)
        End If
        If ESalterado Then
            frmMsgSaveLivro.ShowDialog()
            If saveMsg Then
                btnAtualizarLC.Enabled = True
                Exit Sub
            End If
        End If

        cliqueSair = True
        frmRelatorio.Dispose()
        Application.Exit()
    End Sub

    Private Sub mnuRede_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRede.Click
        ' versaoClient decides whether the client or the full network dialog opens. mnuEndServer
        ' always opens the client dialog.
        If versaoClient Then
            frmRede_client.ShowDialog()
        Else
            frmRede.ShowDialog()
        End If
    End Sub

    Private Sub mnuEndServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEndServer.Click
        frmRede_client.ShowDialog()
    End Sub

    ''' <summary>
    ''' Connects to the server again and, when it answers, opens the books as frmM_Load does after
    ''' its connection.
    ''' </summary>
    Private Sub mnuConectar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConectar.Click
        ' The wait cursor covers only the connection attempt and is restored before the result is
        ' checked, so the failure path does not leave it showing.
        Me.Cursor = Cursors.WaitCursor
        Dim conectou As Boolean = Conectar_ao_Servidor_BancoDeDados()
        Me.Cursor = Cursors.Default
        If Not conectou Then Exit Sub

        ' formLoading stays True while the books and grid are reloaded. It is cleared both on the
        ' no-book path and at the end.
        formLoading = True
        arrLivroVersao = GetTablesLivro()
        If arrLivroVersao.Count <= 0 Then
            MsgBox(" Não foi localizado nenhum LivroCaixa válido. " & ControlChars.NewLine & _
                    "Use o menu Cópia de Segurança/Restaurar Banco de Dados para recuperar sua base de dados." & _
                    ControlChars.NewLine & "Ou reinstale o programa.", MsgBoxStyle.Critical, "Livro Caixa ausente...")
            formLoading = False
            Exit Sub
        End If
        UpdateMultiLivro()
        ' Opening another book is offered only when more than one book table was found.
        mnuAbrirLivro.Enabled = arrLivroVersao.Count > 1
        mnuLimparLivro.Enabled = True

        ' The year comes from the four characters starting at index 5 of strSaldoVersao. For
        ' example, if those characters are "2019", nAno is 2019. Convert.ToInt32 throws when they
        ' are not digits.
        Dim nAno As Integer = Convert.ToInt32(strSaldoVersao.Substring(5, 4))
        Dim dDay As Date = GetDiaLastDay(nAno, GetLivroYYYYMaisRecenteComSaldo())
        anoSelecionado = nAno
        ' When GetDiaLastDay returns this fixed date, month 1 is shown. Otherwise the month of the
        ' returned day is used; for example, a day in August gives mesSelecionado 8.
        If dDay.Date = #3/20/2000# Then
            mesSelecionado = 1
        Else
            mesSelecionado = dDay.Month
        End If

        ' People and company data are loaded before the chosen month is shown in the grid.
        Preencher_dSetPessoa()
        PreencherEmpresa()
        MostrarMesGridLivro(mesSelecionado, anoSelecionado)
        formLoading = False
    End Sub
End Class
