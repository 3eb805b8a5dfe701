' Fills a cash-book properties dialog. On load it shows the company, the serial and the year,
' finds the balance carried into 1 January of that year, finds the latest recorded balance, and
' sums all entries and exits. GetSaldoAnterior first loads the carried-over table, then calls
' GetLastDay. GetLastDay refills the shared dSetLivro with the balance table in date order and
' copies its last non-null row into dSetLastDay. GetSaldoAnterior reads both datasets and writes
' its answer to dteDiaAnterior and decSaldoAnterior, which Load then displays. Every Firebird
' query reuses one connection and adapter, opening and closing it inside the method; two OleDb
' helpers do the same through a second connection.
Option Compare Text

Public Class frmPropriedades

    Private diaAnteriorFound As String
    Private saldoAnteriorFound As Decimal

    Private diaAualFound As String
    Private saldoAtualFound As Decimal

    ''' <summary>
    ''' Scratch holder for the amounts that GetSaldo_TableSaldo converts before formatting them into
    ''' labels.
    ''' </summary>
    Private decSaldo As Decimal

    Private Sub frmPropriedades_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' me.propriedades informações pertinentes
        ' a este modulo

        Dim strAnnoSaldo As String = ModuloLivro.strSaldoVersao.Substring(5, 4)
        ' The year comes from characters 5 to 8 of the balance table name, so that name must be at
        ' least nine characters long.
        lblAno.Text = strAnnoSaldo


        If strNumeroSerial <> "" Then
            lblSerial.Text = strNumeroSerial
        End If
        lblNomeEmpresa.Text = strNomeEmpresa

        'verificando saldo anterior 
        ' create to the dia selecionado
        ' at first day this year
        Dim dia As String = "01/01/" & strAnnoSaldo
        ' Load always asks for 1 January. When GetSaldoAnterior returns False, the balance labels
        ' keep their designer text and no totals are computed.
        Dim blSaldo As Boolean = GetSaldoAnterior(dia)

        If Not blSaldo Then
        Else
            ' These module fields were just written by GetSaldoAnterior; they are not read from
            ' the form.
            lblDiaSaldoAnterior.Text = Format(ModuloLivro.dteDiaAnterior, "dd/MM/yyyy")
            lblSaldoAnterior.Text = Format(ModuloLivro.decSaldoAnterior, "###,###,##0.00")

            Dim ArrayLastSaldoAnual As ArrayList = LastSaldoAnual()

            ' LastSaldoAnual returns an empty list both when no day has a balance and when its
            ' query fails, so both cases show the no-movement message.
            If Not ArrayLastSaldoAnual.Count > 0 Then
                lblSaldoAtual.Text = "nihil"
                ' For the running year the current day shown is today; for a past year it is 31
                ' December of that year.
                If strAnnoSaldo = Now.Year.ToString Then
                    lblDiaSaldoAtual.Text = Format(Now(), "dd/MM/yyyy")
                Else
                    lblDiaSaldoAtual.Text = "31/12/" & strAnnoSaldo
                End If
                lblEntrada.Text = "nihil"
                lblSaida.Text = "nihil"
                MsgBox("Livro Caixa sem movimento!", MsgBoxStyle.Information, "Sem movimento...")
            Else
                ' Indexes 1 and 2 follow the column order in LastSaldoAnual's SELECT: IdSaldo,
                ' DiaSaldoAtual, SaldoAtual.
                lblSaldoAtual.Text = Format(Convert.ToDecimal(ArrayLastSaldoAnual(2)), "###,###,##0.00")
                lblDiaSaldoAtual.Text = Format(Convert.ToDateTime(ArrayLastSaldoAnual(1)), "dd/MM/yyyy")
                ' pesquisando entradas e saidas
                SumEntradaSaida()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True once dteDiaAnterior and decSaldoAnterior hold the balance that precedes the
    ''' given day. The source is the carried-over table, the last non-null balance row, or the row
    ''' before an exact date match. It returns False when the carried-over load fails, when the
    ''' chosen table is empty, or when nothing matches.
    ''' </summary>
    Public Function GetSaldoAnterior(ByVal dia As String) As Boolean
        ' Verificar se existe saldo anterior
        ' e caso seja a primeiro dia do anno
        ' verificamos a tabela do saldo anterior
        ' ------------------------------------------
        Dim blRetorno As Boolean
        ' Convert.ToDateTime parses with the current culture; "01/01/yyyy" reads as 1 January
        ' whether the culture puts the day or the month first.
        Dim dteDiaPesquisa As Date = Convert.ToDateTime(dia)

        Dim blSaldoDaTabelaSaldoAnterior As Boolean = _
        GetSaldoDaTabelaSaldoAnterior(Convert.ToInt32(strSaldoVersao.Substring(5, 4)))

        If Not blSaldoDaTabelaSaldoAnterior Then
            blRetorno = False
        Else
            Dim dteLastDay As DateTime
            ' Besides finding the last valid day, GetLastDay refills dSetLivro, which the date
            ' scan below depends on, so it must run before that scan.
            Dim blDtLastDay As Boolean = GetLastDay()

            ' Reached when no row has a balance or the query failed. An empty carried-over table
            ' then gives False.
            If Not blDtLastDay Then
                If dSetSaldoAnterior.Tables(0).Rows.Count = 0 Then Return False
                dteDiaAnterior = Convert.ToDateTime(dSetSaldoAnterior.Tables(0).Rows(0).Item(1))
                decSaldoAnterior = Convert.ToDecimal(dSetSaldoAnterior.Tables(0).Rows(0).Item(2))
                blRetorno = True
            Else
                dteLastDay = Convert.ToDateTime(dSetLastDay.Tables(0).Rows(0).Item(1))

                ' Example: the last valid day is 31/12 of the previous year and the search day is
                ' 01/01. The search day is later, so that row's day and balance become the
                ' previous ones.
                If dteDiaPesquisa > dteLastDay Then
                    dteDiaAnterior = Convert.ToDateTime(dSetLastDay.Tables(0).Rows(0).Item(1))
                    decSaldoAnterior = Convert.ToDecimal(dSetLastDay.Tables(0).Rows(0).Item(2))
                    blRetorno = True
                Else
                    If dteDiaPesquisa <= dteLastDay Then
                        ' Nothing in this year comes before 1 January, so when that day is not
                        ' after the last valid day the carried-over table's first row is used.
                        If dteDiaPesquisa.Day = 1 And dteDiaPesquisa.Month = 1 Then
                            If dSetSaldoAnterior.Tables(0).Rows.Count = 0 Then Return False
                            dteDiaAnterior = Convert.ToDateTime(dSetSaldoAnterior.Tables(0).Rows(0).Item(1))
                            decSaldoAnterior = Convert.ToDecimal(dSetSaldoAnterior.Tables(0).Rows(0).Item(2))
                            blRetorno = True
                            Return blRetorno
                        End If
                    End If
                    ' For other days, scan dSetLivro (sorted by GetLastDay) for an exact date and
                    ' take the row before it. With rows 02/01, 05/01 and 09/01, searching for
                    ' 05/01 yields 02/01. If no date matches, blRetorno stays False.
                    Dim qtdSaldos As Integer
                    qtdSaldos = dSetLivro.Tables(0).Rows.Count
                    For i As Integer = 0 To qtdSaldos - 1
                        Dim daySaldo As Date = Convert.ToDateTime(dSetLivro.Tables(0).Rows(i).Item(1))
                        If daySaldo = dteDiaPesquisa Then
                            dteDiaAnterior = Convert.ToDateTime(dSetLivro.Tables(0).Rows(i - 1).Item(1))
                            decSaldoAnterior = Convert.ToDecimal(dSetLivro.Tables(0).Rows(i - 1).Item(2))
                            blRetorno = True
                            Return blRetorno
                        End If
                    Next
                End If
            End If
        End If

        Return blRetorno

    End Function

    Public Function GetSaldoDaTabelaSaldoAnterior(ByVal AnoSaldo As Integer) As Boolean

        ' Dropping old tables makes Fill build a fresh table at index 0 instead of adding rows to
        ' the previous result.
        If dSetSaldoAnterior.Tables.Count > 0 Then dSetSaldoAnterior.Tables.Clear()

        Try
            myConexaoF.Open()
            Dim sqlString As String = "SELECT * FROM "
            sqlString &= strSaldoAnteriorVersao
            Dim myComando As FirebirdSql.Data.FirebirdClient.FbCommand = New FirebirdSql.Data.FirebirdClient.FbCommand(sqlString, myConexaoF)

            objAdaptadorF.SelectCommand = myComando
            objAdaptadorF.Fill(dSetSaldoAnterior, "saldoanterior")

        Catch ex As Exception
            MsgBox("ERRO ao acessar banco de dados." & vbCrLf & _
                   "O sistema retornou(" & "GetSaldoDa" & _
                   " TabelaSaldoAnterior) -" & vbCrLf & _
                    ex.Message, MsgBoxStyle.Critical, "ERRO...")
            ' Returning from Catch still runs Finally, so the connection is closed on failure too.
            Return False

        Finally
            myConexaoF.Close()

        End Try

        Return True

    End Function


    Public Function GetLastDay() As Boolean

        If dSetLastDay.Tables.Count > 0 Then dSetLastDay.Tables.Clear()
        ' dSetLivro is cleared here because this method refills it with the balance table, not the
        ' book table.
        If dSetLivro.Tables.Count > 0 Then dSetLivro.Tables.Clear()

        Try
            myConexaoF.Open()
            Dim sqlString As String = String.Empty
            sqlString = "SELECT * FROM "
            sqlString &= strSaldoVersao
            ' Ordering by DiaSaldoAtual lets the backward loop meet the latest day first, and lets
            ' GetSaldoAnterior treat row i-1 as the previous day.
            sqlString &= " ORDER BY DiaSaldoAtual"
            Dim myCommand As FirebirdSql.Data.FirebirdClient.FbCommand = New FirebirdSql.Data.FirebirdClient.FbCommand(sqlString, myConexaoF)

            objAdaptadorF.SelectCommand = myCommand
            objAdaptadorF.Fill(dSetLivro, "livro")
        Catch ex As Exception
            MsgBox("Banco de dados com problemas." & vbCrLf & _
           "O sistema retornou-GetLastDay-:" & vbCrLf & _
               ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
            Return False

        Finally
            myConexaoF.Close()

        End Try

        ' ------------------------------------------------
        ' neste metodo vou ver se as datas tem saldo nulo 
        ' se vierem saldos nulos vou ignorá-las
        ' ------------------------------------------------

        Dim numLin As Integer
        If dSetLivro.Tables.Count > 0 Then
            numLin = dSetLivro.Tables(0).Rows.Count
        End If

        ' Walks from the last row back and stops at the first balance that is not null. With
        ' balances 100, null and null on 02/01, 03/01 and 04/01, 02/01 is chosen.
        For i As Integer = numLin - 1 To 0 Step -1
            ' verificando se o saldo não é nulo
            If dSetLivro.Tables(0).Rows(i).Item(2) Is System.DBNull.Value Then

            ElseIf dSetLivro.Tables(0).Rows(i).Item(2) Is Nothing Then
                ' sera verificada a proxima data
            Else
                ' se não é nulo
                ' trazemos este último dia
                Try
                    ' passando valores para dataset
                    dSetLastDay = dSetLivro.Clone
                    ' Clone copies only the structure, so after the import dSetLastDay holds
                    ' exactly this one row at index 0.
                    dSetLastDay.Tables(0).ImportRow(dSetLivro.Tables(0).Rows(i))
                    Return True
                Catch exp As Exception
                    ' warning
                End Try
                ' If the import fails, the loop stops without trying earlier rows and the method
                ' returns False.
                Exit For
            End If
        Next

        ' Reached when the table is empty, when every balance is null, or when the import failed.
        Return False

    End Function

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

#Region "Obter saldo anterior e saldo atual"

    ''' <summary>
    ''' Groups the book's entries and exits by month for the year in the book table name and fills
    ''' dSetSumES as table "livroAnual". It uses Access SQL functions through the OleDb connection.
    ''' </summary>
    Private Sub GetSumMensalES()
        'trazer o valor da sumarização, do somatório das entradas e saidas mensais
        'usando o group by

        ' ----------------------
        ' cleando a dataset depois
        ' de usada
        ' ----------------------
        If dSetSumES.Tables.Count > 0 Then
            dSetSumES.Tables.Clear()
        End If

        Dim sqlString As String = strLivroVersao
        Dim sqlGetSum As String = "SELECT format(dia,'yyyymm') AS anoMes, format(dia,'yyyy') AS ano, format(dia,'mm') AS mes," & _
        "sum(entrada) AS EntradaMensal, sum(saida) AS SaídaMensal " & _
         "   FROM  "
        sqlGetSum &= strLivroVersao
        ' usando dasampart function
        sqlGetSum &= " WHERE DatePart('yyyy',[dia])=parAno GROUP BY format(dia,'yyyymm'), format(dia,'yyyy'), format(dia,'mm')"

        ' OleDb binds parameters by position, so the single value added below fills the parAno
        ' placeholder in the WHERE clause.
        Dim cmdSumES As OleDb.OleDbCommand = _
        New OleDb.OleDbCommand(sqlGetSum, myConexao)


        ' passando os parametros para busca
        cmdSumES.Parameters.Add("parAno", OleDb.OleDbType.Numeric).Value = _
        Convert.ToInt32(strLivroVersao.Substring(5, 4))


        ' conectando ao banco de dados

        Try
            ' Exit Sub inside Catch still runs Finally, which closes the connection and restores
            ' the default cursor.
            myConexao.Open()
            ' carregando o adaptador so com entradas e saidas mensais
            objAdaptador.SelectCommand = cmdSumES
            ' preenchendo o dataset
            objAdaptador.Fill(dSetSumES, "livroAnual")

        Catch exp As Exception
            MsgBox("ERRO ao acessar o banco de dados." & vbCrLf & _
            exp.Message, MsgBoxStyle.Information, "Erro no banco de dados...")
            Exit Sub
        Finally
            ' fechando conexao com o banco 
            myConexao.Close()
            ' mudando o cursos para default
            Cursor.Current = Cursors.Default
        End Try

        ' a dataset dSetSumES ira conter
        ' saldos de entrada saida mensal
        '    d.Dia          Entr   Saida
        ' 34 1990 12     5800,50      80                        
        ' 35 1991 1      3000,89	    50	
        ' 36 1992 1	    500         5	
        ' 37 1993 1	    1000	     30	
        ' 38 1994 1	    100	         3


    End Sub

    ''' <summary>
    ''' Shows the first row that an unordered SELECT returns from the balance table. Column 1 is the
    ''' previous day, column 2 the previous balance and column 4 the current balance; a null balance
    ''' shows as "nihil".
    ''' </summary>
    Private Sub GetSaldo_TableSaldo()
        ' ---------------------------
        ' obter saldos diversos da tabela saldo
        ' ---------------------------
        If dSetSaldo.Tables.Count > 0 Then dSetSaldo.Tables.Clear()

        Try
            myConexao.Open()
            Dim sqlString As String = "SELECT * FROM "
            sqlString &= strSaldoVersao
            Dim myComando As OleDb.OleDbCommand = New OleDb.OleDbCommand(sqlString, myConexao)

            objAdaptador.SelectCommand = myComando
            objAdaptador.Fill(dSetSaldo, "saldo")

        Catch ex As Exception
            MsgBox("ERRO ao acessar banco de dados." & vbCrLf & _
                    "O sistema retornou(" & "GetSaldo_Table" & _
                    "Saldo) -" & vbCrLf & _
                    ex.Message, MsgBoxStyle.Critical, "ERRO...")
            Exit Sub
        Finally
            myConexao.Close()
        End Try


        ' a dataset dSetSaldo vai conter os dados de interesse 
        ' iremos obter o ultimo saldo valido
        ' que foi obtido em grilla ja ordenada
        ' pelo metodo GetLastDay
        If dSetSaldo.Tables.Count > 0 Then
            If dSetSaldo.Tables(0).Rows.Count > 0 Then
                Dim dtaTemp As Date
                Try

                    ' Any conversion failure here jumps to the message below and leaves the labels
                    ' set so far unchanged.
                    dtaTemp = Convert.ToDateTime(dSetSaldo.Tables(0).Rows(0).Item(1))
                    lblDiaSaldoAnterior.Text = "(" & Format(dtaTemp, "dd/MM/yyyy") & ")"

                    dtaTemp = Convert.ToDateTime(dSetSaldo.Tables(0).Rows(0).Item(3))

                    If DBNull.Value.Equals(dSetSaldo.Tables(0).Rows(0).Item(2)) Then
                        lblSaldoAnterior.Text = "nihil"
                    ElseIf dSetSaldo.Tables(0).Rows(0).Item(2) Is Nothing Then
                        lblSaldoAnterior.Text = "nihil"
                    Else
                        decSaldo = Convert.ToDecimal(dSetSaldo.Tables(0).Rows(0).Item(2))
                        lblSaldoAnterior.Text = Format(decSaldo, "###,###,##0.00")
                    End If
                    ' 03
                    If DBNull.Value.Equals(dSetSaldo.Tables(0).Rows(0).Item(4)) Then
                        lblSaldoAtual.Text = "nihil"

                    ElseIf dSetSaldo.Tables(0).Rows(0).Item(4) Is Nothing Then
                        lblSaldoAtual.Text = "nihil"

                    Else
                        decSaldo = Convert.ToDecimal(dSetSaldo.Tables(0).Rows(0).Item(4))
                        lblSaldoAtual.Text = Format(decSaldo, "###,###,##0.00")
                    End If

                Catch ex As Exception
                    MsgBox("ERRO ao acessar banco de dados para obter os saldos." & vbCrLf & _
                       "O sistema retornou(" & "GetSaldo_Table" & _
                      "Saldo) -" & vbCrLf & _
                       ex.Message, MsgBoxStyle.Critical, "ERRO...")

                End Try

            End If
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Returns the Id, day and amount of the latest day whose balance is not null, in that order,
    ''' or an empty list.
    ''' </summary>
    Private Function LastSaldoAnual() As ArrayList
        ' obtendo o Id do ultimo dia 
        ' do ultimo saldo 
        Dim ArrLastSaldo As New ArrayList
        Dim DstSaldoFinalValido As New DataSet()

        Try
            myConexaoF.Open()
            ' FIRST 1 with a descending order on DiaSaldoAtual and the NOT NULL filter picks the
            ' newest day that has a balance. With balances on 03/02 and 10/02 and a null on 15/02,
            ' the 10/02 row is returned.
            Dim sqlStringF As String = "SELECT FIRST 1 IdSaldo, DiaSaldoAtual, SaldoAtual FROM "
            sqlStringF &= strSaldoVersao
            sqlStringF &= "  WHERE SaldoAtual IS NOT NULL " & _
            "  ORDER BY DiaSaldoAtual DESC"

            Dim myComandoF As FirebirdSql.Data.FirebirdClient.FbCommand = New FirebirdSql.Data.FirebirdClient.FbCommand(sqlStringF, myConexaoF)

            ' carregando os dados para o adaptador de acordo com o comando
            objAdaptadorF.SelectCommand = myComandoF
            ' Preenchendo o dataset com os dados do adaptador
            objAdaptadorF.Fill(DstSaldoFinalValido, "SaldoFinalValido")
        Catch ex As Exception
            ' A query failure shows no message; the caller only sees the empty list.
            Return ArrLastSaldo
        Finally
            myConexaoF.Close()
        End Try


        If DstSaldoFinalValido.Tables.Count > 0 Then
            If DstSaldoFinalValido.Tables(0).Rows.Count > 0 Then
                ArrLastSaldo.Add(DstSaldoFinalValido.Tables(0).Rows(0).Item(0))
                ArrLastSaldo.Add(DstSaldoFinalValido.Tables(0).Rows(0).Item(1))
                ArrLastSaldo.Add(DstSaldoFinalValido.Tables(0).Rows(0).Item(2))
            End If
        End If

        Return ArrLastSaldo
    End Function

    ''' <summary>
    ''' Sums the value of every entry and every exit linked to the book table and writes the totals
    ''' to lblEntrada and lblSaida.
    ''' </summary>
    Private Sub SumEntradaSaida()
        ' obter a somatoria de entradas e saidas do ano
        lblEntrada.Text = "nihil"
        lblSaida.Text = "nihil"

        If dSetSumES.Tables.Count > 0 Then dSetSumES.Tables.Clear()

        Dim sqlStringF As String
        ' ES 'T' counts as an entry and 'F' as an exit. Under the LEFT JOIN, a book row with no
        ' movement has a null ES, falls into ELSE 0 and adds nothing. Entries of 100 and 50 with
        ' one exit of 30 give Entrada 150 and Saida 30.
        sqlStringF = "SELECT sum(" & _
      " CASE WHEN ent.ES='T' THEN Ent.ValorES" & _
      " ELSE 0 END) AS Entrada," & _
      " sum(" & _
      " CASE WHEN Ent.ES='F' THEN Ent.ValorES" & _
      " ELSE 0 END) AS Saida" & _
      " FROM   "
        sqlStringF &= strLivroVersao
        sqlStringF &= "  S LEFT JOIN "
        sqlStringF &= strEntradaSaidaVersao
        sqlStringF &= "   Ent" & _
        " ON S.IdSaldo=Ent.IdSaldo"

        Dim myComandoF As FirebirdSql.Data.FirebirdClient.FbCommand = New FirebirdSql.Data.FirebirdClient.FbCommand(sqlStringF, myConexaoF)
        Try
            ' abrindo conexao
            myConexaoF.Open()
            ' carregando os dados para o adaptador de acordo com o comando
            objAdaptadorF.SelectCommand = myComandoF
            ' Preenchendo o dataset com os dados do adaptador
            objAdaptadorF.Fill(dSetSumES, "sumES")

        Catch ex As Exception
            MsgBox("Banco de dados com problemas." & vbCrLf & _
           "O sistema retornou-SumEntradaSaida-:" & vbCrLf & _
               ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
            Exit Sub

        Finally
            myConexaoF.Close()
            ' retornando o mouse para padrao
            Cursor.Current = Cursors.Default

        End Try

        ' nesta dataset so iremos ter um unico registro
        ' contendo a soma das entradas e saidas
        If dSetSumES.Tables.Count > 0 Then
            ' An aggregate without GROUP BY returns one row. With no joined rows at all, SUM
            ' yields null and the labels stay "nihil".
            Dim numLin As Integer = dSetSumES.Tables(0).Rows.Count

            If numLin <= 0 Then
                Exit Sub
            End If

            Dim decEntrada As Decimal
            Dim decSaida As Decimal

            For intFor As Integer = 0 To numLin - 1
                If DBNull.Value.Equals(dSetSumES.Tables(0).Rows(intFor).Item(0)) Then
                ElseIf dSetSumES.Tables(0).Rows(intFor).Item(0) Is Nothing Then
                Else
                    decEntrada = Convert.ToDecimal(dSetSumES.Tables(0).Rows(intFor).Item(0))
                    ' The separators follow the current culture: 1234.5 shows as "1,234.50" in
                    ' English (US) and as "1.234,50" in Portuguese (Brazil).
                    lblEntrada.Text = Format(decEntrada, "###,###,##0.00")
                End If

                If DBNull.Value.Equals(dSetSumES.Tables(0).Rows(intFor).Item(1)) Then
                ElseIf dSetSumES.Tables(0).Rows(intFor).Item(1) Is Nothing Then
                Else
                    decSaida = Convert.ToDecimal(dSetSumES.Tables(0).Rows(intFor).Item(1))
                    lblSaida.Text = Format(decSaida, "###,###,##0.00")
                End If
            Next

        End If


    End Sub


End Class
