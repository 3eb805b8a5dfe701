' Runs the main form's book grid and money entry boxes, and creates the database tables for a new
' fiscal year. A mouse press on dGridLivro sets cliqueGridLivro, and only then does
' SelectionChanged check the entry and exit datasets for unsaved edits, either keeping the current
' row or reloading the editing panels for the new one. KeyDown and KeyPress on the three value
' boxes share nonNumberEntered: KeyDown decides which keys may pass, and KeyPress rebuilds the
' text as a two-decimal amount. IncluirAnoFiscal creates three Firebird tables and drops them all
' on any failure; otherwise it fills dSetSaldo with one row per calendar day and inserts it.
' Closing the form saves the window geometry when the window is in normal state, and closing can
' be cancelled while edits are pending.
Partial Public Class frmMainFlow
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sizes the form to the primary monitor, then lays out the panels from the resulting client
    ''' area. The detailed layout runs only when the monitor is wider than 1024 pixels; at 1024 or
    ''' less only pnlMain is resized.
    ''' </summary>
    Private Sub exclOLD_frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs)

        'Tamanho do monitor
        'Adaptação avulsa
        Me.MaximumSize = System.Windows.Forms.SystemInformation.PrimaryMonitorSize

        Dim altura As Double = System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Height
        Dim largura As Double = System.Windows.Forms.SystemInformation.PrimaryMonitorSize.Width

        If largura = 800 And altura = 600 Then

        End If

        ' The form takes the full monitor size, and the MaximumSize set above caps it at that same
        ' size.
        Me.Width = Convert.ToInt32(largura)
        Me.Height = Convert.ToInt32(altura)

        ' sender must be the form itself, or the cast throws. ClientSize excludes the borders and
        ' title bar, so the panel arithmetic below works in usable pixels.
        Dim frmPaiMes As Control = DirectCast(sender, Form)
        Dim NovaLargura As Integer = frmPaiMes.ClientSize.Width
        Dim NovaAltura As Integer = frmPaiMes.ClientSize.Height

        ' pnlMain keeps a 10-pixel margin on each side and at the bottom. With a client width of
        ' 1280, it becomes 1260 wide at Left 10.
        pnlMain.Width = NovaLargura - 20
        pnlMain.Left = 10
        If pnlMain.Left < 0 Then
            pnlMain.Left = 5
        End If

        pnlMain.Height = NovaAltura - pnlMain.Top - 10

        If largura <= 1024 Then

        Else

            'Pnl ESQUERDA
            pnlEsquerda.Width = Convert.ToInt32(pnlMain.Width / 2)
            pnlEsquerda.Height = pnlMain.Height - 20

            ' pnlLivro and then dGridLivro are sized from pnlEsquerda, so pnlEsquerda must be set
            ' first. ConfigurarGridLivro later derives column widths from dGridLivro.Width.
            pnlLivro.Width = pnlEsquerda.Width - 20
            pnlLivro.Height = pnlEsquerda.Height - pnlLivro.Top - 10

            dGridLivro.Width = pnlLivro.Width - 20

            'PnlENTRADA A SAÍDA
            pnlES.Left = pnlEsquerda.Left + pnlEsquerda.Width + 10
            ' pnlES fills the right part, starting 10 pixels after pnlEsquerda and ending 10
            ' before pnlMain's edge. If pnlEsquerda sits at Left 0 and is 630 wide inside a
            ' 1260-pixel pnlMain, pnlES starts at 640 and is 610 wide.
            pnlES.Width = pnlMain.Width - pnlES.Left - 10
            pnlES.Height = pnlEsquerda.Height

            tabES.Width = pnlES.Width - 20

            'Enquadrar tabES
            dGridSaida.Width = tabES.Width - 20
            dGridEntrada.Width = tabES.Width - 20

            'PnlEditar Saída
            pnlEditarS.Width = dGridSaida.Width
            pnlEditarE.Width = dGridEntrada.Width

            'SAÍDA
            Dim dif As Integer = txtHistoricoSC.Width - txtValorS.Width
            txtHistoricoSC.Width = Convert.ToInt32(pnlEditarS.Width * 0.4)
            cmbHistoricoS.Width = Convert.ToInt32(pnlEditarS.Width * 0.4)
            txtValorS.Width = Convert.ToInt32(pnlEditarS.Width * 0.4) - dif
            ' The save, delete and new buttons share one left edge, 40 pixels past the history
            ' box.
            btnSalvarS.Left = txtHistoricoSC.Left + txtHistoricoSC.Width + 40

            btnExcluirS.Left = btnSalvarS.Left
            btnNovaS.Left = btnSalvarS.Left

            'ENTRADA
            Dim dif2 As Integer = txtHistoricoEC.Width - txtValorE.Width
            txtHistoricoEC.Width = Convert.ToInt32(pnlEditarE.Width * 0.4)
            cmbHistoricoE.Width = Convert.ToInt32(pnlEditarE.Width * 0.4)
            txtValorE.Width = Convert.ToInt32(pnlEditarE.Width * 0.4) - dif2
            btnSalvarE.Left = txtHistoricoEC.Left + txtHistoricoEC.Width + 40

            btnExcluirE.Left = btnSalvarE.Left
            btnNovaE.Left = btnSalvarE.Left

            'Centralizar Botões
            pnlBtn.Left = Convert.ToInt32(tabES.Width / 3)

            'Histórico do Livro
            pnlHistoricoLivro.Width = tabES.Width
            ' Because the box's own Left is subtracted, its right edge lands at 70% of the panel
            ' width.
            txtHistoricoLivro.Width = Convert.ToInt32(pnlHistoricoLivro.Width * 0.7) - txtHistoricoLivro.Left

        End If

    End Sub

    ''' <summary>
    ''' The window geometry is saved before the edit check, so it is written even when closing is
    ''' then cancelled.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Gravar config_Livro.txt com formato e tamanho da tela
        Select Case Me.WindowState
            ' Geometry is captured only in normal state. A maximized or minimized window keeps the
            ' previous values and skips Write_configTXT.
            Case FormWindowState.Normal
                strMinMax = "Normal"
                xOrigem = Me.Location.X
                yOrigem = Me.Location.Y
                wSize = Me.Size.Width
                hSize = Me.Size.Height

                Write_configTXT()

            Case FormWindowState.Maximized

        End Select

        ' When cliqueSair is True, both the unsaved-edit check and the frmRelatorio disposal are
        ' skipped.
        If cliqueSair Then

        Else
            ' The exit dataset is checked only if the entry dataset reports no edits.
            Dim respSave As Boolean = VerificarESeditada(dSetEntrada)
            If Not respSave Then
                respSave = VerificarESeditada(dSetSaida)
            End If

            If respSave Then

                ' The dialog answers through the shared saveMsg field. When saveMsg is True,
                ' closing is cancelled and the form stays open with btnAtualizarLC enabled.
                frmMsgSaveLivro.ShowDialog()

                If saveMsg Then

                    btnAtualizarLC.Enabled = True
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            frmRelatorio.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Puts the caret after the last character, where KeyPress appends digits. A SelectionStart
    ''' past the end is clamped to the text length.
    ''' </summary>
    Private Sub txtDinheiro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorE.Click, txtValorS.Click, txtDinheiro.Click
        DirectCast(sender, TextBox).SelectionStart = DirectCast(sender, TextBox).Text.Length + 1
    End Sub

    Private Sub txtDinheiro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorE.GotFocus, txtValorS.GotFocus, txtDinheiro.GotFocus

    End Sub

    ''' <summary>
    ''' First stage of the amount filter. It runs before KeyPress for the same key and sets
    ''' nonNumberEntered, which KeyPress reads to discard the character. The flag is cleared on
    ''' every key, so only the current key's verdict counts.
    ''' </summary>
    Private Sub txtDinheiro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtValorE.KeyDown, txtValorS.KeyDown, txtDinheiro.KeyDown

        nonNumberEntered = False

        Select Case e.KeyCode

            ' Enter leaves the flag clear, so KeyPress also receives the carriage return and moves
            ' focus again.
            Case Keys.Enter

                If DirectCast(sender, TextBox).Name.Equals("txtValorE") Then
                    btnSalvarE.Focus()

                End If

                If DirectCast(sender, TextBox).Name.Equals("txtValorS") Then
                    btnSalvarS.Focus()

                End If

            Case Keys.Back

                ' Backspace with the whole text selected resets the box to zero and sets the flag,
                ' so KeyPress does not also drop a digit. With a partial or empty selection,
                ' KeyPress shifts the amount right by one digit.
                If DirectCast(sender, TextBox).SelectionLength = DirectCast(sender, TextBox).TextLength Then
                    DirectCast(sender, TextBox).Text = "0,00"
                    nonNumberEntered = True
                End If

            Case Keys.D0 To Keys.D9

                ' When the whole text is selected, a digit replaces it: the box is emptied here,
                ' and KeyPress builds the amount from the emptied text.
                If DirectCast(sender, TextBox).SelectionLength = DirectCast(sender, TextBox).TextLength Then
                    DirectCast(sender, TextBox).Text = ""
                End If

            ' Numeric keypad digits follow the same rule as the top-row digits.
            Case Keys.NumPad0 To Keys.NumPad9

                If DirectCast(sender, TextBox).SelectionLength = DirectCast(sender, TextBox).TextLength Then
                    DirectCast(sender, TextBox).Text = ""
                End If

            Case Keys.Tab
                Exit Sub

            ' All other keys, such as letters and punctuation, are marked here, and their
            ' characters are discarded in KeyPress.
            Case Else

                nonNumberEntered = True

                e.Handled = True

        End Select

    End Sub

    ''' <summary>
    ''' Second stage of the amount filter. It rewrites the whole text on each accepted key, so the
    ''' box always shows a formatted amount with two decimals.
    ''' </summary>
    Private Sub txtDinheiro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorE.KeyPress, txtValorS.KeyPress, txtDinheiro.KeyPress

        ' A key rejected by KeyDown arrives here with the flag set, and its character is dropped.
        If nonNumberEntered = True Then
            e.Handled = True

            Exit Sub
        End If

        Select Case e.KeyChar

            Case Chr(8)
                Dim strtxt, strANTES, strDEPOIS As String
                Dim numberLong As Long
                Dim numberDouble As Double

                strtxt = Trim(DirectCast(sender, TextBox).Text)

                ' Backspace drops the last digit of the unformatted value and divides by 100
                ' again, shifting the amount one place right. If the unformatted text is 1234, the
                ' remainder 123 is shown as 1.23 with the culture's separators.
                strANTES = RetiraFormatacao(strtxt)
                strDEPOIS = strANTES.Remove(strANTES.Length - 1, 1)

                numberLong = Long.Parse(strDEPOIS)
                numberDouble = numberLong / 100

                DirectCast(sender, TextBox).Text = Format(numberDouble, "###,###,##0.00")
                ' The caret goes back to the end after the text is replaced, ready for the next
                ' digit.
                DirectCast(sender, TextBox).SelectionStart = DirectCast(sender, TextBox).Text.Length + 1

                e.Handled = True

            ' In txtDinheiro, Enter is left unhandled and reaches the control. In the two value
            ' boxes, it moves focus to the matching save button and is consumed.
            Case Chr(13)

                If DirectCast(sender, TextBox).Name.Equals("txtDinheiro") Then

                Else

                    If DirectCast(sender, TextBox).Name.Equals("txtValorE") Then
                        btnSalvarE.Focus()

                        e.Handled = True

                    Else
                        If DirectCast(sender, TextBox).Name.Equals("txtValorS") Then
                            btnSalvarS.Focus()

                            e.Handled = True

                        End If
                    End If

                End If

            ' The new digit is combined with the current text by InsereDigito, and the result is
            ' read as a whole number of cents. If Convert.ToInt64 cannot parse the text or the
            ' value exceeds the Long range, the exception is caught and the keystroke is dropped
            ' with the box unchanged.
            Case "0" To "9"

                'Receber o valor digitado no textBox
                Dim teclaDigitada As Char
                Dim strValor_Decimal, valor_NoTxtBox As String
                Dim strValor_Double As Double

                teclaDigitada = e.KeyChar
                strValor_Decimal = Trim(DirectCast(sender, TextBox).Text)
                valor_NoTxtBox = InsereDigito(teclaDigitada, strValor_Decimal)

                Try
                    strValor_Double = Convert.ToInt64(valor_NoTxtBox)
                    ' Dividing by 100 turns cents into the displayed amount: 12345 becomes 123.45,
                    ' shown with grouping and two decimals.
                    strValor_Double = strValor_Double / 100
                Catch ex As Exception

                    e.Handled = True
                    Exit Sub

                End Try

                DirectCast(sender, TextBox).Text = Format(strValor_Double, "###,###,##0.00")
                DirectCast(sender, TextBox).SelectionStart = DirectCast(sender, TextBox).Text.Length + 1

                e.Handled = True

            ' Characters whose key passed KeyDown but are not digits, such as symbols typed with
            ' Shift on the digit row, are swallowed here.
            Case Else

                DirectCast(sender, TextBox).SelectionStart = DirectCast(sender, TextBox).Text.Length + 1
                e.Handled = True

        End Select

    End Sub

    Private Sub txtDinheiro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDinheiro.Leave

        Dim tecla As Keys = Keys.Tab

        If Not Me.IsInputKey(tecla) Then

        End If

    End Sub

    ''' <summary>
    ''' Reports True for every date; the argument is not read.
    ''' </summary>
    Private Function DataExisteNoLivro(ByVal dataSelecionada As Date) As Boolean

        Return True
    End Function


    ''' <summary>
    ''' Applies headers, widths, formats and alignment to the book grid, but only once dSetLivroMes
    ''' holds at least one table. The grid needs at least six columns.
    ''' </summary>
    Private Sub ConfigurarGridLivro()
        '###########################################################################

        If dSetLivroMes.Tables.Count <= 0 Then

        Else

            ' A 7-point regular font in the grid's current font family, applied to the column
            ' headers only.
            Dim fonte As New Font(dGridLivro.DefaultCellStyle.Font.FontFamily, 7.0F, FontStyle.Regular)

            Dim linhas As Integer = dGridLivro.Rows.Count

            If linhas > 0 Then

            End If

            With dGridLivro
                'TELA GRANDE
                .ColumnHeadersDefaultCellStyle.Font = fonte
            End With

            ' Column 0 is hidden; columns 1 to 5 must exist, or the indexing below throws.
            dGridLivro.Columns(0).Visible = False

            dGridLivro.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke

            'SET do Cabeçalho
            'Telas pequenas    
            With dGridLivro.Columns(1)
                .HeaderText = "DIA"
                ' Widths are fractions of the whole grid width: 8% + 32% + 3 × 18% = 94%, leaving
                ' 6% outside the five columns. On a 500-pixel grid, that gives 40, 160, 90, 90 and
                ' 90 pixels.
                .Width = Convert.ToInt32(0.08 * dGridLivro.Width)
                ' The "dd" format shows only the day number of the date value.
                .DefaultCellStyle.Format = "dd"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            End With

            With dGridLivro.Columns(2)
                'TELA PEQUENA
                .HeaderText = " HISTÓRICO DO LIVRO"
                .Width = Convert.ToInt32(0.32 * dGridLivro.Width)

            End With

            With dGridLivro.Columns(3)
                .HeaderText = "ENTRADA "
                'Telas Pequenas 
                .Width = Convert.ToInt32(0.18 * dGridLivro.Width)
                .DefaultCellStyle.Format = "###,###,##0.00"
                ' An empty NullValue makes a null amount show as a blank cell.
                .DefaultCellStyle.NullValue = ""
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            End With

            With dGridLivro.Columns(4)
                .HeaderText = "SAÍDA "
                'Telas Pequenas
                .Width = Convert.ToInt32(0.18 * dGridLivro.Width)
                .DefaultCellStyle.Format = "###,###,##0.00"
                .DefaultCellStyle.NullValue = ""
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.NullValue = ""
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            End With

            With dGridLivro.Columns(5)
                .HeaderText = "SALDO "
                'Telas Pequenas 
                .Width = Convert.ToInt32(0.18 * dGridLivro.Width)
                .DefaultCellStyle.Format = "###,###,##0.00"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.NullValue = ""
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            End With

            'remove a ordenação de colunas no DataGridView
            With dGridLivro
                ' Sorting is turned off on the visible columns, so clicking a header cannot
                ' reorder the rows.
                .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(5).SortMode = DataGridViewColumnSortMode.NotSortable

            End With

        End If


    End Sub

    ''' <summary>
    ''' Alternative layout: it deselects the first row, gives the row headers 2% of the width and
    ''' sizes the columns at 6% + 30% + 3 × 18%, 92% in all including the row headers. Header
    ''' sorting is left at the grid's default.
    ''' </summary>
    Private Sub ConfigurarGridLivroOLD()

        '###########################################################################

        Dim linhas As Integer = dGridLivro.Rows.Count

        If linhas > 0 Then
            dGridLivro.Rows(0).Selected = False
        End If

        With dGridLivro
            .RowHeadersWidth = Convert.ToInt32(0.02 * dGridLivro.Width)
        End With

        dGridLivro.Columns(0).Visible = False

        dGridLivro.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke

        With dGridLivro.Columns(1)
            .HeaderText = "Dia"
            .Width = Convert.ToInt32(0.06 * dGridLivro.Width)
            .DefaultCellStyle.Format = "dd"

        End With

        With dGridLivro.Columns(2)
            .HeaderText = "Histórico "
            .Width = Convert.ToInt32(0.3 * dGridLivro.Width)

        End With

        With dGridLivro.Columns(3)
            .HeaderText = "Entrada"
            .Width = Convert.ToInt32(0.18 * dGridLivro.Width)
            .DefaultCellStyle.Format = "###,###,##0.00"
            .DefaultCellStyle.Alignment = (DataGridViewContentAlignment.MiddleRight)
            .HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)


        End With

        With dGridLivro.Columns(4)
            .HeaderText = "Saída"
            .Width = Convert.ToInt32(0.18 * dGridLivro.Width)
            .DefaultCellStyle.Format = "###,###,##0.00"
            .DefaultCellStyle.Alignment = (DataGridViewContentAlignment.MiddleRight)
            .DefaultCellStyle.NullValue = ""
            .HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)

        End With

        With dGridLivro.Columns(5)
            .HeaderText = "Saldo"
            .Width = Convert.ToInt32(0.18 * dGridLivro.Width)
            .DefaultCellStyle.Format = "###,###,##0.00"
            .DefaultCellStyle.Alignment = (DataGridViewContentAlignment.MiddleRight)
            .DefaultCellStyle.NullValue = ""

            .HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)

        End With


    End Sub

    ''' <summary>
    ''' Alternative layout with a 3% row-header band and columns of 6% + 43% + 3 × 15%, 97% in all,
    ''' with sorting turned off as in ConfigurarGridLivro. On a 600-pixel grid, the history column
    ''' is 258 pixels.
    ''' </summary>
    Private Sub ConfigurarGridLIvroOLDOLD()


        dGridLivro.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke

        dGridLivro.Columns(0).Visible = False

        With dGridLivro
            .RowHeadersWidth = Convert.ToInt32(0.03 * dGridLivro.Width)
        End With

        With dGridLivro.Columns(1)
            .HeaderText = "Dia"
            .Width = Convert.ToInt32(0.06 * dGridLivro.Width)
            .DefaultCellStyle.Format = "dd"

        End With

        With dGridLivro.Columns(2)
            .HeaderText = "Histórico "
            .Width = Convert.ToInt32(0.43 * dGridLivro.Width)

        End With

        With dGridLivro.Columns(3)
            .HeaderText = "Entrada"
            .Width = Convert.ToInt32(0.15 * dGridLivro.Width)
            .DefaultCellStyle.Format = "###,###,##0.00"
            .DefaultCellStyle.Alignment = (DataGridViewContentAlignment.MiddleRight)
            .HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)

        End With

        With dGridLivro.Columns(4)
            .HeaderText = "Saída"
            .Width = Convert.ToInt32(0.15 * dGridLivro.Width)
            .DefaultCellStyle.Format = "###,###,##0.00"
            .DefaultCellStyle.Alignment = (DataGridViewContentAlignment.MiddleRight)
            .DefaultCellStyle.NullValue = ""
            .HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)

        End With

        With dGridLivro.Columns(5)
            .HeaderText = "Saldo"
            .Width = Convert.ToInt32(0.15 * dGridLivro.Width)
            .DefaultCellStyle.Format = "###,###,##0.00"
            .DefaultCellStyle.Alignment = (DataGridViewContentAlignment.MiddleRight)
            .DefaultCellStyle.NullValue = ""

            .HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)

        End With

        With dGridLivro
            .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(5).SortMode = DataGridViewColumnSortMode.NotSortable

        End With

    End Sub

    Private Sub AddColunaHistoricoDataSetES()

        Dim dCol As New DataColumn
        dCol.ColumnName = "Historico"
    End Sub

    ''' <summary>
    ''' The flag gates dGridLivro_SelectionChanged. Selection changes before any mouse press, or
    ''' after the handler clears the flag to restore the previous row, are ignored.
    ''' </summary>
    Private Sub dGridLivro_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGridLivro.MouseDown

        cliqueGridLivro = True

        tabES.Enabled = True

    End Sub

    ''' <summary>
    ''' Has no Handles clause. It enables the entry editor only when AnoCurrentUltimoPenultimo
    ''' returns True, and sets the click flag whatever MovimentoAlterado reports.
    ''' </summary>
    Private Sub dGridLivro_MouseDownOLD(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If AnoCurrentUltimoPenultimo() Then
            pnlEditarE.Enabled = True

        Else
            pnlEditarE.Enabled = False
        End If

        cliqueGridLivro = True

        Dim Movimento As Boolean = MovimentoAlterado()
        rowSelProgramaticamente = False


        If Movimento Then
            cliqueGridLivro = True

        Else

        End If

    End Sub

    ''' <summary>
    ''' Loads the selected book row into the entry and exit editors. It first offers to keep pending
    ''' edits on the current row.
    ''' </summary>
    Private Sub dGridLivro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dGridLivro.SelectionChanged

        If cliqueGridLivro = False Then
            Exit Sub
        End If

        ' Same edit check as on closing: the exit dataset is consulted only when the entry dataset
        ' reports no edits.
        Dim respSave As Boolean = VerificarESeditada(dSetEntrada)
        If Not respSave Then
            respSave = VerificarESeditada(dSetSaida)
        End If

        If respSave Then

            frmMsgSaveLivro.ShowDialog()

            ' The flag must be cleared before indexGridLivro is reselected. Setting Selected
            ' raises SelectionChanged again, and with the flag False that nested call exits at
            ' once instead of prompting a second time. The user stays on the previous row with the
            ' edits intact.
            If saveMsg Then
                cliqueGridLivro = False
                btnAtualizarLC.Enabled = True
                dGridLivro.Rows(indexGridLivro).Selected = True
                Exit Sub
            End If
        End If

        ' The entry and exit panels are cleared before the new row is loaded.
        LimparInterfaceEntradaSaida()

        btnZerarLinha.Enabled = False
        ' dataInvalida is reset here so GridLivroRowSelecionada can set it. When it comes back
        ' True, the editors stay cleared and btnZerarLinha stays disabled.
        dataInvalida = False

        GridLivroRowSelecionada()

        If dataInvalida Then
            Exit Sub
        End If

        DetalhesRowSelecionadaGridLivro()
        pnlEditarE.Enabled = True
        pnlEditarS.Enabled = True

        btnNovaE.Enabled = True
        btnNovaS.Enabled = True

        btnZerarLinha.Enabled = True

        pnlHistoricoLivro.Enabled = True

        ' For a freshly loaded row, the editors are open, but both save buttons and btnAtualizarLC
        ' start disabled.
        btnSalvarE.Enabled = False
        btnSalvarS.Enabled = False

        btnAtualizarLC.Enabled = False

    End Sub

    ''' <summary>
    ''' Fills dSetSaldo from the year's existing Saldo table and appends one row per calendar day.
    ''' It then sets the version names and calls InsertSaldo_com_dSetSaldo. It creates no tables, so
    ''' the Saldo table for ano must already exist.
    ''' </summary>
    Public Sub IncluirAnoFiscal_OLd(ByVal ano As Integer)

        Try

            ' The Finally block closes the connection on every path, including the Exit Sub in
            ' Catch.
            myConexaoF.Open()

            Dim str_SQL As String = String.Empty

            Dim nomeTable As String = "Saldo" & ano

            ' Ler no Firebird as linhas da Table Saldo
            'SET str_SQL
            str_SQL = "SELECT * FROM "

            str_SQL &= nomeTable


            'SET cmd
            Dim sqlCmd As New FirebirdSql.Data.FirebirdClient.FbCommand(str_SQL, myConexaoF)

            'SET DataAdapter
            objAdaptadorF.SelectCommand = sqlCmd

            'Fill dSetSaldo (Vazio) com AdaptadorF STRBuild SQL / MyConexao firebird 
            objAdaptadorF.Fill(dSetSaldo, "saldo")

        Catch ex As Exception
            ' A failed read reports the error and leaves before any rows are generated.
            MsgBox("Erro ao acessar o banco de dados. Ano não foi incluído." & vbCrLf & ex.Message, MsgBoxStyle.Information, "Erro ao incluir ano...")
            Exit Sub
        Finally
            myConexaoF.Close()

        End Try

        Dim numMes As Integer = 0

        Do

            ' arrDiasDoMes is indexed by month from 0, so index 1 is February, which gets 29 days
            ' whenever ano is divisible by 4.
            Dim diasDoMes As Integer = arrDiasDoMes(numMes)
            Dim NumDia As Integer

            If numMes = 1 Then

                If ano Mod 4 = 0 Then
                    diasDoMes = 29

                End If

            End If

            For NumDia = 0 To diasDoMes - 1


                Dim strD As String = Format(NumDia + 1, "0#")
                Dim numMesFormat As String = Format(numMes + 1, "0#")
                Dim strano As String
                strano = Convert.ToString(ano)


                ' The date text is built day first (day 1 of month index 1 gives "01/02/" plus the
                ' year), so Convert.ToDateTime must run under a culture that reads dd/MM/yyyy.
                Dim dataDT As Date = Convert.ToDateTime(strD & "/" & numMesFormat & "/" & strano)

                ' Rows go to Tables(0), so the Fill above must have made "saldo" the first table
                ' in dSetSaldo. Only column 1 receives the date; the other columns keep their
                ' defaults.
                Dim rowDT As DataRow = dSetSaldo.Tables(0).NewRow
                rowDT.Item(1) = dataDT

                dSetSaldo.Tables(0).Rows.Add(rowDT)

            Next
            numMes += 1

        Loop Until numMes = 12
        '===========================================================================================

        strLivroVersao = "Saldo" & ano
        ' strLivroVersao and strSaldoVersao both name the Saldo table. All four names are set
        ' before InsertSaldo_com_dSetSaldo runs.
        strSaldoVersao = "Saldo" & ano
        strEntradaSaidaVersao = "EntradaSaida" & ano
        strSaldoAnteriorVersao = "SaldoAnterior" & ano

        InsertSaldo_com_dSetSaldo()

    End Sub

    ''' <summary>
    ''' Each statement opens and closes the connection on its own, and its errors are swallowed, so
    ''' a missing table does not stop its generator from being dropped. The generator and trigger
    ''' datasets are refreshed afterwards.
    ''' </summary>
    Private Sub ExcluirTable(ByVal nomeTabela As String)
        'Desc: desfaz a inclusao do ano - exclui a table e seu generator
        Dim arrComandos() As String = {"DROP TABLE " & nomeTabela, "DROP GENERATOR GEN_" & nomeTabela}
        For Each strComando As String In arrComandos
            Try
                myConexaoF.Open()
                Dim dCmnd As New FbCommand(strComando, myConexaoF)
                dCmnd.ExecuteNonQuery()
            Catch ex As Exception
            Finally
                myConexaoF.Close()
            End Try
        Next
        PreencherdSetGenerator_dSetTrigger()
    End Sub

    ''' <summary>
    ''' Builds a fiscal year in order: the EntradaSaida, Saldo and SaldoAnterior tables, then one
    ''' SaldoAnterior row, then one Saldo row per day. Returns False after dropping all three tables
    ''' on any failure, and True once the daily rows have been passed to InsertSaldo_com_dSetSaldo.
    ''' </summary>
    Public Function IncluirAnoFiscal(ByVal ano As Integer) As Boolean
        ' The generator and trigger datasets are refreshed before the table creators run.
        PreencherdSetGenerator_dSetTrigger()

        'CRIAR TABELA EntradaSaida ################################################################
        Dim numeroVersao As Integer = 0

        ' Creation and cleanup use the field anoAincluir, while the read and the generated dates
        ' use ano. Both must name the same year for the read to find the new table.
        Dim criouTabela As Boolean = CriarTableEntradaSaidaFB(anoAincluir)

        ' A failed step jumps to Sair and skips the later creations.
        If Not criouTabela Then
            GoTo Sair

        End If

        'CRIAR TABELA Saldo #######################################################################
        criouTabela = CriarTableSaldoFB(anoAincluir)
        If Not criouTabela Then
            GoTo Sair

        End If

        'CRIAR TABELA SaldoAnterior################################################################

        criouTabela = CriarTableSaldoAnteriorFB(anoAincluir)

Sair:

        ' On any creation failure, or when the new Saldo table cannot be read, all three table
        ' names are dropped, so no partial year is left. The method then returns False.
        If Not criouTabela Then

            ' Cleanup drops all three names even when some were never created; ExcluirTable
            ' ignores the resulting errors.
            Dim strTableEnt As String = "EntradaSaida" & anoAincluir

            ExcluirTable(strTableEnt)


            Dim strTableSald As String = "Saldo" & anoAincluir

            ExcluirTable(strTableSald)

            Dim strTableSalAnt As String = "SaldoAnterior" & anoAincluir

            ExcluirTable(strTableSalAnt)

            MsgBox("Erro ao acessar o banco de dados. Ano não foi incluído.", MsgBoxStyle.Information, "Erro ao incluir ano...")

            Return False

        End If

        'into table Saldo Anterior#################################################################
        Dim strTbSalAnt As String = "SaldoAnterior" & anoAincluir

        ' SaldoAnterior receives its row before the Saldo table is read.
        InsertLinha_table_SaldoAnterior(strTbSalAnt)
        '#########################################################################################

        Try

            myConexaoF.Open()

            Dim str_SQL As String = String.Empty

            Dim nomeTable As String = "Saldo" & ano

            ' Ler no Firebird as linhas da Table Saldo
            'SET str_SQL
            str_SQL = "SELECT * FROM "

            str_SQL &= nomeTable


            'SET cmd
            Dim sqlCmd As New FirebirdSql.Data.FirebirdClient.FbCommand(str_SQL, myConexaoF)

            'SET DataAdapter
            objAdaptadorF.SelectCommand = sqlCmd

            'Fill dSetSaldo (Vazio) com AdaptadorF STRBuild SQL / MyConexao firebird 
            objAdaptadorF.Fill(dSetSaldo, "saldo")

        Catch ex As Exception
            ' A failed read clears criouTabela and jumps back to Sair, so the new tables are
            ' dropped. Finally still closes the connection on the way out.
            criouTabela = False
            GoTo Sair
        Finally
            myConexaoF.Close()

        End Try


        Dim numMes As Integer = 0

        Do

            Dim diasDoMes As Integer = arrDiasDoMes(numMes)
            Dim NumDia As Integer

            If numMes = 1 Then

                ' Same day generation as IncluirAnoFiscal_OLd: February gets 29 days when ano is
                ' divisible by 4, and the date text is parsed day first.
                If ano Mod 4 = 0 Then
                    diasDoMes = 29

                End If

            End If

            For NumDia = 0 To diasDoMes - 1


                Dim strD As String = Format(NumDia + 1, "0#")
                Dim numMesFormat As String = Format(numMes + 1, "0#")
                Dim strano As String
                strano = Convert.ToString(ano)


                Dim dataDT As Date = Convert.ToDateTime(strD & "/" & numMesFormat & "/" & strano)

                Dim rowDT As DataRow = dSetSaldo.Tables(0).NewRow
                ' Only column 1 is set, and rows are appended to Tables(0), which the Fill must
                ' have created as "saldo".
                rowDT.Item(1) = dataDT

                dSetSaldo.Tables(0).Rows.Add(rowDT)

            Next
            numMes += 1

        Loop Until numMes = 12
        '===========================================================================================

        strLivroVersao = "Saldo" & ano
        strSaldoVersao = "Saldo" & ano
        strEntradaSaidaVersao = "EntradaSaida" & ano
        strSaldoAnteriorVersao = "SaldoAnterior" & ano

        InsertSaldo_com_dSetSaldo()

        ' Once InsertSaldo_com_dSetSaldo returns, the method reports True; nothing from that call
        ' changes the result.
        Return True

    End Function

End Class
