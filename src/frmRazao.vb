' A dialog that collects a date range and a history-code choice, runs one of eight Firebird
' queries over an entry/exit table joined to a balance table, and leaves the result in the shared
' dSetRelatorio for the caller. On load it sets the range to the whole year shown on frmMainFlow
' and fills cmbHistorico with entry histories. The entry and exit radio buttons refill the combo.
' btnOK validates the dates, picks the grouped or the detailed query set by the razaoDetalhes
' flag, and PrepararDsetRelatorio runs it through the shared myConexaoF and objAdaptadorF, opening
' and closing the connection around each fill. Option Compare Text makes the string comparisons
' here, including the Select Case on radio button names, case-insensitive.
Option Compare Text
Imports FirebirdSql.Data.FirebirdClient
Public Class frmRazao

    Private Sub frmRazao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' rdEntrada is checked before the fill so that the radio state matches the 'T' histories
        ' loaded into the combo.
        rdEntrada.Checked = True
        PreencherHistoricoE()

        'Selecionar o dia inicial e Final do mês e Ano vigente
        lblAno.Text = frmMainFlow.lblAno.Text
        ' The dates are built as day-first text and later read back with Convert.ToDateTime and
        ' Date.Parse under the current culture, so both steps assume a dd/MM/yyyy culture.
        txtDiaI.Text = "01/01/" & lblAno.Text
        Dim dF As Date
        Dim dataFinal As String

        dataFinal = "31/12/" & lblAno.Text
        dF = Convert.ToDateTime(dataFinal)

        ' For the current year the end date is capped at today, so the default range does not run
        ' into the future. For a past year it stays at 31/12.
        If dF > Now Then
            dataFinal = Format(Now, "dd/MM/yyyy")
        End If

        txtDiaF.Text = dataFinal
    End Sub

    ''' <summary>
    ''' Loads every Historico row whose ESHistorico is 'T', sorted case-insensitively by name, into
    ''' cmbHistorico. On a database error it shows the message and returns before the combo is
    ''' cleared, so the previous items stay. The Finally block still closes the connection.
    ''' </summary>
    Private Sub PreencherHistoricoE()
        Dim dSetModulosL As New DataSet
        Dim cmdMoludosL As FbCommand
        Dim strC As String
        Try
            myConexaoF.Open()
            strC = String.Empty
            strC = "SELECT * FROM Historico  WHERE ESHistorico=@ES ORDER BY UPPER(NomeHistorico)"
            cmdMoludosL = New FbCommand(strC, myConexaoF)
            cmdMoludosL.Parameters.Add("@ES", FbDbType.Char).Value = "T"
            objAdaptadorF.SelectCommand = cmdMoludosL
            ' The fill goes into a new local DataSet, so Tables(0) below is always this result.
            objAdaptadorF.Fill(dSetModulosL, "historicoE")
        Catch ex As Exception
            MsgBox("Erro no Banco de dados." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "ERRO...")
            Exit Sub
        Finally
            myConexaoF.Close()
        End Try

        cmbHistorico.Items.Clear()
        Dim i, contador As Integer
        Dim strItm As String

        'Loop para preencher o Combo com os dados de Descritivo do banco de Dados
        contador = dSetModulosL.Tables(0).Rows.Count
        While i < contador
            ' The column is read by position, so the text shown depends on the third column of
            ' SELECT * on Historico.
            strItm = Trim(Convert.ToString(dSetModulosL.Tables(0).Rows(i).Item(2)))
            cmbHistorico.Items.Add(strItm)
            i = i + 1
        End While
        If cmbHistorico.Items.Count > 0 Then
            ' Selecting the first item gives PrepararDsetRelatorio a value for @Historico. With an
            ' empty list SelectedItem stays Nothing, and Convert.ToString turns that into an empty
            ' string.
            cmbHistorico.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Same steps as PreencherHistoricoE, but it loads the histories whose ESHistorico is 'F'.
    ''' </summary>
    Private Sub PreencherHistoricoS()
        Dim dSetModulosL As New DataSet
        Dim cmdMoludosL As FbCommand
        Dim strC As String
        Try
            myConexaoF.Open()
            strC = String.Empty
            strC = "SELECT * FROM Historico  WHERE ESHistorico=@ES ORDER BY UPPER(NomeHistorico)"
            cmdMoludosL = New FbCommand(strC, myConexaoF)
            cmdMoludosL.Parameters.Add("@ES", FbDbType.Char).Value = "F"
            objAdaptadorF.SelectCommand = cmdMoludosL
            objAdaptadorF.Fill(dSetModulosL, "historico")
        Catch ex As Exception
            MsgBox("Erro no Banco de dados." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "ERRO...")
            Exit Sub
        Finally
            myConexaoF.Close()
        End Try

        cmbHistorico.Items.Clear()
        Dim i, contador As Integer
        Dim strItm As String

        'Loop para preencher o Combo com os dados de Descritivo do banco de Dados
        contador = dSetModulosL.Tables(0).Rows.Count
        While i < contador
            strItm = Trim(Convert.ToString(dSetModulosL.Tables(0).Rows(i).Item(2)))
            cmbHistorico.Items.Add(strItm)
            i = i + 1
        End While
        If cmbHistorico.Items.Count > 0 Then
            cmbHistorico.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Shared by rdEntrada and rdSaida. If the clicked button is not yet checked, it unchecks every
    ''' RadioButton in the same parent and then checks the clicked one. The combo is reloaded on
    ''' every click, even when the already selected button is clicked again.
    ''' </summary>
    Private Sub rdEntrada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSaida.Click, rdEntrada.Click
        Dim rdB As RadioButton
        rdB = sender

        If rdB.Checked = False Then
            'Desmarca os itens todos
            For Each ctle As Control In rdB.Parent.Controls
                If TypeOf ctle Is RadioButton Then
                    DirectCast(ctle, RadioButton).Checked = False
                End If
            Next
            rdB.Checked = True
        End If
        Select Case rdB.Name
            Case "rdEntrada"
                PreencherHistoricoE()
            Case "rdSaida"
                PreencherHistoricoS()
        End Select
    End Sub
    ''' <summary>
    ''' Chooses the report scope. pnlUm is disabled first and re-enabled only in the rdH case, so it
    ''' is enabled only while rdH is the choice.
    ''' </summary>
    Private Sub rdTodos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdTodos.Click, rdHE.Click, rdHS.Click, rdH.Click
        Dim rdB As RadioButton
        pnlUm.Enabled = False
        rdB = sender
        If rdB.Checked = False Then
            'Desmarca os itens todos
            For Each ctle As Control In rdB.Parent.Controls
                If TypeOf ctle Is RadioButton Then
                    DirectCast(ctle, RadioButton).Checked = False
                End If
            Next
            rdB.Checked = True
        End If
        Select Case rdB.Name
            Case "rdTodos"
                Exit Sub
            Case "rdHE"
                Exit Sub
            Case "rdHS"
                Exit Sub
            Case "rdH"
                'Quando marcar o item Justo por ES, se o radio buttom for o Justo
                'ativar o pnlUm, caso contrario desativa-lo
                pnlUm.Enabled = True
                Exit Sub

        End Select
    End Sub

    Private Sub rdAnual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Uses the same exclusive-check pattern as the other radio handlers. Every Select Case branch
    ''' just exits.
    ''' </summary>
    Private Sub rdAnual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Procedimento que manipula para apenas uma opcao para ser selecionada no seleciona Mensal, Anual e Periodo
        Dim rdB As RadioButton
        rdB = sender

        If rdB.Checked = False Then
            'Desmarca os itens todos
            For Each ctle As Control In rdB.Parent.Controls
                If TypeOf ctle Is RadioButton Then
                    DirectCast(ctle, RadioButton).Checked = False
                End If
            Next
            rdB.Checked = True
        End If
        Select Case rdB.Name
            Case "rdAnual"
                Exit Sub
            Case "rdMensal"
                Exit Sub
            Case "rdPeriodo"
                Exit Sub

        End Select
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Try
            ' If dSetRelatorio has no table, Tables(0) throws. The empty Catch swallows that so
            ' the form still closes.
            dSetRelatorio.Tables(0).Rows.Clear()
        Catch exc As Exception
        End Try
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'Chamar aqui a rotina de listar todas as informacoes cf as selecoes feitas
        Dim blnVerificaData As Boolean
        ' When the dates are invalid, a message has already been shown and the dialog stays open.
        blnVerificaData = VerificarDiaInicialFinal()
        If blnVerificaData = False Then
            Exit Sub
        End If
        ' razaoDetalhes selects one row per entry; otherwise the query returns totals grouped by
        ' history and entry/exit flag.
        If razaoDetalhes = True Then
            Call ListarRazaoDetalhes()
        Else
            ListarRazao()
        End If
        ' A failed query has shown its error and left no table; the dialog stays open.
        If dSetRelatorio.Tables.Count = 0 Then Exit Sub

        ' An empty result keeps the dialog open so the user can change the filters. Otherwise the
        ' form closes and the rows stay in dSetRelatorio.
        If dSetRelatorio.Tables(0).Rows.Count = 0 Then
            MsgBox("Sem Movimento para o Histórico.", MsgBoxStyle.Information, "Sem Movimento...")
        Else
            Me.Close()
        End If
    End Sub
    Private Function VerificarDiaInicialFinal() As Boolean
        'Se o dia inicial dd/mm/aaaa MM(01-12) for digitado fora de alcance 1-31
        'Se o dia inicial for maior que o dia Final como pode lancar um Relatorio atraves do MsgBox
        'Verificar se o usuario selecionou o ano correto para entrada de valores, cf. a opcao
        'Que foi selecionada no form anterior
        Dim dIni, dF As DateTime
        Try
            ' Text that the current culture cannot parse lands in the Catch, which returns False
            ' after the message.
            dIni = Convert.ToDateTime(Trim(txtDiaI.Text))
            dF = Convert.ToDateTime(Trim(txtDiaF.Text))
        Catch ex As Exception
            MsgBox("Dia Inicial ou Final inválido." & vbNewLine & "Use o formato dd/mm/aaaa.", MsgBoxStyle.Information, "Data incorreta...")
            Return False
        End Try
        'Verificar se o dia final e maior que o inicial
        If dF < dIni Then
            MsgBox("Data Final deve ser Maior ou Igual a Data Inicial.", MsgBoxStyle.Information, "Corrigir dia...")
            Return False
        End If
        'Verificar se o ano deste dia e o mesmo selecionado pelo usuario
        Dim anoUsar As Integer = Convert.ToInt32(strSaldoVersao.Substring(5, 4))
        ' Both dates must fall in that single year, so a range that crosses years is rejected even
        ' if it is in order.
        If dIni.Year = anoUsar And dF.Year = anoUsar Then
            Return True
        Else
            MsgBox("Corrigir ANO da data Inicial ou Final." & vbNewLine & "Usar ano: " & anoUsar, MsgBoxStyle.Information, "Corrigir ano...")
            Return False
        End If
    End Function
    ''' <summary>
    ''' Builds one grouped totals query, chosen by whichever of rdTodos, rdHE, rdHS or rdH is
    ''' checked, and hands it to PrepararDsetRelatorio.
    ''' </summary>
    Private Sub ListarRazao()
        'unica variavel de montagem da linha de comando
        Dim strCmd As String

        If rdTodos.Checked = True Then
            ' Each group has a single ES value, so only one of the two sums is filled. For
            ' example, a history with 'T' rows of 10 and 5 gives Entrada 15 and Saida NULL.
            strCmd = "SELECT Ent.HistoricoES, ent.ES, sum(CASE WHEN Ent.ES='T' THEN Ent.ValorES  END) AS Entrada, sum(CASE WHEN Ent.ES='F'then Ent.ValorES  END) AS Saida FROM "
            ' The table names are joined into the text itself. Only the dates and the history are
            ' bound as parameters.
            strCmd &= strEntradaSaidaVersao
            strCmd &= " AS Ent  LEFT JOIN  "
            strCmd &= strSaldoVersao
            strCmd &= " AS s  ON Ent.IdSaldo=s.IdSaldo "
            ' The date filter is on s.DiaSaldoAtual, so entry rows with no matching balance row
            ' fail it and drop out despite the LEFT JOIN.
            strCmd &= " WHERE s.DiaSaldoAtual >= @DiaI"
            strCmd &= " AND s.DiaSaldoAtual <= @DiaF"
            strCmd &= "  GROUP BY HISTORICOES, ES ORDER BY ES, UPPER(HISTORICOES)"

        ElseIf rdHE.Checked = True Then
            strCmd = "SELECT  Ent.HistoricoES, ent.ES, sum(CASE WHEN Ent.ES='T' THEN Ent.ValorES   END) AS Entrada, NULL AS Saida FROM   "
            strCmd &= strEntradaSaidaVersao
            strCmd &= " AS Ent  LEFT JOIN  "
            strCmd &= strSaldoVersao
            strCmd &= " AS s  ON Ent.IdSaldo=s.IdSaldo "
            strCmd &= " WHERE s.DiaSaldoAtual >= @DiaI"
            strCmd &= " AND s.DiaSaldoAtual <= @DiaF"
            strCmd &= " AND Ent.ES='T'"
            strCmd &= "  GROUP BY HISTORICOES, ES ORDER BY ES, UPPER(HISTORICOES)"

        ElseIf rdHS.Checked = True Then
            strCmd = "SELECT  Ent.HistoricoES, ent.ES, NULL AS Entrada, sum(CASE WHEN Ent.ES='F'then Ent.ValorES  END) AS Saida FROM   "
            strCmd &= strEntradaSaidaVersao
            strCmd &= " AS Ent  LEFT JOIN  "
            strCmd &= strSaldoVersao
            strCmd &= " AS s  ON Ent.IdSaldo=s.IdSaldo "
            strCmd &= " WHERE s.DiaSaldoAtual >= @DiaI"
            strCmd &= " AND s.DiaSaldoAtual <= @DiaF"

            strCmd &= " AND Ent.ES='F'"
            strCmd &= "  GROUP BY HISTORICOES, ES ORDER BY ES, UPPER(HISTORICOES)"

        ElseIf rdH.Checked = True Then
            'neste caso, esta sendo retornado erradamente dois valores de saida cf. total e o valor do
            'histórico selecionado. 
            strCmd = "SELECT Ent.HistoricoES, ent.ES, sum(CASE WHEN Ent.ES='T' THEN Ent.ValorES  END) AS Entrada, sum(CASE WHEN Ent.ES='F'then Ent.ValorES  END) AS Saida FROM "
            strCmd &= strEntradaSaidaVersao
            strCmd &= " AS Ent  LEFT JOIN  "
            strCmd &= strSaldoVersao
            strCmd &= " AS s  ON Ent.IdSaldo=s.IdSaldo "
            strCmd &= " WHERE s.DiaSaldoAtual >= @DiaI"
            strCmd &= " AND s.DiaSaldoAtual <= @DiaF"
            ' Only the rdH query refers to @Historico, although PrepararDsetRelatorio binds it for
            ' every query.
            strCmd &= " AND Ent.HistoricoES = @Historico"
            strCmd &= "  GROUP BY HISTORICOES, ES ORDER BY ES, UPPER(HISTORICOES)"
        End If

        Call PrepararDsetRelatorio(strCmd)

    End Sub
    ''' <summary>
    ''' Builds the detail query, with one row per entry carrying its complementary history and
    ''' balance date. Rows are sorted by history and then by date within each entry/exit flag.
    ''' </summary>
    Private Sub ListarRazaoDetalhes()
        'unica variavel de montagem da linha de comando
        Dim strCmd As String

        If rdTodos.Checked = True Then
            strCmd = "SELECT  Ent.HistoricoES, Ent.HistoricoComplementar, s.DiaSaldoAtual,   ent.ES, (CASE WHEN Ent.ES='T' THEN Ent.ValorES  END) AS Entrada, (CASE WHEN Ent.ES='F' THEN Ent.ValorES  END) AS Saida  FROM ( "
            strCmd &= strEntradaSaidaVersao
            strCmd &= " AS Ent  LEFT JOIN  "
            strCmd &= strSaldoVersao
            strCmd &= " AS s  ON Ent.IdSaldo=s.IdSaldo )"
            strCmd &= " WHERE s.DiaSaldoAtual >= @DiaI"
            strCmd &= " AND s.DiaSaldoAtual <= @DiaF"
            ' ES desc puts the 'T' entries ahead of the 'F' exits when both are listed.
            strCmd &= "   ORDER BY ES desc, UPPER(HISTORICOES), DiaSaldoAtual"

        ElseIf rdHE.Checked = True Then
            ' Here the unused amount column is an empty string rather than NULL, unlike in the
            ' grouped queries.
            strCmd = "SELECT  Ent.HistoricoES, Ent.HistoricoComplementar, s.DiaSaldoAtual,  ent.ES,  (CASE WHEN Ent.ES='T' THEN Ent.ValorES  END) AS Entrada, '' AS Saida FROM  ( "
            strCmd &= strEntradaSaidaVersao
            strCmd &= " AS Ent  LEFT JOIN  "
            strCmd &= strSaldoVersao
            strCmd &= " AS s  ON Ent.IdSaldo=s.IdSaldo) "
            strCmd &= " WHERE s.DiaSaldoAtual >= @DiaI"
            strCmd &= " AND s.DiaSaldoAtual <= @DiaF"
            strCmd &= " AND Ent.ES='T'"
            strCmd &= "   ORDER BY ES, UPPER(HISTORICOES), DiaSaldoAtual"

        ElseIf rdHS.Checked = True Then
            strCmd = "SELECT  Ent.HistoricoES, Ent.HistoricoComplementar, s.DiaSaldoAtual, ent.ES, '' AS Entrada,  (CASE WHEN Ent.ES='F' THEN Ent.ValorES  END) AS Saida   FROM  ( "
            strCmd &= strEntradaSaidaVersao
            strCmd &= " AS Ent  LEFT JOIN  "
            strCmd &= strSaldoVersao
            strCmd &= " AS s  ON Ent.IdSaldo=s.IdSaldo) "
            strCmd &= " WHERE s.DiaSaldoAtual >= @DiaI"
            strCmd &= " AND s.DiaSaldoAtual <= @DiaF"
            strCmd &= " AND Ent.ES='F'"
            strCmd &= "   ORDER BY ES, UPPER(HISTORICOES), DiaSaldoAtual"

        ElseIf rdH.Checked = True Then
            'neste caso, esta sendo retornado erradamente dois valores de saida cf. total e o valor do
            'histórico selecionado. 
            strCmd = "SELECT Ent.HistoricoES, Ent.HistoricoComplementar, s.DiaSaldoAtual, ent.ES,  (CASE WHEN Ent.ES='T' THEN Ent.ValorES  END) AS Entrada, (CASE WHEN Ent.ES='F' THEN Ent.ValorES  END) AS Saida FROM ( "
            strCmd &= strEntradaSaidaVersao
            strCmd &= "  AS Ent  LEFT JOIN  "
            strCmd &= strSaldoVersao
            strCmd &= " AS s  ON Ent.IdSaldo=s.IdSaldo) "
            strCmd &= " WHERE s.DiaSaldoAtual >= @DiaI"
            strCmd &= " AND s.DiaSaldoAtual <= @DiaF"
            strCmd &= " AND Ent.HistoricoES = @Historico"
            strCmd &= "   ORDER BY ES, UPPER(HISTORICOES), DiaSaldoAtual"
        End If

        Call PrepararDsetRelatorio(strCmd)

    End Sub
    ''' <summary>
    ''' Runs strSql with the form's dates and selected history and fills dSetRelatorio under the
    ''' table name razaoHistorico.
    ''' </summary>
    Private Sub PrepararDsetRelatorio(ByVal strSql As String)

        ' Clearing the tables first makes Tables(0) the new result. It also leaves no table when
        ' the fill fails, which is the case btnOK tests for with Tables.Count.
        If dSetRelatorio.Tables.Count > 0 Then
            dSetRelatorio.Tables.Clear()
        End If
        Dim cmdR As FbCommand
        Try
            myConexaoF.Open()
            Dim strC As String
            strC = String.Empty
            cmdR = New FbCommand(strSql, myConexaoF)
            ' The already validated text is parsed again and passed to the Date parameter as
            ' yyyy/MM/dd text.
            cmdR.Parameters.Add("@DiaI", FbDbType.Date).Value = Date.Parse(txtDiaI.Text).ToString("yyyy'/'MM'/'dd")
            cmdR.Parameters.Add("@DiaF", FbDbType.Date).Value = Date.Parse(txtDiaF.Text).ToString("yyyy'/'MM'/'dd")
            Dim str As String = Convert.ToString(cmbHistorico.SelectedItem)
            ' The history is bound as VarChar(25) whether or not the query uses it.
            cmdR.Parameters.Add("@Historico", FbDbType.VarChar, 25).Value = str
            objAdaptadorF.SelectCommand = cmdR
            objAdaptadorF.Fill(dSetRelatorio, "razaoHistorico")

        Catch ex As Exception
            MsgBox("Banco de dados com problemas. O sistema retornou: " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
            Exit Sub
        Finally
            myConexaoF.Close()
        End Try

        ' The period label in arrParametros(0) is set only after a successful fill, in the form
        ' "start a end" with the dates as typed.
        arrParametros(0) = txtDiaI.Text & " a " & txtDiaF.Text

    End Sub

End Class
