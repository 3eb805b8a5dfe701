' This partial form code keeps the cash-book day rows (dSetLivro) and the saved balance in step
' when entries and exits change. The older recalculation walks every day row in order and sums
' that day's movements from dSetES by IdLivro. It carries a running balance from day to day and
' writes all rows back through UpdateLivro_com_dSetLivro. The three update routines change one
' edited day, either with a direct SQL UPDATE or by editing dSetLivro rows in memory, and each
' success path ends with UpdateSaldoAtual, passing the day and its balance. They share form-level
' state such as decSaldoAnterior, intIdLivro, diaSelGridLivro and myConexao. Option Compare Text
' makes every string comparison in the file case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports System.Windows.Forms.MonthCalendar
Imports RichPrinter
Imports Microsoft.Reporting.WinForms
Imports System.Drawing

Partial Public Class frmMainFlow
    Inherits System.Windows.Forms.Form

#Region "Variáveis e estruturas"
#End Region 'Variáveis e estruturas

#Region "Declarações - Classes"
#End Region 'Declarações - Classes

#Region "Recalcular"



#Region "Não usar - RecalcularUltimoAno"

    ''' <summary>
    ''' Recalcula a tabela SALDO Anual dentro deste último ano fiscal. 
    ''' </summary>
    Private Function RecalcularUltimoAnoOLD(ByVal ultimoAno As Integer) As Boolean
        Dim myBoolOK As Boolean
        Dim dblEntrada, dblSaida, dblTotalEntrada, dblTotalSaida, dblTotalDia, dblSaldoAnterior As Decimal
        Dim rowindex, rowindexLivro, intIdLivro, indexEntradaSaida, indexDatas, intIdEntradaSaida As Integer
        Dim boolEntrada, boolTratandoEntrada, myBool, boolLast As Boolean
        Dim decTotal, decSaldoAnterior, decSaldoAtualizado As Decimal
        Dim diaLivro, diaFinalMes As DateTime
        Dim dExistSaldo, dDataSelSaldo As DateTime
        Dim diaELivro As String
        Dim strSQL, strRecalc, strData, diaSaldo As String
        Dim strDate As Date
        Dim LastDataSaldo As DataRow()
        Dim dSetCommand As OleDbCommand

        Dim TotalAcumulado As Decimal
        Dim TotalEntrada As Decimal
        Dim TotalSaida As Decimal
        Dim DataSaldo As DateTime
        Dim strDia As String
        Dim drEntradaSaida() As DataRow
        Dim idLivro As Integer
        Dim strSelectEntradaSaida As String
        Dim ValEntrada As Decimal
        Dim ValSaida As Decimal
        Dim boolEsEntrada As Boolean
        Dim deciValEntrada As Decimal
        Dim exEntrada As Exception
        Dim deciValSaida As Decimal
        Dim exSaida As Exception
        Dim dSaldoExistente As DateTime
        Dim dSaldoZero As Decimal
        Dim indexLivro As Integer


        ' Both datasets are refilled first because the loops below read dSetLivro.Tables(0) by row
        ' position and filter dSetES.Tables(0) by IdLivro.
        PreencherDSetLivro()
        PreencherDSetES()

        ' With no movements there is nothing to sum, so the redo menu item is disabled and False
        ' is returned before the saldo table is touched.
        If dSetES.Tables(0).Rows.Count <= 0 Then
            MsgBox("Operação NÃO foi realizada." & vbNewLine & _
                   "Não há Entradas e Saídas disponíveis.", MsgBoxStyle.Information, "ERRO...")
            mnuRefazer.Enabled = False
            RecalcularUltimoAnoOLD = False
            Exit Function
        End If

        ' Column 1 of the last dSetES row is taken as the IdLivro of the latest movement, which
        ' relies on the table's row order. Once a day's IdLivro exceeds it, boolLast turns True
        ' and is never reset, so that day and every later day is blanked.
        intIdEntradaSaida = dSetES.Tables(0).Rows(dSetES.Tables(0).Rows.Count - 1).Item(1)

        ' The tables are cleared so that Fill builds a fresh "saldo" table, and Tables(0) below
        ' holds only this query's rows.
        If dSetSaldo.Tables.Count > 0 Then
            dSetSaldo.Tables.Clear()
        End If
        'Configurando o SELECT command
        Try
            ' The table name comes from strSaldoVersao. Finally closes the connection on both
            ' paths, and a failure returns False before the dialog is shown.
            myConexao.Open()
            strSQL = "SELECT * FROM "
            strSQL &= strSaldoVersao
            dSetCommand = New OleDbCommand(strSQL, myConexao)
            objAdaptador.SelectCommand = dSetCommand
            objAdaptador.Fill(dSetSaldo, "saldo")
        Catch ex As Exception
            MsgBox("ERRO ao acessar banco de dados." & vbNewLine & _
                   "O sistema retornou(GetUltimoSaldo) -" & vbNewLine & _
                   ex.Message, MsgBoxStyle.Critical, "ERRO...")

            RecalcularUltimoAnoOLD = False
            Exit Function
        Finally
            myConexao.Close()
        End Try

        ' Row 0 supplies the day text in column 1 and the balance in column 2. If there are no
        ' rows, the opening balance is 0 and strDia stays Nothing.
        If dSetSaldo.Tables.Count > 0 Then
            If dSetSaldo.Tables(0).Rows.Count > 0 Then
                strDia = CType(dSetSaldo.Tables(0).Rows(0)(1), String)
                decSaldoAnterior = CType(dSetSaldo.Tables(0).Rows(0)(2), Decimal)
            Else
                decSaldoAnterior = 0
            End If
        Else
            decSaldoAnterior = 0
        End If


        ' The flag is reset before the dialog opens, so only a change made while the dialog is
        ' open lets the recalculation continue.
        refazerSaldos = False
        frmRefazerSaldos.txtSaldoAnterior.Text = Format(decSaldoAnterior, "###,###,##0.00")
        frmRefazerSaldos.txtDia.Text = strDia
        frmRefazerSaldos.ShowDialog()

        If refazerSaldos = False Then
            RecalcularUltimoAnoOLD = False
            Exit Function
        End If

        ' The balance typed in the dialog becomes both the starting running balance and the value
        ' handed later to UpdateSaldoAnteriorAtual.
        dSaldoZero = CDec(frmRefazerSaldos.txtSaldoAnterior.Text)

        dblSaldoAnterior = dSaldoZero
        dblTotalDia = 0
        ' The chosen day falls back to strDia in four cases: the text does not parse, the mask
        ' holds only prompts and literals, ValidateText returns Nothing, or the date is later than
        ' the first book row's day. The mask format is switched to ExcludePromptAndLiterals only
        ' to test for empty input, then restored.
        Try
            strData = frmRefazerSaldos.txtDia.Text
            strDate = DateTime.Parse(strData)
            frmRefazerSaldos.txtDia.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
            If frmRefazerSaldos.txtDia.Text = "" Then
                frmRefazerSaldos.txtDia.Text = strDia
            End If
            frmRefazerSaldos.txtDia.TextMaskFormat = MaskFormat.IncludePromptAndLiterals
            If frmRefazerSaldos.txtDia.ValidateText() Is Nothing Then
                frmRefazerSaldos.txtDia.Text = strDia
            Else
                diaELivro = CType(dSetLivro.Tables(0).Rows(0).Item(1), String)
                dExistSaldo = CDate(diaELivro)
                dDataSelSaldo = DateValue(frmRefazerSaldos.txtDia.Text)
                If dDataSelSaldo > dExistSaldo Then
                    frmRefazerSaldos.txtDia.Text = strDia
                End If
            End If
        Catch ex As Exception
            frmRefazerSaldos.txtDia.Text = strDia
        End Try

        ' This day is passed on unchanged to UpdateSaldoAnteriorAtual for the matching day below.
        dSaldoExistente = CDate(frmRefazerSaldos.txtDia.Text)

        For indexLivro = 0 To dSetLivro.Tables(0).Rows.Count - 1      'Todos os dias do LivroCaixa.
            intIdLivro = CType(dSetLivro.Tables(0).Rows(indexLivro).Item(0), Integer)
            'Checando todas entradas e saidas para recalcular dia por dia
            strSelectEntradaSaida = "IdLivro = " & intIdLivro
            ' DataTable.Select returns every movement whose IdLivro equals this day's id, and an
            ' empty array when there are none.
            drEntradaSaida = dSetES.Tables(0).Select(strSelectEntradaSaida)

            dblTotalEntrada = 0
            dblTotalSaida = 0
            For indexEntradaSaida = 0 To drEntradaSaida.Length - 1       'Soma de tudo de um mesmo dia.
                ' Column 5 flags an entry (True) or an exit, and column 4 holds the amount. An
                ' amount that cannot be converted, such as DBNull, counts as 0.
                boolEsEntrada = CType(drEntradaSaida(indexEntradaSaida).Item(5), Boolean)
                If boolEsEntrada = True Then
                    Try
                        deciValEntrada = CType(drEntradaSaida(indexEntradaSaida).Item(4), Decimal)
                    Catch exEntrada
                        deciValEntrada = 0
                    End Try
                    dblTotalEntrada = dblTotalEntrada + deciValEntrada
                Else
                    Try
                        deciValSaida = CType(drEntradaSaida(indexEntradaSaida).Item(4), Decimal)
                    Catch exSaida
                        deciValSaida = 0
                    End Try
                    dblTotalSaida = dblTotalSaida + deciValSaida
                End If
            Next indexEntradaSaida

            'Montando Totalizadores 
            dblTotalDia = dblSaldoAnterior + dblTotalEntrada - dblTotalSaida
            intIdLivro = CType(dSetLivro.Tables(0).Rows(indexLivro).Item(0), Integer)
            If intIdLivro > intIdEntradaSaida Then
                boolLast = True
            End If
            ' The day is blanked when its running balance is exactly 0, even if it had movements.
            ' For example, opening 30, entries 0 and exits 30 gives 0, so the history is cleared
            ' and the amounts are set to DBNull.
            If dblTotalDia = 0 Or boolLast = True Then 'Não tem movimento no dia & não recalcular meses seguentes.
                dSetLivro.Tables(0).Rows(indexLivro).Item(2) = ""
                dSetLivro.Tables(0).Rows(indexLivro).Item(3) = System.DBNull.Value
                dSetLivro.Tables(0).Rows(indexLivro).Item(4) = System.DBNull.Value
                dSetLivro.Tables(0).Rows(indexLivro).Item(5) = System.DBNull.Value
            Else
                'Cálculo normal 
                'Conferindo o valor do saldo
                If dblTotalEntrada = 0 Then
                    ' A zero total is stored as DBNull rather than 0, so days without entries or
                    ' exits show empty cells.
                    dSetLivro.Tables(0).Rows(indexLivro).Item(3) = System.DBNull.Value
                Else
                    dSetLivro.Tables(0).Rows(indexLivro).Item(3) = dblTotalEntrada
                End If
                If dblTotalSaida = 0 Then
                    dSetLivro.Tables(0).Rows(indexLivro).Item(4) = System.DBNull.Value
                Else
                    dSetLivro.Tables(0).Rows(indexLivro).Item(4) = dblTotalSaida
                End If
                dSetLivro.Tables(0).Rows(indexLivro).Item(5) = dblTotalDia
            End If

            ' Each day's closing balance opens the next day. For example, opening 100, entries 50
            ' and exits 30 store 120, and the next day starts from 120.
            dblSaldoAnterior = dblTotalDia
            ' Only the day whose IdLivro equals the latest movement's id pushes its balance to the
            ' saldo table.
            If intIdEntradaSaida = intIdLivro Then
                diaLivro = CType(dSetLivro.Tables(0).Rows(indexLivro).Item(1), Date)
                UpdateSaldoAnteriorAtual(dSaldoExistente, dSaldoZero, diaLivro, dblTotalDia)
            End If
        Next indexLivro

        ' All day rows changed in memory are written back in one pass after the loop.
        UpdateLivro_com_dSetLivro()

        Return True
    End Function

#End Region 'Não usar - RecalcularUltimoAno

#End Region ' RECALCULAR

#Region "ATUALIZAR Movimento Inicial"

    ''' <summary>
    ''' Writes one day's entry, exit and balance straight to the database for the row at intIdLivro.
    ''' The opening balance is the closing saldo of the year before diaSelGridLivro.
    ''' decSaldoAnterior is the form-level field here, so other methods also see the value left in
    ''' it.
    ''' </summary>
    Private Sub UpdateLivro_MovimentoInicial(ByVal decEntrada As Decimal, ByVal decSaida As Decimal)
        Dim strSQL As String
        Dim dSetCommand As OleDbCommand
        Dim dSetTransaction As OleDbTransaction
        Dim intResultado As Integer
        Dim decSaldo, dblSaldoAnterior As Decimal
        Dim intAnoSaldoAnterior As Integer
        Dim myBool As Boolean

        'Usado para atualizar o SALDO com o último saldo
        intAnoSaldoAnterior = diaSelGridLivro.Year
        intAnoSaldoAnterior = intAnoSaldoAnterior - 1
        myBool = GetSaldoDaTabelaSaldo(intAnoSaldoAnterior)
        If myBool = True Then
            ' A DBNull or Nothing balance in column 2 is treated as 0.
            If dSetSaldoAnterior.Tables(0).Rows(0)(2) Is System.DBNull.Value Then
                decSaldoAnterior = 0
            ElseIf dSetSaldoAnterior.Tables(0).Rows(0)(2) Is Nothing Then
                decSaldoAnterior = 0
            Else
                decSaldoAnterior = dSetSaldoAnterior.Tables(0).Rows(0)(2)
            End If
        Else
            MsgBox("O banco de dados parece estar com problemas. Verifique a validade dos saldos. Veja na Ajuda como recuperar sua base de dados.", MsgBoxStyle.Information, "ERRO...")
            decSaldoAnterior = 0
        End If
        strSQL = "UPDATE "
        strSQL &= strLivroVersao
        ' OleDb binds parameters by position, not by name, so the Parameters.Add calls must follow
        ' this order: historico, entrada, saida, saldo, then IdLivro.
        strSQL &= " SET historico=parHistorico, entrada=parEntrada, saida=parSaida,saldo=parSaldo WHERE IdLivro=parIdLivro"
        dSetCommand = New OleDbCommand(strSQL, myConexao)

        ' Zero entry and zero exit mean the day is cancelled: the history becomes empty, the
        ' amounts become DBNull, and the balance passed on is just the opening balance.
        If decEntrada = 0 And decSaida = 0 Then   'Cancela o que foi gravado antes
            dSetCommand.Parameters.Add("parHistorico", OleDbType.Char, 1).Value = ""
            dSetCommand.Parameters.Add("parEntrada", OleDbType.Double).Value = System.DBNull.Value
            dSetCommand.Parameters.Add("parSaida", OleDbType.Double).Value = System.DBNull.Value
            dSetCommand.Parameters.Add("parSaldo", OleDbType.Double).Value = System.DBNull.Value
            decSaldo = decSaldoAnterior
        Else
            dSetCommand.Parameters.Add("parHistorico", OleDbType.Char, 25).Value = Trim(txtHistoricoLivro.Text)
            If decEntrada = 0 Then
                dSetCommand.Parameters.Add("parEntrada", OleDbType.Double).Value = System.DBNull.Value
            Else
                dSetCommand.Parameters.Add("parEntrada", OleDbType.Double).Value = decEntrada
            End If
            If decSaida = 0 Then
                dSetCommand.Parameters.Add("parSaida", OleDbType.Double).Value = System.DBNull.Value
            Else
                dSetCommand.Parameters.Add("parSaida", OleDbType.Double).Value = decSaida
            End If
            ' For example, opening 1000, entry 200 and exit 50 store 1150, and that value is then
            ' sent to UpdateSaldoAtual.
            decSaldo = decSaldoAnterior + decEntrada - decSaida
            dSetCommand.Parameters.Add("parSaldo", OleDbType.Double).Value = decSaldo
        End If
        ' intIdLivro is the form-level id of the edited day, so it must already point at that row
        ' before this method is called.
        dSetCommand.Parameters.Add("parIdLivro", OleDbType.Numeric).Value = intIdLivro

        Try
            myConexao.Open()
            intResultado = dSetCommand.ExecuteNonQuery()
            ' Zero affected rows means no row matched the IdLivro. Exit Sub still runs Finally,
            ' which closes the connection and resets the cursor, but UpdateSaldoAtual is skipped.
            If intResultado <= 0 Then
                MsgBox("ERRO - LivroCaixa NÃO foi atualizado." & vbNewLine & _
                "Tente novamente. Persistindo o erro veja na -Ajuda/Restaurar Banco de Dados- como proceder.", MsgBoxStyle.Information, "ERRO no banco de dados...")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("ERRO - LivroCaixa NÃO foi atualizado." & vbNewLine & _
            "O sistema retornou: -AtualizarLivro- " & ex.Message & vbNewLine & _
            "Tente novamente. Persistindo o erro veja na -Ajuda/Restaurar Banco de Dados- como proceder.", MsgBoxStyle.Information, "ERRO no banco de dados...")
            Exit Sub
        Finally
            myConexao.Close()
            Cursor.Current = Cursors.Default
        End Try
        ' This call is reached only after a successful update, so the saved balance follows the
        ' book row.
        UpdateSaldoAtual(diaSelGridLivro, decSaldo)
    End Sub

    ''' <summary>
    ''' Works only on dSetLivro in memory. It starts from the saldo of the row dated diaLastSaldo,
    ''' carries that balance forward, and applies the new movement on diaSelGridLivro. Only
    ''' UpdateSaldoAtual reaches the database here.
    ''' </summary>
    Private Sub UpdateSetLivro_LastSaldoToSaldoCurrent(ByVal decEntrada As Decimal, ByVal decSaida As Decimal, ByVal diaLastSaldo As Date)
        Dim rowIndex, rowindexUpdate, rowindexCurrent, rowindexLast As Integer
        Dim myDate As Date
        Dim decSaldoAtual As Decimal

        'Encontrar o último saldo e entradas
        rowindexLast = dSetLivro.Tables(0).Rows.Count
        ' If no row matches diaLastSaldo, rowindexCurrent stays 0 and decSaldoAnterior keeps
        ' whatever value the field already held.
        For rowIndex = 0 To rowindexLast - 1
            myDate = CType(dSetLivro.Tables(0).Rows(rowIndex)(1), Date)
            If myDate = diaLastSaldo Then
                rowindexCurrent = rowIndex
                If dSetLivro.Tables(0).Rows(rowIndex)(5) Is System.DBNull.Value Then
                    decSaldoAnterior = 0
                Else
                    decSaldoAnterior = CType(dSetLivro.Tables(0).Rows(rowIndex)(5), Decimal)
                End If
                Exit For
            End If
        Next

        'Recalcular do último saldo para o saldo corrente
        If decEntrada = 0 And decSaida = 0 Then
            ' In the clearing case, every row after the last-saldo day up to the end of the table
            ' is blanked, and the last-saldo day keeps the balance.
            For rowindexUpdate = rowindexCurrent + 1 To rowindexLast - 1
                dSetLivro.Tables(0).Rows(rowindexUpdate)(3) = System.DBNull.Value
                dSetLivro.Tables(0).Rows(rowindexUpdate)(4) = System.DBNull.Value
                dSetLivro.Tables(0).Rows(rowindexUpdate)(5) = System.DBNull.Value
                dSetLivro.Tables(0).Rows(rowindexUpdate)(2) = ""
            Next
            UpdateSaldoAtual(diaLastSaldo, decSaldoAnterior)
        Else
            ' Rows between the last-saldo day and the selected day receive the carried balance.
            ' The loop stops at the selected day. For example, saldo 500, two rows later an entry
            ' of 100: the middle row gets 500, the selected day gets 600, and UpdateSaldoAtual
            ' receives 600.
            For rowindexUpdate = rowindexCurrent + 1 To rowindexLast - 1
                myDate = CType(dSetLivro.Tables(0).Rows(rowindexUpdate)(1), Date)
                If myDate = diaSelGridLivro Then
                    dSetLivro.Tables(0).Rows(rowindexUpdate)(2) = Trim(txtHistoricoLivro.Text)
                    If decEntrada = 0 Then
                        dSetLivro.Tables(0).Rows(rowindexUpdate)(3) = System.DBNull.Value
                    Else
                        dSetLivro.Tables(0).Rows(rowindexUpdate)(3) = decEntrada
                    End If
                    If decSaida = 0 Then
                        dSetLivro.Tables(0).Rows(rowindexUpdate)(4) = System.DBNull.Value
                    Else
                        dSetLivro.Tables(0).Rows(rowindexUpdate)(4) = decSaida
                    End If
                    dSetLivro.Tables(0).Rows(rowindexUpdate)(5) = decSaldoAnterior + decEntrada - decSaida
                    Exit For
                Else
                    dSetLivro.Tables(0).Rows(rowindexUpdate)(5) = decSaldoAnterior
                End If
            Next
            decSaldoAtual = decSaldoAnterior + decEntrada - decSaida

            UpdateSaldoAtual(diaSelGridLivro, decSaldoAtual)
        End If
    End Sub

    ''' <summary>
    ''' Edits the row that is itself the last-saldo day, in memory only, and then reports the
    ''' resulting balance and its day through UpdateSaldoAtual.
    ''' </summary>
    Private Sub UpdateSetLivro_RowLastSaldoEditada(ByVal dblEntrada As Decimal, ByVal dblSaida As Decimal, ByVal diaLastSaldo As Date)
        Dim rowIndex, rowindexCurrent, rowindexLast, rowLastSaldo As Integer
        Dim myDate As Date
        Dim decSaldoAtual, decSaldoMovel As Decimal
        Dim diaSaldoMovel As Date

        decSaldoMovel = 0
        rowLastSaldo = 0
        ' In the clearing case, the rows before diaLastSaldo are scanned, and the last one with
        ' any non-zero entry or exit becomes the new current day and balance.
        If dblEntrada = 0 And dblSaida = 0 Then
            rowindexLast = dSetLivro.Tables(0).Rows.Count
            Dim dblLivroEntrada, dblLivroSaida, decLivroSaldo As Decimal
            For rowIndex = 0 To rowindexLast - 1
                'Encontrar o último saldo e entradas
                myDate = CType(dSetLivro.Tables(0).Rows(rowIndex)(1), Date)
                If myDate = diaLastSaldo Then
                    rowindexCurrent = rowIndex
                    Exit For
                End If
                If dSetLivro.Tables(0).Rows(rowIndex)(3) Is System.DBNull.Value Then
                    dblLivroEntrada = 0
                ElseIf dSetLivro.Tables(0).Rows(rowIndex)(3) Is Nothing Then
                    dblLivroEntrada = 0
                Else
                    dblLivroEntrada = CType(dSetLivro.Tables(0).Rows(rowIndex)(3), Decimal)
                End If
                If dSetLivro.Tables(0).Rows(rowIndex)(4) Is System.DBNull.Value Then
                    dblLivroSaida = 0
                ElseIf dSetLivro.Tables(0).Rows(rowIndex)(4) Is Nothing Then
                    dblLivroSaida = 0
                Else
                    dblLivroSaida = CType(dSetLivro.Tables(0).Rows(rowIndex)(4), Decimal)
                End If

                If dblLivroEntrada <> 0 Or dblLivroSaida <> 0 Then
                    decSaldoMovel = CType(dSetLivro.Tables(0).Rows(rowIndex)(5), Decimal)
                    rowLastSaldo = rowIndex
                    diaSaldoMovel = CType(dSetLivro.Tables(0).Rows(rowIndex)(1), Date)
                    decSaldoAtual = decSaldoMovel
                End If
            Next

            ' Rows after that movement day, up to and including the edited day, are blanked. If no
            ' earlier row moved, rowLastSaldo stays 0, blanking starts at row 1, and the day and
            ' balance keep their defaults (the Date default and 0).
            For rowIndex = rowLastSaldo + 1 To rowindexCurrent
                dSetLivro.Tables(0).Rows(rowIndex)(3) = System.DBNull.Value
                dSetLivro.Tables(0).Rows(rowIndex)(4) = System.DBNull.Value
                dSetLivro.Tables(0).Rows(rowIndex)(5) = System.DBNull.Value
                dSetLivro.Tables(0).Rows(rowIndex)(2) = ""
            Next
        Else
            rowindexLast = dSetLivro.Tables(0).Rows.Count
            For rowIndex = 0 To rowindexLast - 1
                'Encontrar o último saldo e entradas
                myDate = CType(dSetLivro.Tables(0).Rows(rowIndex)(1), Date)
                If myDate = diaLastSaldo Then
                    ' The opening balance is read from the previous row, so the edited day must
                    ' not be the first row of the table.
                    If dSetLivro.Tables(0).Rows(rowIndex - 1)(5) Is System.DBNull.Value Then
                        decSaldoAnterior = 0
                    Else
                        decSaldoAnterior = CType(dSetLivro.Tables(0).Rows(rowIndex - 1)(5), Decimal)
                    End If
                    If dblEntrada = 0 Then
                        dSetLivro.Tables(0).Rows(rowIndex)(3) = System.DBNull.Value
                    Else
                        dSetLivro.Tables(0).Rows(rowIndex)(3) = dblEntrada
                    End If
                    If dblSaida = 0 Then
                        dSetLivro.Tables(0).Rows(rowIndex)(4) = System.DBNull.Value
                    Else
                        dSetLivro.Tables(0).Rows(rowIndex)(4) = dblSaida
                    End If
                    ' For example, a previous row saldo of 800, entry 0 and exit 120 give 680, and
                    ' that is also the value reported below.
                    dSetLivro.Tables(0).Rows(rowIndex)(5) = decSaldoAnterior + dblEntrada - dblSaida
                    decSaldoAtual = decSaldoAnterior + dblEntrada - dblSaida
                    diaSaldoMovel = myDate
                    Exit For
                End If
            Next
        End If

        ' Both branches end here with the day and balance that they last set.
        UpdateSaldoAtual(diaSaldoMovel, decSaldoAtual)
    End Sub

#End Region

    ''' <summary>
    ''' Chamado por frmHistorico2 depois de incluir, renomear ou excluir um histórico: relê
    ''' dSetHistoricoE/S e refaz cmbHistoricoE/S como DetalhesRowSelecionadaGridLivro.
    ''' </summary>
    Friend Sub PreencherCmbHistorico()
        Dim strChecar As String

        Preencher_dSetHistoricoE()
        cmbHistoricoE.Items.Clear()
        For i As Integer = 0 To dSetHistoricoE.Tables(0).Rows.Count - 1
            ' Convert.ToString turns DBNull into an empty string. Items are added in table order,
            ' so combo index i matches row i.
            strChecar = Trim(Convert.ToString(dSetHistoricoE.Tables(0).Rows(i).Item(2)))
            cmbHistoricoE.Items.Add(strChecar)
        Next i

        Preencher_dSetHistoricoS()
        cmbHistoricoS.Items.Clear()
        For i As Integer = 0 To dSetHistoricoS.Tables(0).Rows.Count - 1
            strChecar = Trim(Convert.ToString(dSetHistoricoS.Tables(0).Rows(i).Item(2)))
            cmbHistoricoS.Items.Add(strChecar)
        Next i
    End Sub

    Private Sub mnuEmpresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEmpresa.Click
        frmEmpresa.ShowDialog()
    End Sub

    ''' <summary>
    ''' The person data and combos are refilled whatever the dialog returns, so edits made in it
    ''' appear at once.
    ''' </summary>
    Private Sub mnuCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCliente.Click, tstPessoa.Click
        frmPessoa.ShowDialog()
        Preencher_dSetPessoa()
        PreencherComboPessoa()
    End Sub

    ''' <summary>
    ''' Só inclui (apenasInsPessoa); gravado o cliente, frmPessoa fecha com OK e o cliente novo, o de
    ''' maior IdPessoa, fica escolhido no cmbPessoa desta aba.
    ''' </summary>
    Private Sub picPessoaE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPessoaE.Click, picPessoaS.Click
        ' One handler serves both tabs, and the sender decides which combo receives the selection.
        Dim cmbPessoa As ComboBox = cmbPessoaE
        If sender Is picPessoaS Then cmbPessoa = cmbPessoaS
        ' The flag is set before the dialog opens and is not reset in this method.
        apenasInsPessoa = True
        Dim resPessoa As DialogResult = frmPessoa.ShowDialog()
        Preencher_dSetPessoa()
        PreencherComboPessoa()
        If resPessoa <> DialogResult.OK Then Exit Sub
        Dim intNova As Integer = 0
        ' This finds the row with the largest id in column 0. For example, ids 3, 7 and 5 give
        ' intNova = 1. The combo index is set from this row position, which assumes the combo
        ' lists persons in dSetPessoa row order.
        For i As Integer = 1 To dSetPessoa.Tables(0).Rows.Count - 1
            If CInt(dSetPessoa.Tables(0).Rows(i).Item(0)) > CInt(dSetPessoa.Tables(0).Rows(intNova).Item(0)) Then intNova = i
        Next i
        cmbPessoa.SelectedIndex = intNova
    End Sub

End Class
