Option Compare Text
Imports FirebirdSql.Data.FirebirdClient
Imports Microsoft.Reporting.WinForms
''' <summary>
''' Report viewer form: each toolbar button binds its own tables and parameters to a local .rdlc
''' report through MostrarRelatorio. strRelatorio remembers which report is shown, so that a month
''' change rebuilds only the book.
''' </summary>
Public Class frmRelatorio
    ' Report on screen; only "Livro" is reloaded when cmbMes changes.
    Private strRelatorio As String = String.Empty

    Public Sub New()
        InitializeComponent()
        ' Callers set cmbMes.SelectedIndex before Load runs, so the months are filled here.
        cmbMes.Items.AddRange(arrNomeMes)
    End Sub

    Private Sub frmRelatorio_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clearing the name means later cmbMes changes do not rerun the book query until a book is
        ' shown again.
        strRelatorio = String.Empty
        LimparRelatorio()
    End Sub

    Private Sub cmbMes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMes.SelectedIndexChanged
        ' Me.Visible is false while a caller sets the month before Load, so no query runs then.
        If Me.Visible And strRelatorio = "Livro" Then
            tstLivro.PerformClick()
        End If
    End Sub

    Private Sub LimparRelatorio()
        ' Reset drops the loaded definition so a new ReportPath takes effect, and clearing
        ' DataSources keeps one report's sources from staying bound to the next.
        ReportViewer1.Reset()
        ReportViewer1.LocalReport.DataSources.Clear()
    End Sub

    Private Sub MostrarRelatorio(ByVal nome As String, ByVal fontes() As ReportDataSource, ByVal parametros() As ReportParameter)
        strRelatorio = nome
        LimparRelatorio()
        ' For example, nome "Livro" loads Livro.rdlc under rptPath, so each name must match a file
        ' there.
        ReportViewer1.LocalReport.ReportPath = rptPath & "/" & nome & ".rdlc"
        ' The sources are added before SetParameters, and each source name must match a dataset
        ' name in the .rdlc.
        For Each fonte As ReportDataSource In fontes
            ReportViewer1.LocalReport.DataSources.Add(fonte)
        Next
        ' Errors from parameters or rendering become a message instead of propagating.
        ' strRelatorio is already set at that point, so a month change still retries the book.
        Try
            ReportViewer1.LocalReport.SetParameters(parametros)
            ReportViewer1.RefreshReport()
        Catch ex As Exception
            MsgBox("Relatório " & nome & " não pôde ser exibido." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "ERRO no relatório...")
        End Try
    End Sub

    Private Sub tstLivro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstLivro.Click
        ' The viewer is cleared first, so an unselected month or a failed query leaves it empty
        ' rather than showing an older report.
        LimparRelatorio()
        If cmbMes.SelectedIndex < 0 Then Exit Sub
        ' SelectedIndex is zero-based: index 2 gives month 3 for the query and arrNomeMes(2) for
        ' the title.
        Dim mes As Integer = cmbMes.SelectedIndex + 1
        Dim saldoAnterior As Decimal

        If dSetRelatorio2.Tables.Count > 0 Then
            ' Clearing the tables lets Fill create a fresh "Livro" table instead of adding rows to
            ' an earlier month's table.
            dSetRelatorio2.Tables.Clear()
        End If
        Try
            myConexaoF.Open()
            Dim sqlstringF As String
            Dim comandSQLF As FbCommand
            ' Same query as MostrarMesGridLivro: one row per day of the month.
            sqlstringF = "SELECT IdSaldo, DiaSaldoAtual, Historico, " &
                            "sum(colEntrada) AS Entrada, " &
                            "sum(colSaida) AS Saida, SaldoAtual " &
                        "FROM " &
                            "(SELECT S.IdSaldo, S.DiaSaldoAtual, S.Historico," &
                            " SUM(CASE WHEN (Ent.ES='T') Then Ent.ValorES ELSE null END) AS colEntrada," &
                            " SUM(CASE WHEN Ent.ES='F' THEN Ent.ValorES ELSE null END) AS colSaida, " &
                            "S.SaldoAtual FROM "
            ' Table names cannot be parameters, so the names held in strSaldoVersao and
            ' strEntradaSaidaVersao are joined into the text.
            sqlstringF = sqlstringF & strSaldoVersao
            sqlstringF = sqlstringF & " AS S LEFT JOIN "
            sqlstringF = sqlstringF & strEntradaSaidaVersao
            ' The inner query groups each day by its distinct entry and exit amounts, and the
            ' outer query adds those groups. For example, two entries of 10 and one exit of 5 give
            ' inner rows 20/null and null/5, then Entrada 20 and Saida 5. A day with no movement
            ' keeps one row from the LEFT JOIN, with both sums null.
            sqlstringF = sqlstringF & " AS Ent" &
                            " ON S.IdSaldo=Ent.IdSaldo" &
                            " WHERE Extract(year from S.DiaSaldoAtual)=@Ano" &
                            " And Extract (Month From S.DiaSaldoAtual)=@Mes" &
                            " GROUP BY S.IdSaldo, S.DiaSaldoAtual, S.Historico, S.SaldoAtual," &
                            " CASE WHEN (Ent.ES='T') Then Ent.ValorES END," &
                            " CASE WHEN Ent.ES='F' THEN Ent.ValorES END" &
                            " ORDER BY S.DiaSaldoAtual) " &
                            " AS TodasES " &
                        " GROUP BY IdSaldo, DiaSaldoAtual, Historico, SaldoAtual"
            comandSQLF = New FbCommand(sqlstringF, myConexaoF)
            comandSQLF.Parameters.Add("@Ano", FbDbType.Integer).Value = anoSelecionado
            comandSQLF.Parameters.Add("@Mes", FbDbType.Integer).Value = mes
            objAdaptadorF.SelectCommand = comandSQLF
            ' The table is filled under the name "Livro", the same name the report data source
            ' uses below.
            objAdaptadorF.Fill(dSetRelatorio2, "Livro")

            ' Balance before the month: the last day with a balance, or the book's opening balance.
            sqlstringF = "SELECT COALESCE((SELECT FIRST 1 SaldoAtual FROM " & strSaldoVersao &
                         " WHERE DiaSaldoAtual < @Dia AND SaldoAtual IS NOT NULL ORDER BY DiaSaldoAtual DESC)," &
                         " (SELECT FIRST 1 SaldoAnterior FROM " & strSaldoAnteriorVersao & "), 0) FROM RDB$DATABASE"
            ' COALESCE takes the last non-null SaldoAtual before the first day of the month, else
            ' the first SaldoAnterior row, else 0. RDB$DATABASE has one row, so ExecuteScalar
            ' returns one value.
            comandSQLF = New FbCommand(sqlstringF, myConexaoF)
            ' With mes 3, @Dia is the first of March in anoSelecionado, so only earlier days
            ' count.
            comandSQLF.Parameters.Add("@Dia", FbDbType.Date).Value = New Date(anoSelecionado, mes, 1)
            saldoAnterior = Convert.ToDecimal(comandSQLF.ExecuteScalar())
        Catch ex As Exception
            MsgBox("Banco de dados com problemas." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
            ' Finally still closes the connection, and the viewer stays cleared.
            Exit Sub
        Finally
            myConexaoF.Close()
        End Try

        ' The opening balance is passed as text with group separators and two decimals; for
        ' example, 1234.5 becomes 1,234.50 under an en-US culture.
        MostrarRelatorio("Livro",
            New ReportDataSource() {New ReportDataSource("Livro", dSetRelatorio2.Tables("Livro"))},
            New ReportParameter() {New ReportParameter("Empresa", strNomeEmpresa),
                                   New ReportParameter("Cnpj", strCnpjEmpresa),
                                   New ReportParameter("Mes", arrNomeMes(mes - 1)),
                                   New ReportParameter("Ano", CStr(anoSelecionado)),
                                   New ReportParameter("SaldoAnterior", Format(saldoAnterior, "###,###,##0.00"))})
    End Sub

    Private Function ParametrosRecibo() As ReportParameter()
        ' Both receipt reports take these six parameters, read from arrRecibo by position 0 to 5,
        ' so that array's order must match these names.
        Return New ReportParameter() {New ReportParameter("Texto", arrRecibo(0)),
                                      New ReportParameter("LocalData", arrRecibo(1)),
                                      New ReportParameter("Obs", arrRecibo(2)),
                                      New ReportParameter("Total", arrRecibo(3)),
                                      New ReportParameter("Emitente", arrRecibo(4)),
                                      New ReportParameter("CpfEmitente", arrRecibo(5))}
    End Function

    Private Sub tstRecibo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstRecibo.Click
        ' The rows come from dSetRelatorio and the totals from dSetTotais, as each stands when the
        ' button is clicked.
        MostrarRelatorio("Recibo",
            New ReportDataSource() {New ReportDataSource("RowsSelecionadas", dSetRelatorio.Tables("RowsSelecionadas")),
                                    New ReportDataSource("Totais", dSetTotais.Tables("Totais"))},
            ParametrosRecibo())
    End Sub

    Private Sub tstReciboManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstReciboManual.Click
        ' dSetRelatorio still holds an older selection in this mode, so it is not bound.
        MostrarRelatorio("ReciboManual",
            New ReportDataSource() {New ReportDataSource("Totais", dSetTotais.Tables("Totais"))},
            ParametrosRecibo())
    End Sub

    Private Sub tstRazao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstRazao.Click, tstRazaoDetalhes.Click
        LimparRelatorio()
        strRelatorio = String.Empty
        ' Both buttons share this handler. The sender sets detail mode, which picks the labels now
        ' and the report name after the dialog.
        razaoDetalhes = (sender Is tstRazaoDetalhes)
        frmRazao.lblRazao.Visible = Not razaoDetalhes
        frmRazao.lblRazaoDetalhes.Visible = razaoDetalhes
        ' Closing frmRazao with the X then leaves no older rows to show.
        If dSetRelatorio.Tables.Count > 0 Then
            dSetRelatorio.Tables.Clear()
        End If
        ' The report is built from whatever razaoHistorico table dSetRelatorio holds when this
        ' modal dialog returns.
        frmRazao.ShowDialog()

        ' Without that table, or with no rows in it, the viewer stays empty.
        If Not dSetRelatorio.Tables.Contains("razaoHistorico") Then Exit Sub
        If dSetRelatorio.Tables("razaoHistorico").Rows.Count = 0 Then Exit Sub
        ' arrParametros(0) supplies the period text shown by both Razao reports.
        MostrarRelatorio(IIf(razaoDetalhes, "RazaoDetalhes", "Razao"),
            New ReportDataSource() {New ReportDataSource("razaoHistorico", dSetRelatorio.Tables("razaoHistorico"))},
            New ReportParameter() {New ReportParameter("Periodo", arrParametros(0))})
    End Sub
End Class
