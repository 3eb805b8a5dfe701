' Recomputes the running balances of the book rows in ModuloLivro.dSetLivro from the movement rows
' in ModuloLivro.dSetES, starting from a prior balance and carrying each row's final balance into
' the next row. RecalcularTodosSaldos reads the prior balance, reloads the movements and hands the
' work to the dSetSaldo update routines. The other variants choose a year and call
' RecalcularUltimoAno or RecalcularPenultimoAno. Those two reload both datasets, fill column 3
' (inclusions), column 4 (exclusions) and column 5 (final balance) of each book row, call
' UpdateSaldoAnteriorAtual for one chosen row, and write the table back with
' UpdateLivro_com_dSetLivro. All state is shared through ModuloLivro fields, so the Preencher
' calls must run before any rows are read. Option Compare Text makes the string equality tests
' here case-insensitive.
Option Compare Text

Imports System.Data.OleDb

Imports Microsoft.Reporting.WinForms


Partial Public Class frmMainFlow
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads the date of the first book row, loads the balance of the year before it as the
    ''' starting point, and then chains balances through every book row in table order.
    ''' </summary>
    Private Sub RecalcularTodosSaldos_old_Out2012()

        Dim blnAposUltimoLancamento As Boolean = False
        Dim intAnoAnterior As Integer
        Dim intAnoSaldo As Integer
        Dim intQtdeES As Integer
        Dim intQtdeLivros As Integer
        Dim dteSaldoAno As DateTime
        Dim intI As Integer
        Dim intIdUltimoDiaLancFeito As Integer
        Dim blnRetorno As Boolean
        Dim decSaldoAnt As Decimal
        Dim decSaldoFinal As Decimal
        Dim dteLivro As DateTime
        Dim drwsES() As DataRow
        Dim intIdUltimoDiaSubseq As Integer
        Dim intLivro As Integer
        Dim intX As Integer
        Dim strFiltro As String
        Dim decInclusaoTotal As Decimal
        Dim decExclusaoTotal As Decimal
        Dim blnInclusaoAnterior As Boolean
        Dim decInclusao As Decimal
        Dim decExclusao As Decimal
        Dim dteLivroUltimoDia As DateTime

        PreencherDSetLivro()
        ModuloLivro.PreencherDSetES()

        ' With no movement rows this stays 0, so every book id is above it and each row is
        ' cleared.
        intQtdeES = ModuloLivro.dSetES.Tables.Item(0).Rows.Count
        ' Column 1 of the last movement row is taken as the highest book id with movements, so
        ' dSetES must be ordered by that column. With no movement rows it stays 0 and every book
        ' is cleared below.
        If intQtdeES > 0 Then intIdUltimoDiaLancFeito = CInt(ModuloLivro.dSetES.Tables.Item(0).Rows(intQtdeES - 1).Item(1))

        ' Ano do primeiro livro e ano anterior a ele, para ler o saldo anterior
        dteSaldoAno = CDate(ModuloLivro.dSetLivro.Tables.Item(0).Rows.Item(0).Item(1))
        ' A first book in year Y asks GetSaldoDaTabelaSaldo for year Y - 1.
        intAnoSaldo = Year(dteSaldoAno)
        intAnoAnterior = intAnoSaldo - 1
        blnRetorno = GetSaldoDaTabelaSaldo(intAnoAnterior)

        ' On success, column 2 of the first returned row becomes the starting balance.
        If blnRetorno = True Then
            decSaldoAnt = CDec(ModuloLivro.dSetSaldoAnterior.Tables.Item(0).Rows(0).Item(2))
        Else
            ' On failure the user is warned and the chain starts from zero rather than stopping.
            MsgBox("O banco de dados pode estar com problemas. Verifique a validade dos saldos. Persistindo o problema faça uma restauração do banco de dados a partir de um backup válido.", MsgBoxStyle.Information, "Possível problema...")
            decSaldoAnt = 0
        End If

        intQtdeLivros = ModuloLivro.dSetLivro.Tables.Item(0).Rows.Count
        ' Rows are processed in table order because each row's final balance becomes the next
        ' row's starting balance.
        For intI = 0 To (intQtdeLivros - 1)
            intLivro = CInt(ModuloLivro.dSetLivro.Tables.Item(0).Rows.Item(intI).Item(0))
            ' IdLivro is numeric, so the value is concatenated without quotes in the DataTable
            ' filter expression.
            strFiltro = "IdLivro = " & intLivro
            drwsES = ModuloLivro.dSetES.Tables.Item(0).Select(strFiltro)
            ' Assigning Nothing to a Decimal sets it to 0, which resets both totals for each book.
            decInclusaoTotal = Nothing
            decExclusaoTotal = Nothing
            For intX = 0 To drwsES.Length - 1
                ' Column 5 flags a movement as an inclusion (True) or an exclusion (False), and
                ' column 4 holds its amount. An amount that fails CDec, such as DBNull, counts as
                ' 0.
                blnInclusaoAnterior = CBool(drwsES(intX).Item(5))
                If blnInclusaoAnterior = True Then
                    Try
                        decInclusao = CDec(drwsES(intX).Item(4))
                    Catch ex As Exception
                        decInclusao = 0
                    End Try
                    decInclusaoTotal += decInclusao
                Else
                    Try
                        decExclusao = CDec(drwsES(intX).Item(4))
                    Catch ex As Exception
                        decExclusao = 0
                    End Try
                    decExclusaoTotal += decExclusao
                End If
            Next
            ' Example: a starting balance of 100, inclusions of 30 and 20, and one exclusion of 15
            ' give 100 + 50 - 15 = 135.
            decSaldoFinal = decSaldoAnt + decInclusaoTotal - decExclusaoTotal
            ' This reads the same column 0 as intLivro, so it is the current book id.
            intIdUltimoDiaSubseq = CInt(ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(0))

            ' The flag is never reset, so once one id passes the last movement id, every later row
            ' is also cleared. This relies on ascending id order.
            If intIdUltimoDiaSubseq > intIdUltimoDiaLancFeito Then blnAposUltimoLancamento = True

            ' A zero balance or a row after the last movement has columns 2 to 5 blanked instead
            ' of storing zeros.
            If decSaldoFinal = 0 Or blnAposUltimoLancamento = True Then
                ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(2) = ""
                ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(3) = System.DBNull.Value
                ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(4) = System.DBNull.Value
                ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(5) = System.DBNull.Value
            Else
                ' A zero total is stored as DBNull rather than 0, so empty columns stay empty.
                If decInclusaoTotal = 0 Then
                    ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(3) = System.DBNull.Value
                Else
                    ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(3) = decInclusaoTotal
                End If
                If decExclusaoTotal = 0 Then
                    ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(4) = System.DBNull.Value
                Else
                    ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(4) = decExclusaoTotal
                End If
                ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(5) = decSaldoFinal
            End If
            ' The computed balance is carried forward even when the row was blanked. Rows with no
            ' movements therefore pass the balance through unchanged.
            decSaldoAnt = decSaldoFinal

            dteLivro = CDate(ModuloLivro.dSetLivro.Tables.Item(0).Rows.Item(intI).Item(1))

            If intIdUltimoDiaLancFeito = intIdUltimoDiaSubseq Then dteLivroUltimoDia = CDate(ModuloLivro.dSetLivro.Tables.Item(0).Rows.Item(intI).Item(1))
        Next

        ' Changes made to dSetLivro are only in memory until this call writes them back.
        UpdateLivro_com_dSetLivro()

    End Sub


    ''' <summary>
    ''' Returns False only when PreencherDSetSaldo reports no prior balance. In every other case it
    ''' returns True after updating dSetSaldo.
    ''' </summary>
    Private Function RecalcularTodosSaldos() As Boolean

        ' Resetting the shared balance to 0 ensures that a failed lookup below leaves zero rather
        ' than a stale value.
        ModuloLivro.decSaldoAnterior = Nothing
        Dim intIdUltimoDiaLancFeito As Integer
        Dim intAnoSaldoAnterior As Integer
        Dim blnTemSaldoAnterior As Boolean
        Dim intQtdeES As Integer

        Try
            ' Characters 5 to 8 of strSaldoVersao are parsed as the year. Any exception, whether
            ' from a short string, non-numeric text or a missing row, is swallowed by the empty
            ' Catch and leaves the balance at 0.
            intAnoSaldoAnterior = CInt(ModuloLivro.strSaldoVersao.Substring(5, 4))
            GetSaldoDaTabelaSaldoAnterior(intAnoSaldoAnterior)
            ' Both checks guard against a lookup that returns no table or no rows.
            If ModuloLivro.dSetSaldoAnterior.Tables.Count > 0 Then
                If ModuloLivro.dSetSaldoAnterior.Tables.Item(0).Rows.Count > 0 Then
                    ModuloLivro.decSaldoAnterior = CDec(ModuloLivro.dSetSaldoAnterior.Tables.Item(0).Rows(0).Item(2))
                End If
            End If
        Catch
        End Try
        ModuloLivro.PreencherDSetES()
        ' If there is no prior balance, nothing is updated and the caller gets False.
        blnTemSaldoAnterior = ModuloLivro.PreencherDSetSaldo()
        If blnTemSaldoAnterior = False Then
            Return False
        End If
        ' When movements exist, the last movement's column 1 is passed to
        ' UpdateSaldos_Em_dSetSaldo. Otherwise UpdateSaldosNull_dSetSaldo runs in both empty
        ' cases: no table, or a table with no rows.
        If ModuloLivro.dSetES.Tables.Count > 0 Then
            If ModuloLivro.dSetES.Tables.Item(0).Rows.Count > 0 Then
                intQtdeES = ModuloLivro.dSetES.Tables.Item(0).Rows.Count
                ' Column 1 of the last movement row is what gets passed on.
                intIdUltimoDiaLancFeito = CInt(ModuloLivro.dSetES.Tables.Item(0).Rows(intQtdeES - 1).Item(1))
                UpdateSaldos_Em_dSetSaldo(intIdUltimoDiaLancFeito)
            Else
                UpdateSaldosNull_dSetSaldo()
            End If
        Else
            UpdateSaldosNull_dSetSaldo()
        End If
        Return True
    End Function


    ''' <summary>
    ''' Compares the year of the current book version with the year of the most recent book that has
    ''' a balance, then routes to the last-year routine, the penultimate-year routine, or a full
    ''' clear.
    ''' </summary>
    Private Function RecalcularTodosSaldosOLD2() As Boolean

        Dim dteDiaAnterior As DateTime
        Dim strDiaAnterior As String
        Dim intAnoUltimoLivro As Integer
        Dim intI As Integer

        If ModuloLivro.arrLivroVersao.Count > 0 Then
            Dim strLivroUltimoAno As String
            ' The last entry of arrLivroVersao is taken as the latest version, and its year is
            ' read from characters 5 to 8.
            strLivroUltimoAno = ModuloLivro.arrLivroVersao.Item(ModuloLivro.arrLivroVersao.Count - 1).ToString
            intAnoUltimoLivro = Integer.Parse(strLivroUltimoAno.Substring(5, 4))
            ' With two or more versions, a warning is shown if the current version is not the
            ' latest, and the method continues to the year comparison. With exactly one version,
            ' that year is recalculated directly.
            If ModuloLivro.arrLivroVersao.Count >= 2 Then
                ' Difere da ultima se a mudanca foi efetuada agora
                If Not ModuloLivro.strLivroVersao = strLivroUltimoAno Then
                    MsgBox("Se o SALDO FINAL  deste LivroCaixa for MODIFICADO, execute esta operação -RefazerSaldos- também para os livros seguintes. Use o saldo anterior correto.", MsgBoxStyle.Information, "Após Recalcular os Saldos... ")
                End If
            Else
                ' Only this path propagates a False result from RecalcularUltimoAno.
                If RecalcularUltimoAno(CInt(ModuloLivro.strLivroVersao.Substring(5, 4))) = False Then Return False
                Return True
            End If
        Else
            ' Caso de banco de dados corrompido ou com LivroCaixas omissos.
            MsgBox("Seu banco de dados parece estar com problemas. Nenhum Livro Caixa foi localizado. Veja na Ajuda como recuperar sua base  de dados.", MsgBoxStyle.Information, "Banco de dados sem LivroCaixa...")
            Return False
        End If

        Dim intAnoSaldo As Integer
        Dim intAnoLivroMaisRecente As Integer

        Dim strLivroComSaldo As String = GetLivroMaisRecenteComSaldo()
        ' GetLivroMaisRecenteComSaldo signals failure with the text "erro", which is compared
        ' without regard to case.
        If strLivroComSaldo = "erro" Then
            Return False
        End If
        intAnoLivroMaisRecente = CInt(ModuloLivro.strLivroVersao.Substring(5, 4))
        intAnoSaldo = CInt(strLivroComSaldo.Substring(5, 4))
        ' Three cases: equal years recalculate the current year; a later balance year runs
        ' RecalcularPenultimoAno on the current year; an earlier balance year recalculates only if
        ' movements exist. The results of the called routines are not checked on these paths.
        If intAnoLivroMaisRecente = intAnoSaldo Then
            RecalcularUltimoAno(intAnoLivroMaisRecente)
            Return True
        ElseIf intAnoSaldo > intAnoLivroMaisRecente Then
            RecalcularPenultimoAno(intAnoLivroMaisRecente)
            Return True
        Else ' intAnoSaldo < intAnoLivroMaisRecente
            ModuloLivro.PreencherDSetES()
            If ModuloLivro.dSetES.Tables.Count > 0 Then
                If ModuloLivro.dSetES.Tables.Item(0).Rows.Count > 0 Then
                    RecalcularUltimoAno(intAnoLivroMaisRecente)
                    Return True
                End If
            End If
            ' Não há ES: limpa os saldos de todos os livros
            Dim intQtdeRegsLivros As Integer
            intQtdeRegsLivros = ModuloLivro.dSetLivro.Tables.Item(0).Rows.Count
            ' With no movements at all, every book row loses its balances before the table is
            ' written back.
            For intI = 0 To (intQtdeRegsLivros - 1)
                ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(2) = String.Empty
                ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(3) = System.DBNull.Value
                ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(4) = System.DBNull.Value
                ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(5) = System.DBNull.Value
            Next
            UpdateLivro_com_dSetLivro()
            ' The "00##" format leaves a four-digit year as four digits. CDate then parses the
            ' day-first text using the current culture.
            strDiaAnterior = "31/12/" & Format(intAnoLivroMaisRecente, "00##")
            dteDiaAnterior = CDate(strDiaAnterior)
            ' The last argument is 1, the same value RecalcularUltimoAno_ESNull passes when there
            ' are no movements.
            UpdateSaldoAnteriorAtual(ModuloLivro.dteDiaAnterior, ModuloLivro.decSaldoAnterior, dteDiaAnterior, 1)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Checks that book versions exist and warns when the current version is not the latest. It
    ''' then recalculates only the year of the current version and returns the result of that call.
    ''' </summary>
    Private Function RecalcularTodosSaldosOLD() As Boolean


        Dim intAnoSaldoAnterior As Integer
        Dim blnRetorno As Boolean
        Dim strAnoUltimoLivro As String
        Dim intAnoUltimoLivro As Integer

        If ModuloLivro.arrLivroVersao.Count > 0 Then
            strAnoUltimoLivro = ModuloLivro.arrLivroVersao.Item(ModuloLivro.arrLivroVersao.Count - 1).ToString ' arrLivroVersao já ordenado ascendente
            ' The comment beside this code relies on arrLivroVersao being sorted ascending, so the
            ' last entry holds the highest year.
            intAnoUltimoLivro = Integer.Parse(strAnoUltimoLivro.Substring(5, 4))
            If ModuloLivro.arrLivroVersao.Count >= 2 Then
                ' Difere da ultima se a mudanca foi efetuada agora
                If Not ModuloLivro.strLivroVersao = strAnoUltimoLivro Then
                    MsgBox("Se o SALDO FINAL  deste Livro for MODIFICADO, execute esta operação -RefazerSaldos- também para os livros seguintes. Sempre entrando com o saldo anterior correto.", MsgBoxStyle.Information, "Após Recalcular os Saldos... ")
                End If
            End If
        Else
            ' Caso de banco de dados corrompido ou com LivroCaixas omissos.
            MsgBox("Seu banco de dados parece estar com problemas. Nenhum Livro Caixa foi localizado. Veja na Ajuda como recuperar sua base  de dados.", MsgBoxStyle.Information, "Banco de dados sem LivroCaixa...")
            Return False
        End If


        ' Prepara recalculo do ano atual:
        intAnoSaldoAnterior = CInt(ModuloLivro.strLivroVersao.Substring(5, 4))

        blnRetorno = RecalcularUltimoAno(intAnoSaldoAnterior)
        If blnRetorno = False Then Return False

        Return True
    End Function

    ''' <summary>
    ''' With two or more versions, the year before the last is recalculated first, and a False
    ''' result there stops the process before the last year is recalculated.
    ''' </summary>
    Private Function RecalcularTodosSaldosOLDOLD() As Boolean


        Dim intAnoSaldoAnterior As Integer
        Dim blnRetorno As Boolean

        Dim strAnoUltimoLivro As String
        Dim intAnoUltimoLivro As Integer
        Dim intAnoPenultimoLivro As Integer

        If ModuloLivro.arrLivroVersao.Count > 0 Then
            strAnoUltimoLivro = ModuloLivro.arrLivroVersao.Item(ModuloLivro.arrLivroVersao.Count - 1).ToString ' arrLivroVersao já ordenado ascendente
            strAnoUltimoLivro = strAnoUltimoLivro.Substring(5, 4)
            intAnoUltimoLivro = Integer.Parse(strAnoUltimoLivro)
            If ModuloLivro.arrLivroVersao.Count >= 2 Then
                ' The penultimate year is derived arithmetically as the last year minus one, not
                ' read from the list. A last year Y gives Y - 1.
                intAnoPenultimoLivro = intAnoUltimoLivro - 1

                ' Recalculando o ano penultimo antes do ultimo
                If RecalcularPenultimoAno(intAnoPenultimoLivro) = False Then Return False

            End If
        Else
            ' Caso de banco de dados corrompido ou com LivroCaixas omissos.
            MsgBox("Parece não haver ano disponível em sua base de dados para recalcular. Tente novamente após reiniciar o programa.", MsgBoxStyle.Information, "Ano não foi encontrado")
            Return False
        End If

        ' Prepara recalculo do ultimo ano:
        intAnoSaldoAnterior = intAnoUltimoLivro
        ' The last year is always recalculated after the penultimate one, or alone when only one
        ' version exists.
        blnRetorno = RecalcularUltimoAno(intAnoSaldoAnterior)
        If blnRetorno = False Then Return False


        Return True
    End Function


    ''' <summary>
    ''' Handles the case with no movements for the penultimate year. Every row keeps the prior
    ''' balance in column 5 and has columns 2 to 4 cleared, so the balance stays flat. Without a
    ''' Return statement the function yields False, and the shown callers ignore that result.
    ''' </summary>
    Private Function RecalcularPenultimoAno_ESNull(ByVal penultimoAno As Integer) As Boolean

        Dim intQtdeLivros As Integer
        Dim dteSaldoAno As DateTime
        Dim intLivro As Integer
        Dim intI As Integer
        intQtdeLivros = ModuloLivro.dSetLivro.Tables(0).Rows.Count
        For intI = 0 To intQtdeLivros - 1
            intLivro = CInt(ModuloLivro.dSetLivro.Tables(0).Rows.Item(intI).Item(0))
            ModuloLivro.dSetLivro.Tables(0).Rows.Item(intI).Item(2) = String.Empty
            ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(3) = System.DBNull.Value
            ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(4) = System.DBNull.Value
            ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(5) = ModuloLivro.decSaldoAnterior
        Next
        ' Expects at least one book row, because the last row's date is read after the loop.
        dteSaldoAno = CDate(ModuloLivro.dSetLivro.Tables(0).Rows.Item(intQtdeLivros - 1).Item(1))
        ' The prior balance is passed both as the old value and as the final value, since nothing
        ' changed it.
        UpdateSaldoAnteriorAtual(ModuloLivro.dteDiaAnterior, ModuloLivro.decSaldoAnterior, dteSaldoAno, ModuloLivro.decSaldoAnterior)
    End Function


    ''' <summary>
    ''' Unlike RecalcularUltimoAno, no rows are blanked: column 5 is written for every row, and
    ''' column 2 is left as loaded.
    ''' </summary>
    Private Function RecalcularPenultimoAno(ByVal penultimoAno As Integer) As Boolean

        ' A local copy is used, so the shared ModuloLivro.decSaldoAnterior stays unchanged while
        ' the chain advances.
        Dim decSaldoAnterior As Decimal = ModuloLivro.decSaldoAnterior
        Dim decSaldoFinal As Decimal
        Dim intQtdeES As Integer
        Dim intQtdeLivros As Integer

        PreencherDSetLivro()
        ModuloLivro.PreencherDSetES()
        intQtdeES = ModuloLivro.dSetES.Tables.Item(0).Rows.Count
        ' Without movement rows, the flat-balance routine fills the rows, and they are written
        ' back here because that routine does not save them.
        If intQtdeES <= 0 Then
            ' Foi detetado um livro cujos lançamentos iniciais e/ou exclusoes derivadas, foram
            ' desativados para excluir o livro inicial
            RecalcularPenultimoAno_ESNull(penultimoAno)
            UpdateLivro_com_dSetLivro()
            Return True
        End If
        intQtdeLivros = ModuloLivro.dSetLivro.Tables.Item(0).Rows.Count
        Dim intI As Integer
        Dim drwsES() As DataRow
        Dim strFiltro As String
        Dim intLivro As Integer
        Dim intX As Integer
        Dim blnInclusaoAnterior As Boolean
        Dim decInclusao As Decimal
        Dim decExclusao As Decimal
        Dim decInclusaoTotal As Decimal
        Dim decExclusaoTotal As Decimal
        For intI = 0 To (intQtdeLivros - 1)
            intLivro = CInt(ModuloLivro.dSetLivro.Tables.Item(0).Rows.Item(intI).Item(0))
            strFiltro = "IdLivro = " & intLivro
            drwsES = ModuloLivro.dSetES.Tables.Item(0).Select(strFiltro)
            decInclusaoTotal = Nothing
            decExclusaoTotal = Nothing
            For intX = 0 To drwsES.Length - 1
                blnInclusaoAnterior = CBool(drwsES(intX).Item(5))
                If blnInclusaoAnterior = True Then
                    Try
                        decInclusao = CDec(drwsES(intX).Item(4))
                    Catch ex As Exception
                        decInclusao = 0
                    End Try
                    decInclusaoTotal += decInclusao
                Else
                    Try
                        decExclusao = CDec(drwsES(intX).Item(4))
                    Catch ex As Exception
                        decExclusao = 0
                    End Try
                    decExclusaoTotal += decExclusao
                End If
            Next
            ' Example: a prior balance of 200 with one exclusion of 50 and no inclusions gives
            ' 150, which becomes the next row's starting balance.
            decSaldoFinal = decSaldoAnterior + decInclusaoTotal - decExclusaoTotal
            If decInclusaoTotal = 0 Then
                ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(3) = System.DBNull.Value
            Else
                ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(3) = decInclusaoTotal
            End If
            If decExclusaoTotal = 0 Then
                ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(4) = System.DBNull.Value
            Else
                ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(4) = decExclusaoTotal
            End If
            ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(5) = decSaldoFinal
            decSaldoAnterior = decSaldoFinal
            ' Only the last book row passes its date and final balance to
            ' UpdateSaldoAnteriorAtual.
            If intI = (intQtdeLivros - 1) Then

                Dim dteSaldoAno As DateTime = CDate(ModuloLivro.dSetLivro.Tables.Item(0).Rows.Item(intI).Item(1))

                UpdateSaldoAnteriorAtual(ModuloLivro.dteDiaAnterior, ModuloLivro.decSaldoAnterior, dteSaldoAno, decSaldoFinal)
            End If
        Next
        UpdateLivro_com_dSetLivro()

        Return True
    End Function


    ''' <summary>
    ''' Handles the case with no movements for the last year. Columns 2 to 5 of every row are
    ''' cleared, and UpdateSaldoAnteriorAtual receives the last row's date with 1 as the final
    ''' argument. Without a Return statement the function yields False.
    ''' </summary>
    Private Function RecalcularUltimoAno_ESNull(ByVal ultimoAno As Integer) As Boolean
        Dim intQtdeLivros As Integer
        Dim dteSaldoAno As DateTime
        Dim intLivro As Integer
        Dim intI As Integer
        intQtdeLivros = ModuloLivro.dSetLivro.Tables(0).Rows.Count
        For intI = 0 To intQtdeLivros - 1
            intLivro = CInt(ModuloLivro.dSetLivro.Tables(0).Rows.Item(intI).Item(0))
            ModuloLivro.dSetLivro.Tables(0).Rows.Item(intI).Item(2) = String.Empty
            ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(3) = System.DBNull.Value
            ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(4) = System.DBNull.Value
            ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(5) = System.DBNull.Value
        Next
        ' Expects at least one book row, because the last row's date is read after the loop.
        dteSaldoAno = CDate(ModuloLivro.dSetLivro.Tables(0).Rows.Item(intQtdeLivros - 1).Item(1))
        UpdateSaldoAnteriorAtual(ModuloLivro.dteDiaAnterior, ModuloLivro.decSaldoAnterior, dteSaldoAno, 1)
    End Function

    ''' <summary>
    ''' Chains balances through all book rows in the same way as RecalcularPenultimoAno, but blanks
    ''' rows whose balance is zero and rows after the last movement. It records the closing balance
    ''' at the book row whose id matches the last movement.
    ''' </summary>
    Private Function RecalcularUltimoAno(ByVal ultimoAno As Integer) As Boolean


        Dim intIdUltimoDiaSubseq As Integer
        Dim decInclusao As Decimal
        Dim decExclusao As Decimal
        Dim decSaldoFinal As Decimal
        Dim intIdUltimoDiaLancFeito As Integer
        Dim intI As Integer
        Dim drwsES() As DataRow
        Dim strFiltro As String
        Dim intLivro As Integer
        Dim intX As Integer
        Dim blnInclusaoAnterior As Boolean
        ' A local copy is used, so the shared ModuloLivro.decSaldoAnterior keeps its loaded value
        ' for the UpdateSaldoAnteriorAtual call below.
        Dim decSaldoAnterior As Decimal = ModuloLivro.decSaldoAnterior
        Dim decInclusaoTotal As Decimal
        Dim decExclusaoTotal As Decimal
        Dim dteSaldoAno As DateTime
        Dim intQtdeES As Integer
        Dim blnAposUltimoLancamento As Boolean


        PreencherDSetLivro()

        ModuloLivro.PreencherDSetES()

        intQtdeES = ModuloLivro.dSetES.Tables.Item(0).Rows.Count

        If intQtdeES <= 0 Then
            ' Foi detetado um livro cujos lançamentos iniciais e/ou exclusoes derivadas, foram
            ' desativados para excluir o livro inicial
            RecalcularUltimoAno_ESNull(ultimoAno)
            UpdateLivro_com_dSetLivro()
            Return True
        End If
        ' Column 1 of the last movement row is taken as the highest book id with movements, so
        ' dSetES must be ordered by that column.
        intIdUltimoDiaLancFeito = CInt(ModuloLivro.dSetES.Tables.Item(0).Rows(intQtdeES - 1).Item(1))

        ' Para cada IdLivro, acumular ES sendo que para o primeiro vale o saldo anterior
        ' e o processo se da para o proximo (IdLivro) e daí por diante.
        Dim intTotalDeLivroRecs As Integer
        intTotalDeLivroRecs = ModuloLivro.dSetLivro.Tables.Item(0).Rows.Count
        For intI = 0 To intTotalDeLivroRecs - 1
            intLivro = CInt(ModuloLivro.dSetLivro.Tables.Item(0).Rows.Item(intI).Item(0))
            strFiltro = "IdLivro = " & intLivro
            drwsES = ModuloLivro.dSetES.Tables.Item(0).Select(strFiltro)
            decInclusaoTotal = Nothing
            decExclusaoTotal = Nothing
            ' Each movement adds its column 4 amount to the inclusion total or the exclusion
            ' total, depending on its column 5 flag. An amount that fails conversion counts as 0.
            For intX = 0 To drwsES.Length - 1 ' intX é um simples contador
                blnInclusaoAnterior = CBool(drwsES(intX).Item(5))
                If blnInclusaoAnterior = True Then
                    Try
                        decInclusao = CDec(drwsES(intX).Item(4))
                    Catch ex As Exception
                        decInclusao = 0
                    End Try
                    decInclusaoTotal += decInclusao
                Else
                    Try
                        decExclusao = CDec(drwsES(intX).Item(4))
                    Catch ex As Exception
                        decExclusao = 0
                    End Try
                    decExclusaoTotal += decExclusao
                End If
            Next
            decSaldoFinal = decSaldoAnterior + decInclusaoTotal - decExclusaoTotal
            ' This is the same column 0 value as intLivro, so the comparisons below are between
            ' book ids.
            intIdUltimoDiaSubseq = CInt(ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(0))

            ' Livros posteriores ao ultimo dia com lançamento ficam sem saldos
            If intIdUltimoDiaSubseq > intIdUltimoDiaLancFeito Then blnAposUltimoLancamento = True

            ' Or evaluates both sides. A zero balance blanks a single row, while the flag blanks
            ' this row and every row after it.
            If decSaldoFinal = 0 Or blnAposUltimoLancamento = True Then
                ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(2) = String.Empty
                ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(3) = System.DBNull.Value
                ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(4) = System.DBNull.Value
                ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(5) = System.DBNull.Value
            Else
                If decInclusaoTotal = 0 Then
                    ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(3) = System.DBNull.Value
                Else
                    ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(3) = decInclusaoTotal
                End If
                If decExclusaoTotal = 0 Then
                    ModuloLivro.dSetLivro.Tables(0).Rows(intI).Item(4) = System.DBNull.Value
                Else
                    ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(4) = decExclusaoTotal
                End If
                ModuloLivro.dSetLivro.Tables.Item(0).Rows(intI).Item(5) = decSaldoFinal

            End If
            ' The balance carries forward even through blanked rows. Rows after the last movement
            ' have no movements, so they pass it through unchanged.
            decSaldoAnterior = decSaldoFinal

            ' UpdateSaldoAnteriorAtual is called only for the book whose id equals the last
            ' movement id. If no book row has that id, it is never called.
            If intIdUltimoDiaLancFeito = intIdUltimoDiaSubseq Then
                dteSaldoAno = CDate(ModuloLivro.dSetLivro.Tables.Item(0).Rows.Item(intI).Item(1))
                UpdateSaldoAnteriorAtual(ModuloLivro.dteDiaAnterior, ModuloLivro.decSaldoAnterior, dteSaldoAno, decSaldoFinal)
            End If
        Next

        ' The write-back covers every row changed in the loop, including the blanked ones.
        UpdateLivro_com_dSetLivro()

        Return True
    End Function

End Class
