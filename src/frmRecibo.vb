' Builds payment receipts from the month's income or expense entries. Preencher_dSetReciboES loads
' both entry kinds from Firebird for the shared year and month, and the radio buttons decide which
' one is bound to dGridRecibo. Selecting rows, or typing free text in manual mode, drives the
' subtotal, discount and total fields. Emitting checks the inputs, saves the issuer and place to
' recibo.xml beside the executable, then fills arrRecibo, dSetRelatorio, dSetTotais and
' reportIndex before opening frmRelatorio modally. Option Compare Text makes the `=` string tests
' below, such as `rb.Name = "rdEntrada"`, case-insensitive.
Option Compare Text
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Reporting.WinForms
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports FirebirdSql.Data.FirebirdClient

Public Class frmRecibo
    ''' <summary>
    ''' Filled only by Movimento_VendaOuPagamento through the OleDb connection. Its rows are cleared
    ''' before each refill, so repeated loads replace the previous result rather than adding to it.
    ''' </summary>
    Public dSetEntradaOuSaida As New DataSet
    ''' <summary>
    ''' Holds the single-row table read from or written to recibo.xml. Column 0 is the issuer name
    ''' and column 1 is the place. SaveReciboXML writes back only when exactly one row is present.
    ''' </summary>
    Public dSetReciboXml As New DataSet
    ''' <summary>
    ''' Set by LerReciboXML, which falls back to the text "Cidade-Estado, " when the file is missing
    ''' or unreadable. The caller copies it into txtLocal after each read.
    ''' </summary>
    Public strLocal As String
    ''' <summary>
    ''' Filled by LerReciboXML from column 0 of the XML table, or set to its placeholder text when
    ''' no file can be read.
    ''' </summary>
    Public strEmitente As String
    Public strNomePessoa As String
    Public strCpfPessoa As String
    'Funcao para possibilitar usar a tecla TAB
    Public nonNumberEntered As Boolean
    ''' <summary>
    ''' Replaces the form's Tab handling with a fixed chain: payer, payer CPF, note, place, date,
    ''' issuer, issuer CPF, then the emit button. Tab on the button clicks it. Returning True marks
    ''' the key as consumed. Controls outside the chain fall through to the base behaviour. The
    ''' forward flag is not consulted for the chained controls, so Shift+Tab moves along the same
    ''' chain.
    ''' </summary>
    Protected Overrides Function ProcessTabKey( _
        ByVal forward As Boolean) As Boolean
        If Me.txtRecebiDe.Focused = True Then
            Me.txtCpfRecebiDe.Focus()
            Return True
        ElseIf Me.txtCpfRecebiDe.Focused Then
            Me.txtObs.Focus()
            Return True
        ElseIf Me.txtObs.Focused Then
            Me.txtLocal.Focus()
            Return True
        ElseIf Me.txtLocal.Focused Then
            Me.txtDia.Focus()
            Return True
        ElseIf Me.txtDia.Focused Then
            Me.txtNomeEmitente.Focus()
            Return True
        ElseIf Me.txtNomeEmitente.Focused Then
            Me.txtCpfEmitente.Focus()
            Return True
        ElseIf Me.txtCpfEmitente.Focused Then
            Me.btnEmitirRecibo.Focus()
            Return True
        ElseIf Me.btnEmitirRecibo.Focused Then
            ' Tab on the focused button issues the receipt, so it goes through all the checks in
            ' btnEmitir_Click.
            Me.btnEmitirRecibo.PerformClick()
            Return True
        End If
        Return MyBase.ProcessTabKey(forward)
    End Function
    ''' <summary>
    ''' Disposes the form as it closes, which also releases its controls and bound grid.
    ''' </summary>
    Private Sub frmRecibo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Loads both datasets first and stops at once if the database query fails, leaving the
    ''' controls as designed. Otherwise it shows the month, starts in income mode with the grid
    ''' visible, reads the saved issuer and place, and resets the receipt fields.
    ''' </summary>
    Private Sub frmRecibo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Preencher_dSetReciboES() Then
            Exit Sub
        End If
        ' arrNomeMes is indexed from zero, so month 1 reads index 0 and month 12 reads index 11.
        ' The year follows after a slash.
        lblMesAno.Text = arrNomeMes(mesSelecionado - 1) + "/" + CStr(anoSelecionado)
        ' Setting Checked in code does not raise the Click event, so rdEntrada_Click does not run
        ' here. For that reason the income table is bound directly below.
        rdEntrada.Checked = True
        rchRecibo.Visible = False
        dGridRecibo.Visible = True
        dGridRecibo.Dock = DockStyle.Fill
        ' Binds only when income rows exist. With an empty month the grid stays without a data
        ' source.
        If dSetReciboEntrada.Tables(0).Rows.Count > 0 Then
            dGridRecibo.DataSource = dSetReciboEntrada.Tables(0)
            ConfigurarGridRecibo()
            ' Binding selects a first row by default. Clearing it raises SelectionChanged, which
            ' zeroes the totals and disables the emit button until the user picks rows.
            dGridRecibo.ClearSelection()
        End If

        ' Must run before strLocal is copied, because LerReciboXML is what sets strLocal.
        LerReciboXML()
        txtLocal.Text = strLocal

        ' Runs last so the issuer and payer fields match the radio button just checked, and the
        ' money fields start at "0,00".
        Preencher_DadosDoRecibo()
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only if called. It reads the XML, formats the grid, clears
    ''' the selection and scrolls to the last row before resetting the fields.
    ''' </summary>
    Private Sub frmRecibo_Load_OLD(ByVal sender As Object, ByVal e As System.EventArgs)
        LerReciboXML()
        txtLocal.Text = strLocal
        ConfigurarGridRecibo()
        dGridRecibo.ClearSelection()
        If dGridRecibo.Rows.Count > 0 Then
            ' Puts the last row at the top of the visible area. The guard avoids an invalid index
            ' on an empty grid.
            dGridRecibo.FirstDisplayedScrollingRowIndex = dGridRecibo.RowCount - 1
        End If

        Preencher_DadosDoRecibo()

        Dim t As DateTime = Now
    End Sub
    ''' <summary>
    ''' Queries NewMovimento through OleDb and binds the result to the grid. The query returns five
    ''' columns: day, history, unit value, quantity and a column aliased Total.
    ''' ConfigurarGridRecibo_OLD looks up that Total column by name.
    ''' </summary>
    Private Sub Movimento_VendaOuPagamento()    'Selecionar os registros do banco para emitir relatório
        ' Clearing only the rows keeps the table schema. Fill then adds the new result to the same
        ' table instead of appending to the old rows.
        If dSetEntradaOuSaida.Tables.Count > 0 Then
            If dSetEntradaOuSaida.Tables(0).Rows.Count > 0 Then
                dSetEntradaOuSaida.Tables(0).Rows.Clear()
            End If
        End If
        Dim str As String = String.Empty
        If str = "A" Then
            str = "SELECT "
            str += "DiaMovimento, "
            str += "Historico, "
            str += "CASE WHEN (Venda > 0 AND Quantidade > 1) THEN Venda/Quantidade ELSE NULL END  AS ValorUnidade, "
            str += "Quantidade,  "
            str += "Venda AS Total "
            str += "FROM  NewMovimento  "
            str += "WHERE  IdCliente = @IdCliente AND Venda>0 "
            str += "ORDER BY DiaMovimento, IdMovimento"
        Else
            str = "SELECT "
            str += "DiaMovimento, "
            str += "Historico, "
            ' The unit value is derived only when more than one unit was paid. For example,
            ' Pagamento 30 with Quantidade 3 gives 10, while Quantidade 1 gives NULL, which the
            ' grid shows as blank.
            str += "CASE WHEN (Pagamento > 0 AND Quantidade > 1) THEN Pagamento/Quantidade ELSE NULL END  AS ValorUnidade, "
            str += "Quantidade,  "
            str += "Pagamento AS Total "
            str += "FROM  NewMovimento  "
            str += "WHERE  IdCliente = @IdCliente AND Pagamento>0 "
            str += "ORDER BY DiaMovimento, IdMovimento"
        End If


        Dim myCommando As New OleDbCommand(str, myConexao)
        myCommando.Parameters.Add("@IdCliente", OleDbType.Numeric).Value = 222
        ' Finally runs even after the Return in Catch, so the connection is always closed and the
        ' cursor restored. The grid is bound only when Fill succeeded.
        Try
            myConexao.Open()
            objAdaptador.SelectCommand = myCommando
            objAdaptador.Fill(dSetEntradaOuSaida) 'preenche o dataset com o resultado do select
        Catch ex As Exception
            MsgBox("ERRO ao acessar o banco de dados." + vbCrLf + "O sistema retornou: -frmRecibo- " + ex.Message, MsgBoxStyle.Critical, "Sem acesso...")
            Return
        Finally
            myConexao.Close()
            Cursor.Current = Cursors.Default
        End Try
        dGridRecibo.DataSource = dSetEntradaOuSaida.Tables(0)

        ConfigurarGridRecibo()
    End Sub
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Recomputes on every selection change. CalcularTotal2 writes the subtotal into all three
    ''' amount fields, and Calcular_Desconto_Total then overwrites lblTotal with the subtotal minus
    ''' the discount. That order must stay, or the discount would be lost.
    ''' </summary>
    Private Sub dGridRecibo_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dGridRecibo.SelectionChanged
        If dGridRecibo.SelectedRows.Count > 0 Then
            btnEmitirRecibo.Enabled = True
        End If
        CalcularTotal2()
        Calcular_Desconto_Total()
    End Sub
    ''' <summary>
    ''' Sums column 2 (Valor) over the selected rows, parsing each cell's formatted text with the
    ''' current culture. This is the same culture Format used to render the cell, so group
    ''' separators parse back. For example, selected cells "100,00" and "1.250,50" give 1.350,50
    ''' under a comma-decimal culture.
    ''' </summary>
    Private Sub CalcularTotal2()
        Dim count As Integer = 0
        Dim i As Integer
        Dim num As Double = 0
        Dim cont As Integer

        count = 0
        count = dGridRecibo.Rows.GetRowCount(DataGridViewElementStates.Selected)
        ' With nothing selected, the amounts go to zero and the discount is emptied. The emptied
        ' discount fires txtDesconto_TextChanged, which copies the zero subtotal into lblTotal.
        If count = 0 Then
            txtSubTotal.Text = "0,00"
            lblSubTotal.Text = "0,00"
            lblTotal.Text = "0,00"
            txtDesconto.Text = ""
            btnEmitirRecibo.Enabled = False
        Else
            btnEmitirRecibo.Enabled = True
            num = 0
            For cont = 0 To count - 1
                i = 0
                ' SelectedRows is in selection order, not grid order. Only the sum is built here,
                ' so the order does not matter.
                i = dGridRecibo.SelectedRows.Item(cont).Index
                Try
                    Dim valorTotal As Double = 0
                    ' A blank cell, which ConfigurarGridRecibo renders for NULL values, fails
                    ' TryParse and leaves valorTotal at 0, so that row adds nothing.
                    Double.TryParse(dGridRecibo.Rows(i).Cells(2).FormattedValue.ToString, valorTotal)
                    num += valorTotal
                Catch ex As Exception

                End Try
            Next
            ' All three displays show the raw subtotal. The discount is applied afterwards by
            ' Calcular_Desconto_Total.
            lblSubTotal.Text = Format(num, "###,###,##0.00")
            txtSubTotal.Text = Format(num, "###,###,##0.00")
            lblTotal.Text = Format(num, "###,###,##0.00")
        End If
    End Sub
    ''' <summary>
    ''' Computes a net amount for a five-column layout: column 3 is added and column 4 subtracted
    ''' per selected row. For example, a row with 50 in column 3 and 20 in column 4 adds 30.
    ''' Unparseable cells count as 0.
    ''' </summary>
    Private Sub CalcularTotal2_OLD2()
        Dim Count As Integer = 0
        Dim Num As Double = 0
        Dim i As Integer
        Dim cont As Integer

        Num = 0
        Count = 0
        Count = dGridRecibo.Rows.GetRowCount(DataGridViewElementStates.Selected)
        If Count = 0 Then
            txtSubTotal.Text = "0,00"
            lblTotal.Text = "0,00"
            txtDesconto.Text = ""
            btnEmitirRecibo.Enabled = False
        Else
            btnEmitirRecibo.Enabled = True
            Num = 0
            For cont = 0 To Count - 1
                i = 0
                i = dGridRecibo.SelectedRows.Item(cont).Index
                Try
                    Dim vendas As Double = 0
                    Dim pagtos As Double = 0
                    Double.TryParse(dGridRecibo.Rows(i).Cells(3).FormattedValue.ToString, vendas)
                    Num += vendas
                    Double.TryParse(dGridRecibo.Rows(i).Cells(4).FormattedValue.ToString, pagtos)
                    Num -= pagtos
                Catch ex As Exception

                End Try
            Next
            txtSubTotal.Text = Format(Num, "###,###,##0.00")
            lblTotal.Text = Format(Num, "###,###,##0.00")
        End If
    End Sub
    ''' <summary>
    ''' Does the same net sum in Decimal, using Convert.ToDecimal. A blank cell throws and the
    ''' exception is swallowed. If column 3 fails, that row's column 4 is skipped too; if only
    ''' column 4 fails, the row's column 3 amount is kept.
    ''' </summary>
    Private Sub CalcularTotal2_OLD()
        Dim Count As Integer = 0
        Dim Num As Decimal
        Dim i As Integer
        Dim cont As Integer

        Num = 0
        Count = 0
        Count = dGridRecibo.Rows.GetRowCount(DataGridViewElementStates.Selected)
        If Count = 0 Then
            txtSubTotal.Text = "0,00"
            lblTotal.Text = "0,00"
            txtDesconto.Text = ""
            btnEmitirRecibo.Enabled = False
        Else
            btnEmitirRecibo.Enabled = True
            Num = 0
            For cont = 0 To Count - 1
                i = 0
                i = dGridRecibo.SelectedRows.Item(cont).Index
                Try
                    Num += System.Convert.ToDecimal(dGridRecibo.Rows(i).Cells(3).FormattedValue)
                    Num -= System.Convert.ToDecimal(dGridRecibo.Rows(i).Cells(4).FormattedValue)
                Catch ex As Exception

                End Try
            Next
            txtSubTotal.Text = Format(Num, "###,###,##0.00")
            lblTotal.Text = Format(Num, "###,###,##0.00")
        End If
    End Sub
    ''' <summary>
    ''' Formats the three-column Dia/Historico/Valor shape returned by Preencher_dSetReciboES.
    ''' Widths are fractions of the grid width: 0.12 + 0.6 + 0.15 = 0.87, leaving the rest for the
    ''' row header and scrollbar. A 1000-pixel grid gives columns of 120, 600 and 150 pixels. It
    ''' runs only when rows exist; otherwise the headers keep the query's column names.
    ''' </summary>
    Private Sub ConfigurarGridRecibo()
        If dGridRecibo.Rows.Count > 0 Then
            dGridRecibo.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke

            With dGridRecibo.Columns(0)     '=====coluna data-----
                .HeaderText = "DIA"
                .Width = Convert.ToInt32(0.12 * dGridRecibo.Width)
                .DefaultCellStyle.Format = "dd/MM/yyyy"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            With dGridRecibo.Columns(1)
                .HeaderText = "HISTÓRICO"
                .Width = Convert.ToInt32(0.6 * dGridRecibo.Width)
            End With

            With dGridRecibo.Columns(2) 'Valor
                .HeaderText = "VALOR"
                .Width = Convert.ToInt32(0.15 * dGridRecibo.Width)
                .DefaultCellStyle.Format = "###,###,##0.00"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ' NULL amounts show as blank. Their FormattedValue is then empty text, which
                ' CalcularTotal2 counts as zero.
                .DefaultCellStyle.NullValue = ""
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End With

        End If
    End Sub
    ''' <summary>
    ''' Formats a five-column layout with two history columns and separate entry and exit amounts.
    ''' The widths add up to 0.96 of the grid width.
    ''' </summary>
    Private Sub ConfigurarGridRecibo_OLD2()
        If dGridRecibo.Rows.Count > 0 Then
            dGridRecibo.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke

            With dGridRecibo.Columns(0)     '=====coluna data-----
                .HeaderText = "DIA"
                .Width = Convert.ToInt32(0.12 * dGridRecibo.Width)
                .DefaultCellStyle.Format = "dd/MM/yyyy"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            With dGridRecibo.Columns(1)
                .HeaderText = "HISTÓRICO"
                .Width = Convert.ToInt32(0.25 * dGridRecibo.Width)
            End With
            With dGridRecibo.Columns(2)
                .HeaderText = "HISTÓRICO COMPLEMENTAR"
                .Width = Convert.ToInt32(0.35 * dGridRecibo.Width)
            End With
            With dGridRecibo.Columns(3) 'Entrada
                .HeaderText = "ENTRADA"
                .Width = Convert.ToInt32(0.12 * dGridRecibo.Width)
                .DefaultCellStyle.Format = "###,###,##0.00"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.NullValue = ""
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With dGridRecibo.Columns(4)
                .HeaderText = "SAÍDA" 'Saida
                .Width = Convert.ToInt32(0.12 * dGridRecibo.Width)
                .DefaultCellStyle.Format = "###,###,##0.00"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.NullValue = ""
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
        End If
    End Sub
    ''' <summary>
    ''' Formats a layout with unit value, quantity and a column found by the name "Total", matching
    ''' the alias in Movimento_VendaOuPagamento. Sorting is turned off on the first five columns, so
    ''' header clicks cannot reorder the rows away from the query's day order.
    ''' </summary>
    Private Sub ConfigurarGridRecibo_OLD()
        If dGridRecibo.Rows.Count > 0 Then
            dGridRecibo.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke

            With dGridRecibo.Columns(0)     '=====coluna data-----
                .HeaderText = "DIA"
                .Width = Convert.ToInt32(0.13 * dGridRecibo.Width)
                .DefaultCellStyle.Format = "dd/MM/yyyy"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            With dGridRecibo.Columns(1)
                .HeaderText = "HISTÓRICO"
                .Width = Convert.ToInt32(0.43 * dGridRecibo.Width)
            End With
            With dGridRecibo.Columns(2)
                .HeaderText = "HISTÓRICO COMPLEMENTAR"
                .Width = Convert.ToInt32(0.43 * dGridRecibo.Width)
            End With
            With dGridRecibo.Columns(2) 'Valor unitário
                .HeaderText = "UNID($)"
                .Width = Convert.ToInt32(0.12 * dGridRecibo.Width)
                .DefaultCellStyle.Format = "###,###,##0.00"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.NullValue = ""
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With dGridRecibo.Columns(3)
                .HeaderText = "QUANTIDADE"
                .Width = Convert.ToInt32(0.09 * dGridRecibo.Width)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            With dGridRecibo.Columns("Total")
                .HeaderText = "TOTAL"
                .Width = Convert.ToInt32(0.18 * dGridRecibo.Width)
                .DefaultCellStyle.Format = "###,###,##0.00"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            With dGridRecibo
                .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable
            End With
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause. When called, it reloads the OleDb result, clears the selection and
    ''' scrolls to the last row.
    ''' </summary>
    Private Sub rdVenda_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Movimento_VendaOuPagamento()
        dGridRecibo.ClearSelection() 'Desmarcar seleção do datagrid
        If dGridRecibo.Rows.Count > 0 Then
            dGridRecibo.FirstDisplayedScrollingRowIndex = dGridRecibo.RowCount - 1
        End If
    End Sub
    ''' <summary>
    ''' Loads the issuer and place from recibo.xml next to the executable. The defaults are set
    ''' first so they survive a missing or broken file. If the file is missing, or reading it fails,
    ''' a one-row table holding the defaults is built and written out. The next call can then read
    ''' it.
    ''' </summary>
    Private Sub LerReciboXML() 'Testado
        strEmitente = "emitente..."
        strLocal = "Cidade-Estado, "
        Dim criarDoZero As Boolean
        Dim diretorio As String = Application.StartupPath
        ' Windows file APIs accept "/" as a separator, so appending "/recibo.xml" to StartupPath
        ' gives a valid path.
        Dim docXml As String = diretorio + "/recibo.xml"
        Dim file As New FileInfo(docXml)

        ' Dropping the existing tables keeps ReadXml from merging the file into a previous read.
        If dSetReciboXml.Tables.Count > 0 Then
            dSetReciboXml.Tables.Clear()
        End If
        If Not file.Exists Then
            criarDoZero = True
        Else
            Try
                ' A file whose table has no rows makes Rows(0) throw. The Catch then rebuilds the
                ' file as if it were missing.
                dSetReciboXml.ReadXml(docXml)
                strEmitente = dSetReciboXml.Tables(0).Rows(0).Item(0).ToString
                strLocal = dSetReciboXml.Tables(0).Rows(0).Item(1).ToString
            Catch ex As Exception
                ' The table read from the file is dropped, so the new one below is Tables(0).
                dSetReciboXml.Tables.Clear()
                criarDoZero = True
            End Try
        End If
        If criarDoZero Then
            ' > Criar a DataTable.
            Dim dtTable As DataTable
            dtTable = New DataTable
            dSetReciboXml.Tables.Add(dtTable)

            ' > Criar as colunas.
            Dim dtColumn As DataColumn
            dtColumn = New DataColumn
            dtColumn.ColumnName = "emitente"
            ' Adding by name and type fixes the column order: emitente first, local second. That
            ' order matches the index-based reads above and the writes in SaveReciboXML.
            dSetReciboXml.Tables(0).Columns.Add("emitente", Type.GetType("System.String"))

            dtColumn = New DataColumn
            dtColumn.ColumnName = "local"
            dSetReciboXml.Tables(0).Columns.Add("local", Type.GetType("System.String"))

            ' > Adicionar uma nova linha 'vazia' na DataTable.
            Dim dtRowX As DataRow = dtTable.NewRow

            ' > Adicionar a nossa linha a DataTable.
            dtTable.Rows.Add(dtRowX)

            ' > Adicionar os valores das colunas na nossa linha.
            dSetReciboXml.Tables(0).Rows(0).Item("emitente") = strEmitente
            ' The row already belongs to the table, so these assignments land in the data that
            ' WriteXml writes.
            dSetReciboXml.Tables(0).Rows(0).Item("local") = strLocal
            dSetReciboXml.WriteXml(docXml)
        End If
    End Sub
    ''' <summary>
    ''' Checks the inputs in a fixed order: payer name, a non-zero total, then mode-specific
    ''' content, then the date. Each failure shows a message or disables the button and stops. The
    ''' issuer and place are saved before the date is checked, so they persist even when the date is
    ''' rejected.
    ''' </summary>
    Private Sub btnEmitir_Click(sender As Object, e As EventArgs) Handles btnEmitirRecibo.Click
        Dim total As Double = 0
        If Trim(txtRecebiDe.Text) = String.Empty Then
            MsgBox("Preencher nome do beneficiário.", MsgBoxStyle.Information, "Preemcher nome...")
            txtRecebiDe.Focus()
            Exit Sub
        End If
        total = 0
        ' lblTotal holds the formatted total, for example "1.350,50", which parses with the
        ' current culture. Only exactly zero is refused, so a negative total from a discount
        ' larger than the subtotal passes.
        Double.TryParse(Me.lblTotal.Text, total)
        If total = 0 Then
            MsgBox("Valor do recibo é zero. ", MsgBoxStyle.Information, "Corrigir valor...")
            btnEmitirRecibo.Enabled = False
            Exit Sub
        End If

        ' Manual mode needs typed text in rchRecibo. Grid mode needs rows and at least one
        ' selected row.
        If chkManual.Checked Then
            If rchRecibo.TextLength <= 0 Then
                btnEmitirRecibo.Enabled = False
                rchRecibo.Focus()
                Exit Sub
            End If
        Else
            If dGridRecibo.Rows.Count <= 0 Then
                btnEmitirRecibo.Enabled = False
                Exit Sub
            End If

            If dGridRecibo.SelectedRows.Count <= 0 Then
                MsgBox("Selecione pelo menos uma Entrada/Saída.", MsgBoxStyle.Information, "Selecione item...")
                btnEmitirRecibo.Enabled = False
                Exit Sub
            End If
        End If

        SaveReciboXML()
        Dim data As DateTime
        Try
            ' The parse only validates the date here. EmitirRecibo_Manual_Grid parses txtDia
            ' again, and because this check has passed, that second parse succeeds on this path.
            data = Convert.ToDateTime(txtDia.Text)
        Catch ex As Exception
            MsgBox("Corrija a data do recibo. Use o formato dd/mm/aaaa.)", MsgBoxStyle.Information, "Corrigir dia...")
            txtDia.Focus()
            Exit Sub
        End Try
        EmitirRecibo_Manual_Grid()
    End Sub
    ''' <summary>
    ''' Validates the inputs, then builds arrRecibo directly in the "Recebemos de" wording, always
    ''' including the payer's CPF/CNPJ. It copies the selected rows and totals, shows frmRelatorio
    ''' modally and closes this form once the report is dismissed.
    ''' </summary>
    Private Sub btnEmitir_Click_OLD3(sender As Object, e As EventArgs)
        If chkManual.Checked Then
            If rchRecibo.TextLength <= 0 Then
                btnEmitirRecibo.Enabled = False
                rchRecibo.Focus()
                Exit Sub
            End If
        Else
            If dGridRecibo.Rows.Count <= 0 Then
                btnEmitirRecibo.Enabled = False
                Exit Sub
            End If

            If dGridRecibo.SelectedRows.Count <= 0 Then
                MsgBox("Selecione pelo menos uma Entrada/Saída.", MsgBoxStyle.Information, "Selecione item...")
                btnEmitirRecibo.Enabled = False
                Exit Sub
            End If
        End If

        SaveReciboXML()

        Dim data As DateTime
        Try
            data = Convert.ToDateTime(txtDia.Text)
        Catch ex As Exception
            MsgBox("Corrija a data do recibo. Use o formato dd/mm/aaaa.)", MsgBoxStyle.Information, "Corrigir dia...")
            txtDia.Focus()
            Exit Sub
        End Try

        Dim valor As Decimal = 0
        Decimal.TryParse(lblTotal.Text, valor)
        Dim extenso As String = NumeroToExtenso(valor)
        Dim i As String = "     Recebemos de "
        i = i + Trim(txtRecebiDe.Text) + ", CPF/CNPJ-" + Trim(Me.txtCpfRecebiDe.Text)
        i = i + " a importância de R$-" + Trim(lblTotal.Text) + " (" + extenso + ")  referente aos itens descritos a seguir: "

        ' arrRecibo slots: 0 is the receipt sentence, 1 is place and date, 2 is the note, 3 is the
        ' total, and 4 and 5 are the issuer's name and CPF.
        arrRecibo(0) = i

        Dim mesNum As Integer = data.Month
        Dim mesNome As String = arrNomeMes(mesNum - 1)
        ' "0#" pads the day to two digits, so day 5 becomes "05".
        Dim dia As String = Format(data.Day, "0#")
        Dim ano As String = Format(data.Year, "####")
        arrRecibo(1) = Trim(txtLocal.Text) + ", " + dia + " de " + mesNome + " de " + ano

        arrRecibo(2) = Trim(txtObs.Text)
        arrRecibo(3) = Trim(lblTotal.Text)
        arrRecibo(4) = Trim(txtNomeEmitente.Text)
        arrRecibo(5) = Trim(txtCpfEmitente.Text)

        GridRecibo_to_dSetRelatorio()

        Preencher_dSetTotais()

        frmRelatorio.ShowDialog()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves the XML, checks only that the grid has rows, and validates the date. It then fills
    ''' arrRecibo slots 0 to 4 and replaces 0, 1 and 2 with the composed sentence, the
    ''' place-and-date line and the note.
    ''' </summary>
    Private Sub btnEmitir_Click_OLD2(sender As Object, e As EventArgs)
        SaveReciboXML()
        If dGridRecibo.Rows.Count <= 0 Then
            MsgBox("Selecione item de venda/pagamento.", MsgBoxStyle.Information, "Selecione item...")
        Else
            Dim data As DateTime
            Try
                data = Convert.ToDateTime(txtDia.Text)
            Catch ex As Exception
                MsgBox("Corrija a data do recibo. Use o formato dd/mm/aaaa.)", MsgBoxStyle.Information, "Corrigir dia...")
                txtDia.Focus()
                Exit Sub
            End Try

            arrRecibo(0) = Trim(txtRecebiDe.Text)
            arrRecibo(1) = Trim(txtLocal.Text)
            arrRecibo(2) = Trim(txtNomeEmitente.Text)
            arrRecibo(3) = "R$-" + Trim(lblTotal.Text)
            arrRecibo(4) = Trim(txtObs.Text)
            Dim valor As Decimal = 0
            Decimal.TryParse(lblTotal.Text, valor)
            Dim extenso As String = NumeroToExtenso(valor)
            Dim i As String = "     Recebemos de "
            i += Trim(txtRecebiDe.Text)
            i += " a importância de R$-" + Trim(lblTotal.Text) + " (" + extenso + ")  referente ao descrito a seguir: "

            arrRecibo(0) = i

            Dim mesNum As Integer = data.Month
            Dim mesNome As String = arrNomeMes(mesNum - 1)
            Dim dia As String = Format(data.Day, "0#")
            Dim ano As String = Format(data.Year, "####")
            arrRecibo(1) = Trim(txtLocal.Text) + ", " + dia + " de " + mesNome + " de " + ano

            arrRecibo(2) = Trim(txtObs.Text)
        End If
    End Sub
    ''' <summary>
    ''' Follows the same steps as btnEmitir_Click_OLD2, then copies the selected rows and totals,
    ''' shows frmRelatorio modally and closes this form.
    ''' </summary>
    Private Sub btnEmitir_Click_OLD(sender As Object, e As EventArgs)
        SaveReciboXML()
        If dGridRecibo.Rows.Count <= 0 Then
            MsgBox("Selecione item de venda/pagamento.", MsgBoxStyle.Information, "Selecione item...")
        Else
            Dim data As DateTime
            Try
                data = Convert.ToDateTime(txtDia.Text)
            Catch ex As Exception
                MsgBox("Corrija a data do recibo. Use o formato dd/mm/aaaa.)", MsgBoxStyle.Information, "Corrigir dia...")
                txtDia.Focus()
                Exit Sub
            End Try

            arrRecibo(0) = Trim(txtRecebiDe.Text)
            arrRecibo(1) = Trim(txtLocal.Text)
            arrRecibo(2) = Trim(txtNomeEmitente.Text)
            arrRecibo(3) = "R$-" + Trim(lblTotal.Text)
            arrRecibo(4) = Trim(txtObs.Text)
            Dim valor As Decimal = 0
            Decimal.TryParse(lblTotal.Text, valor)
            Dim extenso As String = NumeroToExtenso(valor)
            Dim i As String = "     Recebemos de "
            i += Trim(txtRecebiDe.Text)
            i += " a importância de R$-" + Trim(lblTotal.Text) + " (" + extenso + ")  referente ao descrito a seguir: "

            arrRecibo(0) = i

            Dim mesNum As Integer = data.Month
            Dim mesNome As String = arrNomeMes(mesNum - 1)
            Dim dia As String = Format(data.Day, "0#")
            Dim ano As String = Format(data.Year, "####")
            arrRecibo(1) = Trim(txtLocal.Text) + ", " + dia + " de " + mesNome + " de " + ano
            GridRecibo_to_dSetRelatorio()
            Preencher_dSetTotais()

            frmRelatorio.ShowDialog()
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Writes the current issuer and place back to recibo.xml, but only when LerReciboXML left
    ''' exactly one row. Any exception is swallowed, so a failed write does not stop the receipt
    ''' from being issued.
    ''' </summary>
    Private Sub SaveReciboXML()
        If dSetReciboXml.Tables.Count > 0 Then
            If dSetReciboXml.Tables(0).Rows.Count = 1 Then
                Try
                    dSetReciboXml.Tables(0).Rows(0).Item(0) = Trim(txtNomeEmitente.Text)
                    dSetReciboXml.Tables(0).Rows(0).Item(1) = Trim(txtLocal.Text)
                    Dim diretorio As String = Application.StartupPath
                    Dim docXml As String = diretorio + "/recibo.xml"
                    dSetReciboXml.WriteXml(docXml)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Spells an amount in Portuguese words. It splits off the cents as CInt(fraction × 100) and
    ''' spells the integer part with getInteger and the cents with getDecimal. For example, 1350.50
    ''' gives cents 50 and integer 1350, producing "Mil, Trezentos e Cinquenta Reais e Cinquenta
    ''' Centavos". Amounts below one spell only the cents, and exactly 1 gives "Hum Real". Any
    ''' exception returns empty text, which leaves empty parentheses in the receipt sentence.
    ''' </summary>
    Public Function NumeroToExtenso(ByVal number As Decimal) As String
        Dim centavo As Integer

        Try
            If number = 0 Then
                NumeroToExtenso = "Zero Reais"
            Else
                ' The subtraction is exact in Decimal. CInt uses banker's rounding, so a third
                ' decimal place such as .505 becomes 50.5 and rounds to 50.
                centavo = CInt((number - Int(number)) * 100)
                number = Int(number)

                If centavo > 0 Then
                    ' The line continuations make one single-line If with two Else If clauses.
                    ' Cents always pass through the Byte cast, since they stay below 100.
                    If number = 1 Then NumeroToExtenso = "Hum Real e " + Me.getDecimal(CType(centavo, Byte)) + "Centavos" _
                    Else If number = 0 Then NumeroToExtenso = Me.getDecimal(CType(centavo, Byte)) + "Centavos" _
                    Else NumeroToExtenso = Me.getInteger(number) + "Reais e " + Me.getDecimal(CType(centavo, Byte)) + "Centavos"
                Else
                    If number = 1 Then NumeroToExtenso = "Hum Real" Else NumeroToExtenso = Me.getInteger(number) + "Reais"
                End If
            End If
        Catch
            NumeroToExtenso = ""
        End Try
    End Function

    ''' <summary>
    ''' Spells 0 to 99 for the cents. Words for 1 to 19 come from a(number − 1); tens come from b,
    ''' where 20 maps to index 0. For example, 47 gives b(2) "Quarenta", then " e ", then the
    ''' recursive "Sete ". Zero and values above 99 give empty text.
    ''' </summary>
    Public Function getDecimal(ByVal number As Byte) As String
        Dim a() As String = New String(18) {"Um", "Dois", "Três", "Quatro", "Cinco", "Seis", "Sete", "Oito", "Nove", "Dez", "Onze", "Doze", "Treze", "Quatorze", "Quinze", "Dezesseis", "Dezessete", "Dezoito", "Dezenove"}
        Dim b() As String = New String(7) {"Vinte", "Trinta", "Quarenta", "Cinquenta", "Sessenta", "Setenta", "Oitenta", "Noventa"}
        Try
            Select Case number
                Case 0
                    getDecimal = ""
                    Exit Select
                Case 1 To 19
                    getDecimal = a(number - 1) & " "
                    Exit Select
                Case 20 To 99
                    If number Mod 10 = 0 Then
                        getDecimal = b((number \ 10) - 2) & " "
                    Else
                        getDecimal = b((number \ 10) - 2) & " e " & getDecimal(CType(number Mod 10, Byte)) & " "
                    End If
                    Exit Select
                Case Else
                    getDecimal = ""
                    Exit Select
            End Select
        Catch
            getDecimal = ""
        End Try
    End Function
    ''' <summary>
    ''' Spells a non-negative whole number recursively by magnitude. Each range spells its leading
    ''' part, adds the scale word, then spells the remainder. A remainder of 100 or less is joined
    ''' with " e " and a larger one with ", ". For example, 2005 gives "Dois Mil e Cinco " and
    ''' 1,000,050 gives "Um Milhão e Cinquenta ". Negative input is prefixed with "-".
    ''' </summary>
    Public Function getInteger(ByVal number As Decimal) As String
        Dim a() As String = New String(18) {"Um", "Dois", "Três", "Quatro", "Cinco", "Seis", "Sete", "Oito", "Nove", "Dez", "Onze", "Doze", "Treze", "Quatorze", "Quinze", "Dezesseis", "Dezessete", "Dezoito", "Dezenove"}
        Dim b() As String = New String(7) {"Vinte", "Trinta", "Quarenta", "Cinquenta", "Sessenta", "Setenta", "Oitenta", "Noventa"}
        Dim c() As String = New String(9 - 1) {"Cento", "Duzentos", "Trezentos", "Quatrocentos", "Quinhentos", "Seiscentos", "Setecentos", "Oitocentos", "Novecentos"}
        Dim y1000 As Decimal
        Dim y1000000 As Decimal
        Dim y1000000000 As Decimal
        Dim y1000000000000 As Decimal
        Try
            number = Int(number)

            ' Every returned piece ends in a space, so callers append words such as "Reais"
            ' directly.
            Select Case number
                Case Is < 0
                    getInteger = "-" + getInteger(-number)
                    Exit Select
                Case 0
                    getInteger = ""
                    Exit Select
                Case 1 To 19
                    getInteger = a(CType((number - 1), Integer)) + " "
                    Exit Select
                Case 20 To 99
                    If number Mod 10 = 0 Then
                        getInteger = b((CInt(number) \ 10) - 2) + " "
                    Else
                        getInteger = b(CType(number, Integer) \ 10 - 2) + " e " + getInteger(number Mod 10)
                    End If
                    Exit Select
                ' Exactly 100 is "Cem". Values from 101 to 999 use the "Cento…Novecentos" table,
                ' indexed by hundreds minus 1.
                Case 100
                    getInteger = "Cem "
                    Exit Select
                Case 101 To 999
                    If number Mod 100 = 0 Then
                        getInteger = c(CInt(number) \ 100 - 1) + " "
                    Else
                        getInteger = c(CInt(number) \ 100 - 1) + " e " + getInteger(number Mod 100)
                    End If
                    Exit Select
                Case 1000 To 1999
                    y1000 = number Mod 1000
                    If y1000 = 0 Then
                        getInteger = "Mil "
                    ElseIf y1000 <= 100 Then
                        getInteger = "Mil e " + getInteger(number Mod 1000)
                    Else
                        getInteger = "Mil, " + getInteger(number Mod 1000)
                    End If
                    Exit Select
                Case 2000 To 999999
                    y1000 = number Mod 1000
                    If y1000 = 0 Then
                        getInteger = (getInteger(CInt(number) \ 1000) + "Mil ")
                    ElseIf y1000 <= 100 Then
                        getInteger = getInteger(CInt(number) \ 1000) + "Mil e " + getInteger(number Mod 1000)
                    Else
                        getInteger = getInteger(CInt(number) \ 1000) + "Mil, " + getInteger(number Mod 1000)
                    End If
                    Exit Select
                ' Exactly one million returns "Hum Milhão " with no remainder.
                Case 1000000 To 1999999
                    y1000000 = number Mod 1000000
                    If y1000000 = 0 Then
                        getInteger = "Hum Milhão "
                    ElseIf y1000000 <= 100 Then
                        getInteger = getInteger(CInt(number) \ 1000000) + "Milhão e " + getInteger(number Mod 1000000)
                    Else
                        getInteger = getInteger(CInt(number) \ 1000000) + "Milhão, " + getInteger(number Mod 1000000)
                    End If
                    Exit Select
                Case 2000000 To 999999999
                    y1000000 = number Mod 1000000
                    If y1000000 = 0 Then
                        getInteger = getInteger(CInt(number) \ 1000000) + " Milhões "
                    ElseIf y1000000 <= 100 Then
                        getInteger = getInteger(CInt(number) \ 1000000) + "Milhões e " + getInteger(number Mod 1000000)
                    Else
                        getInteger = getInteger(CInt(number) \ 1000000) + "Milhões, " + getInteger(number Mod 1000000)
                    End If
                    Exit Select
                Case 1000000000 To 1999999999
                    y1000000000 = number Mod 1000000000
                    If y1000000000 = 0 Then
                        getInteger = "Hum Bilhão "
                    ElseIf y1000000000 <= 100 Then
                        getInteger = getInteger(CInt(number) \ 1000000000) + "Bilhão e " + getInteger(number Mod 1000000000)
                    Else
                        getInteger = getInteger(CInt(number) \ 1000000000) + "Bilhão, " + getInteger(number Mod 1000000000)
                    End If
                Case Else
                    ' CInt limits these divisions to the Int32 range. Values beyond about 2.1
                    ' billion throw OverflowException, which the Catch turns into empty text.
                    y1000000000000 = number Mod 1000000000
                    If y1000000000000 = 0 Then
                        getInteger = getInteger(CInt(number) \ 1000000000) + " Bilhões "
                    ElseIf y1000000000000 <= 100 Then
                        getInteger = getInteger(CInt(number) \ 1000000000) + "Bilhões e " + getInteger(number Mod 1000000000)
                    Else
                        getInteger = getInteger(CInt(number) \ 1000000000) + "Bilhões, " + getInteger(number Mod 1000000000)
                    End If
                    Exit Select
            End Select
        Catch
            getInteger = ""
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds dSetRelatorio as a single table named "RowsSelecionadas", with one untyped column
    ''' per grid column. It then copies the displayed text of each selected row. Rows are walked by
    ''' index, so the table follows grid order rather than click order. Any exception is swallowed,
    ''' leaving whatever rows were copied before it.
    ''' </summary>
    Private Sub GridRecibo_to_dSetRelatorio()   'Testado
        Dim column As DataColumn
        Dim rw As DataRow

        If dSetRelatorio.Tables.Count > 0 Then dSetRelatorio.Tables.Clear()
        Try
            dSetRelatorio.Tables.Add("RowsSelecionadas")
            For Each cola As DataGridViewColumn In dGridRecibo.Columns
                column = New DataColumn(cola.Name)
                dSetRelatorio.Tables("RowsSelecionadas").Columns.Add(column)
            Next
            For j As Integer = 0 To dGridRecibo.Rows.Count - 1
                If dGridRecibo.Rows(j).Selected Then
                    rw = dSetRelatorio.Tables("RowsSelecionadas").Rows.Add()
                    For Each coli As DataGridViewColumn In dGridRecibo.Columns
                        ' Copies FormattedValue, so the report receives the grid's text as shown,
                        ' for example dates as dd/MM/yyyy and amounts with separators.
                        rw.Item(coli.Index) = dGridRecibo.Rows(j).Cells(coli.Index).FormattedValue
                    Next
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Does the same copy as GridRecibo_to_dSetRelatorio, but into a table named "Itens".
    ''' </summary>
    Private Sub GridRecibo_to_dSetRelatorio_OLD()   'Testado
        Dim column As DataColumn
        Dim rw As DataRow

        If dSetRelatorio.Tables.Count > 0 Then dSetRelatorio.Tables.Clear()
        Try
            dSetRelatorio.Tables.Add("Itens")
            For Each cola As DataGridViewColumn In dGridRecibo.Columns
                column = New DataColumn(cola.Name)
                dSetRelatorio.Tables("Itens").Columns.Add(column)
            Next
            For j As Integer = 0 To dGridRecibo.Rows.Count - 1
                If dGridRecibo.Rows(j).Selected Then
                    rw = dSetRelatorio.Tables("Itens").Rows.Add()
                    For Each coli As DataGridViewColumn In dGridRecibo.Columns
                        rw.Item(coli.Index) = dGridRecibo.Rows(j).Cells(coli.Index).FormattedValue
                    Next
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds dSetTotais as one "Totais" table of label/value text pairs for the report footer.
    ''' Without a discount there is a single Total row. With one there are three rows: subtotal,
    ''' discount and total. The subtotal comes from the editable txtSubTotal in manual mode and from
    ''' lblSubTotal in grid mode, matching the field each mode shows.
    ''' </summary>
    Private Sub Preencher_dSetTotais()
        If dSetTotais.Tables.Count > 0 Then dSetTotais.Tables.Clear()
        dSetTotais.Tables.Add("Totais") 'adicionar uma tabela '
        ' > Criar as colunas.
        Dim Col1 As DataColumn
        Dim Col2 As DataColumn
        Col1 = dSetTotais.Tables(0).Columns.Add("Nome", Type.GetType("System.String"))
        Col2 = dSetTotais.Tables(0).Columns.Add("Valor", Type.GetType("System.String"))
        'criar o SubTotal
        Dim desconto As Decimal = 0
        ' Empty or unparseable discount text leaves desconto at 0, which takes the single-row
        ' path.
        Decimal.TryParse(Trim(txtDesconto.Text), desconto)
        If desconto = 0 Then                                'Não tem desconto
            dSetTotais.Tables(0).Rows.Add(New Object() {"Total...", lblTotal.Text})
        Else
            If chkManual.Checked Then
                dSetTotais.Tables(0).Rows.Add(New Object() {"SubTotal..", txtSubTotal.Text})
            Else
                dSetTotais.Tables(0).Rows.Add(New Object() {"SubTotal..", lblSubTotal.Text})
            End If
            dSetTotais.Tables(0).Rows.Add(New Object() {"Desconto..", txtDesconto.Text})
            dSetTotais.Tables(0).Rows.Add(New Object() {"  Total...", lblTotal.Text})
        End If
    End Sub
    Private Sub txtDesconto_Click(sender As Object, e As EventArgs) Handles txtDesconto.Click
        ' A SelectionStart past the end is clamped to the text length, so clicking always puts the
        ' caret after the last digit.
        CType(sender, TextBox).SelectionStart = CType(sender, TextBox).Text.Length + 1
    End Sub
    ''' <summary>
    ''' Shared by the two money boxes. A digit typed with the whole text selected first empties the
    ''' box, so entry restarts from zero. Backspace with everything selected resets the box to
    ''' "0,00" and sets the flag, so KeyPress does not also delete a digit. Any other key except
    ''' Enter and Tab sets the flag, and KeyPress then drops the character.
    ''' </summary>
    Private Sub txtDesconto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesconto.KeyDown, txtSubTotal.KeyDown
        nonNumberEntered = False
        Select Case e.KeyCode
            Case Keys.Enter
                Exit Sub
            Case Keys.Back
                If CType(sender, TextBox).SelectionLength = CType(sender, TextBox).TextLength Then
                    CType(sender, TextBox).Text = "0,00"
                    nonNumberEntered = True
                End If
            Case Keys.D0 To Keys.D9
                If CType(sender, TextBox).SelectionLength = CType(sender, TextBox).TextLength Then
                    CType(sender, TextBox).Text = ""
                End If
            Case Keys.NumPad0 To Keys.NumPad9
                If CType(sender, TextBox).SelectionLength = CType(sender, TextBox).TextLength Then
                    CType(sender, TextBox).Text = ""
                End If
            Case Keys.Tab
                Exit Sub
            Case Else
                ' The intercepted Keydown Event is not a Numeric Keypad event. So go on with the Routine
                nonNumberEntered = True
                ' Stop the character from being entered into the control since it is non-numerical
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Keeps the box in a cents-shifting format. Each digit enters at the right and the whole value
    ''' is divided by 100. Backspace drops the rightmost digit of the value with its formatting
    ''' removed. If RetiraFormatacao leaves "1234" for "12,34", dropping the last digit gives 123,
    ''' shown as "1,23". Enter moves focus to txtLocal, and every key ends up handled here.
    ''' </summary>
    Private Sub txtDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesconto.KeyPress, txtSubTotal.KeyPress
        If nonNumberEntered = True Then
            e.Handled = True
            Exit Sub
        End If
        Select Case e.KeyChar
            Case Convert.ToChar(Keys.Back) 'TECLA BACK SPACE
                Dim texto As String = Trim(CType(sender, TextBox).Text)
                Dim strX As String = RetiraFormatacao(texto)
                Dim strX2 As String = strX.Remove(strX.Length - 1, 1)
                ' Parsing the remaining digits as Long before dividing by 100 makes the value
                ' shift one decimal place to the right.
                Dim numLon As Long = Long.Parse(strX2)
                Dim numDouble As Double = numLon / 100
                CType(sender, TextBox).Text = Format(numDouble, "###,###,##0.00")
                CType(sender, TextBox).SelectionStart = CType(sender, TextBox).Text.Length + 1
                e.Handled = True
            Case Convert.ToChar(Keys.Enter)
                txtLocal.Focus()
                e.Handled = True
            Case "0"c To "9"c
                Dim StrKeyPressed As Char = e.KeyChar
                Dim Curr_Text As String = Trim(CType(sender, TextBox).Text)
                ' The new digit joins the current text through InsereDigito. A result that
                ' Convert.ToInt64 cannot read leaves the box unchanged.
                Dim Con_Text As String = InsereDigito(StrKeyPressed, Curr_Text)
                Dim numDouble As Double
                Try
                    numDouble = Convert.ToInt64(Con_Text) / 100
                Catch ex As Exception
                    e.Handled = True
                    Exit Sub
                End Try
                CType(sender, TextBox).Text = Format(numDouble, "###,###,##0.00")
                CType(sender, TextBox).SelectionStart = CType(sender, TextBox).Text.Length + 1
                e.Handled = True
            Case Else
                ' Stop the character from being entered into the control since it is non-numerical
                CType(sender, TextBox).SelectionStart = CType(sender, TextBox).Text.Length + 1
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Fires for both money boxes. An edit to the subtotal re-enables the button; that name test is
    ''' case-insensitive under Option Compare Text. A zero or empty discount makes the total a copy
    ''' of the subtotal text; otherwise the subtraction is redone.
    ''' </summary>
    Private Sub txtDesconto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesconto.TextChanged, txtSubTotal.TextChanged
        Dim aTextbox As TextBox = CType(sender, TextBox)
        If aTextbox.Name = "txtSubTotal" Then
            btnEmitirRecibo.Enabled = True
        End If
        Dim desconto As Decimal = 0
        Decimal.TryParse(Me.txtDesconto.Text, desconto)
        If desconto = 0 Then
            lblTotal.Text = txtSubTotal.Text
            Exit Sub
        End If
        Calcular_Desconto_Total()
    End Sub
    ''' <summary>
    ''' Subtracts the discount from the subtotal into lblTotal. The subtotal uses TryParse, so bad
    ''' text counts as 0. The discount uses Convert.ToDecimal, which throws on empty text; the box
    ''' is then emptied and lblTotal keeps its previous value. For example, 1.350,50 minus 50,50
    ''' gives 1.300,00.
    ''' </summary>
    Private Sub Calcular_Desconto_Total()
        Dim subTotal As Decimal = 0
        Decimal.TryParse(txtSubTotal.Text, subTotal)
        Dim desconto As Decimal = 0
        Try
            desconto = Convert.ToDecimal(txtDesconto.Text)
        Catch ex As Exception
            txtDesconto.Text = ""
            Exit Sub
        End Try


        Dim Total As Decimal = 0
        Total = subTotal - desconto
        lblTotal.Text = Format(Total, "###,###,##0.00")
    End Sub
    ''' <summary>
    ''' Moves focus on Enter along a chain that differs from ProcessTabKey's: payer, payer CPF,
    ''' note, place, issuer, issuer CPF, date, then the button. String.Equals compares names
    ''' ordinally and case-sensitively, regardless of Option Compare Text.
    ''' </summary>
    Private Sub txtRecebiDe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCpfEmitente.KeyDown, txtNomeEmitente.KeyDown, txtCpfRecebiDe.KeyDown, txtRecebiDe.KeyDown, txtObs.KeyDown, txtDia.KeyDown, txtLocal.KeyDown

        If e.KeyCode <> Keys.Enter Then
            Exit Sub
        End If

        If CType(sender, TextBox).Name.Equals("txtRecebiDe") Then
            txtCpfRecebiDe.SelectionStart = 0
            txtCpfRecebiDe.Focus()
            e.Handled = True
        ElseIf CType(sender, TextBox).Name.Equals("txtCpfRecebiDe") Then
            txtObs.SelectionStart = 0
            txtObs.Focus()
            e.Handled = True
        ElseIf CType(sender, TextBox).Name.Equals("txtObs") Then
            txtLocal.SelectionStart = 0
            txtLocal.Focus()
            e.Handled = True
        ElseIf CType(sender, TextBox).Name.Equals("txtLocal") Then
            txtNomeEmitente.SelectionStart = 0
            txtNomeEmitente.Focus()
            e.Handled = True
        ElseIf CType(sender, TextBox).Name.Equals("txtNomeEmitente") Then
            txtCpfEmitente.SelectionStart = 0
            txtCpfEmitente.Focus()
            e.Handled = True
        ElseIf CType(sender, TextBox).Name.Equals("txtCpfEmitente") Then
            txtDia.SelectionStart = 0
            txtDia.Focus()
            e.Handled = True
        ElseIf CType(sender, TextBox).Name.Equals("txtDia") Then
            btnEmitirRecibo.Focus()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Neither branch changes e, so Enter and all other characters reach the box as typed.
    ''' </summary>
    Private Sub txtClienteRec_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRecebiDe.KeyPress
        Select Case e.KeyChar
            Case Convert.ToChar(Keys.Enter)
                Exit Sub
            Case Else
        End Select
    End Sub
    Private Sub txtObs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtObs.KeyPress
        Select Case e.KeyChar
            Case Convert.ToChar(Keys.Enter)
                Exit Sub
            Case Else
        End Select
    End Sub
    Private Sub txtLocal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLocal.KeyPress
        Select Case e.KeyChar
            Case Convert.ToChar(Keys.Enter)
                Exit Sub
            Case Else
        End Select
    End Sub
    Private Sub txtDia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDia.KeyPress
        Select Case e.KeyChar
            Case Convert.ToChar(Keys.Enter)
                Exit Sub
            Case Else
        End Select
    End Sub
    Private Sub txtEmitente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNomeEmitente.KeyPress
        Select Case e.KeyChar
            Case Convert.ToChar(Keys.Enter)
                Exit Sub
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Clears both parties, the note, the place and every amount, and resets the date to today as
    ''' dd/MM/yyyy. rdEntrada_Click calls it before rebinding, and Preencher_DadosDoRecibo refills
    ''' the party fields afterwards.
    ''' </summary>
    Private Sub LimparRecibo()
        txtRecebiDe.Text = String.Empty
        txtCpfRecebiDe.Text = ""
        txtNomeEmitente.Text = String.Empty
        txtCpfEmitente.Text = String.Empty
        txtObs.Text = String.Empty
        txtLocal.Text = String.Empty
        txtDia.Text = Format(Now, "dd/MM/yyyy")
        txtSubTotal.Text = "0,00"
        lblSubTotal.Text = "0,00"
        txtDesconto.Text = String.Empty
        lblTotal.Text = "0,00"
    End Sub
    ''' <summary>
    ''' Has no Handles clause. When called, it enables the receipt panel, formats and scrolls the
    ''' grid, reloads the saved place, sets today's date and refills the party fields.
    ''' </summary>
    Private Sub btnListar_Click(sender As Object, e As EventArgs)
        pnlRecibo.Enabled = True
        ConfigurarGridRecibo()
        dGridRecibo.ClearSelection()
        If dGridRecibo.Rows.Count > 0 Then
            dGridRecibo.FirstDisplayedScrollingRowIndex = dGridRecibo.RowCount - 1
        End If

        LerReciboXML()
        txtLocal.Text = strLocal
        txtDia.Text = Format(Now, "dd/MM/yyyy")
        Preencher_DadosDoRecibo()
    End Sub
    ''' <summary>
    ''' In income mode the company, from strNomeEmpresa and strCnpjEmpresa, is the issuer and the
    ''' payer is left blank. In expense mode the roles swap. Slots 4 and 5 of arrRecibo get the note
    ''' and place here; EmitirRecibo_Manual_Grid later overwrites them with the issuer's name and
    ''' CPF.
    ''' </summary>
    Private Sub Preencher_DadosDoRecibo()
        If rdEntrada.Checked Then
            txtNomeEmitente.Text = strNomeEmpresa
            txtCpfEmitente.Text = strCnpjEmpresa
            txtRecebiDe.Text = String.Empty
            txtCpfRecebiDe.Text = String.Empty
        ElseIf rdSaida.Checked Then
            txtNomeEmitente.Text = String.Empty
            txtCpfEmitente.Text = String.Empty
            txtRecebiDe.Text = strNomeEmpresa
            txtCpfRecebiDe.Text = strCnpjEmpresa
        End If
        arrRecibo(4) = Trim(txtObs.Text)
        arrRecibo(5) = Trim(txtLocal.Text)
        txtDia.Text = Format(Now, "dd/MM/yyyy")
        txtSubTotal.Text = "0,00"
        lblSubTotal.Text = "0,00"
        ' The discount starts as "0,00" rather than empty, so Calcular_Desconto_Total can parse it
        ' to zero.
        txtDesconto.Text = "0,00"
        lblTotal.Text = "0,00"
    End Sub
    ''' <summary>
    ''' Runs two Firebird queries for the shared year and month into separate datasets, one for
    ''' income and one for expenses. Each returns the columns Dia, Historico and Valor, which
    ''' ConfigurarGridRecibo formats. Both datasets are emptied first so a reload does not stack
    ''' tables. Any failure shows the message and returns False; the connection is closed in Finally
    ''' either way.
    ''' </summary>
    Private Function Preencher_dSetReciboES() As Boolean

        If dSetReciboEntrada.Tables.Count > 0 Then dSetReciboEntrada.Tables.Clear()
        If dSetReciboSaida.Tables.Count > 0 Then dSetReciboSaida.Tables.Clear()
        Dim strCmd As String
        Try
            myConexaoF.Open()

            'Preencher dSetReciboEntrada
            strCmd = String.Empty
            ' The LEFT JOIN yields one row per day, and the outer filter keeps only rows with a
            ' value, so days without entries drop out. ES 'T' selects income here, and 'F' below
            ' selects expenses. An entry without a complementary text shows its Historico alone.
            strCmd = "SELECT  DiaSaldoAtual AS Dia, (HistoricoES || ' ' || COALESCE(HistoricoComplementar, '')) AS Historico, colEntrada AS Valor FROM " _
            + "(SELECT S.IdSaldo, S.DiaSaldoAtual, Ent.HistoricoES, Ent.HistoricoComplementar, " _
            + "CASE WHEN (Ent.ES='T') Then Ent.ValorES ELSE null END AS colEntrada " _
            + "FROM " + strLivroVersao + " AS S " _
            + "LEFT JOIN " + strEntradaSaidaVersao + " AS Ent ON S.IdSaldo=Ent.IdSaldo " _
            + "WHERE Extract(year from S.DiaSaldoAtual)=@Ano And Extract (Month From S.DiaSaldoAtual)=@Mes ) AS EntSai " _
            + "   WHERE " _
            + "  ColEntrada is not null"
            ' The table names come from strLivroVersao and strEntradaSaidaVersao by concatenation,
            ' because table names cannot be query parameters. Year and month are bound as
            ' parameters.
            Dim cmdEntrada As New FbCommand(strCmd, myConexaoF)
            cmdEntrada.Parameters.Add("@Ano", FbDbType.Integer).Value = anoSelecionado
            cmdEntrada.Parameters.Add("@Mes", FbDbType.Integer).Value = mesSelecionado
            objAdaptadorF.SelectCommand = cmdEntrada
            ' The result goes into a table named "reciboEntrada". The rest of the form reaches it
            ' as Tables(0).
            objAdaptadorF.Fill(dSetReciboEntrada, "reciboEntrada")

            'Preencher dSetReciboSaida
            strCmd = "SELECT  DiaSaldoAtual AS Dia,  (HistoricoES || ' ' || COALESCE(HistoricoComplementar, '')) AS Historico, colSaida AS Valor FROM " _
                & "(SELECT S.IdSaldo, S.DiaSaldoAtual, Ent.HistoricoES, Ent.HistoricoComplementar, " _
                & "CASE WHEN (Ent.ES='F') Then Ent.ValorES ELSE null END AS colSaida " _
                & "FROM " + strLivroVersao + " AS S " _
                & "LEFT JOIN " + strEntradaSaidaVersao + " AS Ent ON S.IdSaldo=Ent.IdSaldo " _
                & "WHERE Extract(year from S.DiaSaldoAtual)=@Ano And Extract (Month From S.DiaSaldoAtual)=@Mes ) AS EntSai " _
                & "   WHERE " _
                & "  colSaida is not null"
            Dim cmdSaida As New FbCommand(strCmd, myConexaoF)
            cmdSaida.Parameters.Add("@Ano", FbDbType.Integer).Value = anoSelecionado
            cmdSaida.Parameters.Add("@Mes", FbDbType.Integer).Value = mesSelecionado
            ' The same adapter is reused by swapping its SelectCommand, so the two fills must stay
            ' sequential.
            objAdaptadorF.SelectCommand = cmdSaida
            objAdaptadorF.Fill(dSetReciboSaida, "reciboSaida")
        Catch ex As Exception
            MsgBox("Sem acesso ao Banco de dados. O sistema retornou: " + vbCrLf + ex.Message, MsgBoxStyle.Critical, "ERRO...")
            Return False
        Finally
            myConexaoF.Close()
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Handles both radio buttons. It enforces a single choice by hand, unchecking every radio
    ''' button under the same parent and then checking the clicked one. It then resets the fields,
    ''' unbinds the grid and binds the dataset for the chosen kind, before reloading the place and
    ''' the party defaults.
    ''' </summary>
    Private Sub rdEntrada_Click(sender As Object, e As EventArgs) Handles rdEntrada.Click, rdSaida.Click
        ' automatically uncheck all other radiobuttons
        Dim rb As RadioButton = sender
        If rb.Checked = False Then
            For Each ctl As Control In rb.Parent.Controls
                If TypeOf ctl Is RadioButton Then CType(ctl, RadioButton).Checked = False
            Next
            ' Check the clicked RadioButton
            rb.Checked = True
        End If

        LimparRecibo()
        ' Unbinding first leaves the grid empty when the chosen kind has no rows, instead of still
        ' showing the other kind's entries.
        dGridRecibo.DataSource = Nothing

        ' After a failed load there are no tables, and the grid stays empty.
        If rb.Name = "rdEntrada" Then
            If dSetReciboEntrada.Tables.Count > 0 AndAlso dSetReciboEntrada.Tables(0).Rows.Count > 0 Then
                dGridRecibo.DataSource = dSetReciboEntrada.Tables(0)
                ConfigurarGridRecibo()
                dGridRecibo.ClearSelection()
            End If
        ElseIf rb.Name = "rdSaida" Then
            If dSetReciboSaida.Tables.Count > 0 AndAlso dSetReciboSaida.Tables(0).Rows.Count > 0 Then
                dGridRecibo.DataSource = dSetReciboSaida.Tables(0)
                ConfigurarGridRecibo()
                dGridRecibo.ClearSelection()
            End If
        End If
        LerReciboXML()
        txtLocal.Text = strLocal

        Preencher_DadosDoRecibo()
    End Sub
    ''' <summary>
    ''' Switches between selecting grid rows and typing free text. The amounts reset in both
    ''' directions. In manual mode the subtotal is typed into the editable txtSubTotal; in grid mode
    ''' it comes from the selected rows through lblSubTotal.
    ''' </summary>
    Private Sub chkManual_CheckedChanged(sender As Object, e As EventArgs) Handles chkManual.CheckedChanged
        txtSubTotal.Text = "0,00"
        lblSubTotal.Text = "0,00"
        txtDesconto.Text = String.Empty
        lblTotal.Text = "0,00"
        If chkManual.Checked Then
            txtSubTotal.Visible = True
            lblSubTotal.Visible = False
            dGridRecibo.Visible = False
            rchRecibo.Visible = True
            rchRecibo.Dock = DockStyle.Fill
            rchRecibo.Focus()
        Else
            txtSubTotal.Visible = False
            lblSubTotal.Visible = True
            dGridRecibo.Visible = True
            rchRecibo.Visible = False
            dGridRecibo.Dock = DockStyle.Fill
            dGridRecibo.ClearSelection()
            txtRecebiDe.Focus()
        End If
    End Sub
    Private Sub rchRecibo_TextChanged(sender As Object, e As EventArgs) Handles rchRecibo.TextChanged
        ' Any text enables the button. btnEmitir_Click disables it again if the text is empty when
        ' clicked.
        btnEmitirRecibo.Enabled = True
    End Sub
    ''' <summary>
    ''' Builds the shared receipt data and opens the report. For example, payer "Ana", CPF "123" and
    ''' total "1.350,50" give "     Recebi de Ana, CPF/CNPJ-123,  a importância de R$-1.350,50 (…)
    ''' referente ao descrito a seguir: ". arrRecibo, dSetRelatorio and dSetTotais are all filled
    ''' before frmRelatorio's toolbar button is clicked and the form is shown modally.
    ''' </summary>
    Private Sub EmitirRecibo_Manual_Grid()
        Cursor.Current = Cursors.WaitCursor

        Dim data As DateTime = Convert.ToDateTime(txtDia.Text)
        Dim valor As Decimal = 0
        Decimal.TryParse(lblTotal.Text, valor)
        Dim extenso As String = NumeroToExtenso(valor)
        Dim i As String = "     Recebi de "
        i += Trim(txtRecebiDe.Text)
        ' The CPF segment is added only when the payer's CPF box has text.
        If Trim(Me.txtCpfRecebiDe.Text) <> "" Then
            i += ", CPF/CNPJ-" + Trim(Me.txtCpfRecebiDe.Text) + ", "
        End If
        i += " a importância de R$-" + Trim(lblTotal.Text) + " (" + extenso + ")  referente ao descrito a seguir: "

        arrRecibo(0) = i

        ' Manual mode appends two line breaks and the plain text of rchRecibo to the sentence and
        ' leaves dSetRelatorio untouched. Grid mode copies the selected rows instead. reportIndex
        ' gets a different value in each mode.
        If chkManual.Checked Then
            reportIndex = 20171
            i += vbCrLf + vbCrLf + rchRecibo.Text
            arrRecibo(0) = i
        Else
            reportIndex = 20172
            GridRecibo_to_dSetRelatorio()
        End If

        Dim mesNum As Integer = data.Month
        Dim mesNome As String = arrNomeMes(mesNum - 1)
        Dim dia As String = Format(data.Day, "0#")
        Dim ano As String = Format(data.Year, "####")
        ' Builds the place-and-date line from the place text, the two-digit day, the month name
        ' from arrNomeMes and the four-digit year.
        arrRecibo(1) = Trim(txtLocal.Text) + ", " + dia + " de " + mesNome + " de " + ano

        arrRecibo(2) = Trim(txtObs.Text)
        arrRecibo(3) = Trim(Me.lblTotal.Text)
        arrRecibo(4) = Trim(Me.txtNomeEmitente.Text)
        arrRecibo(5) = Trim(Me.txtCpfEmitente.Text)

        Preencher_dSetTotais()

        If chkManual.Checked Then
            frmRelatorio.tstReciboManual.PerformClick()
        Else
            frmRelatorio.tstRecibo.PerformClick()
        End If

        ' The cursor is restored before ShowDialog, because the modal report blocks here until it
        ' closes.
        Cursor.Current = Cursors.Default

        frmRelatorio.ShowDialog()
    End Sub
    ''' <summary>
    ''' Lets through digits, control characters (codes below 32, which include Backspace), and '-',
    ''' '.' and '/' (codes 45, 46 and 47). Every other character is marked handled and dropped.
    ''' </summary>
    Private Sub txtCpfRecebiDe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCpfRecebiDe.KeyPress, txtCpfEmitente.KeyPress
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) < 32 _
         Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 46 _
         Or Asc(e.KeyChar) = 47)
    End Sub
End Class
