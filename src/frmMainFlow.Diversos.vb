' Helpers for the main ledger form: they total the entry and exit grids, detect unsaved edits
' before month navigation or the receipt window, keep the trial counter that limits entry or exit
' details added without a valid serial, rebuild the prior-balance table, open the term windows and
' pick a backup file name. Shared form state links them: mesSelecionado and anoSelecionado choose
' the month shown, salvarES and saveMsg carry the save decision, and strCliquesPermitidos holds
' the count that ValidarSalvarEdicao checks and AddClique_NRFthorDll increments and writes. Option
' Compare Text makes the string comparisons with = in this file case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class frmMainFlow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds up column index 4 of the first table of dSetEntrada and of dSetSaida into two Decimal
    ''' totals and shows them in the total labels; CDec is applied to each cell with no null check.
    ''' </summary>
    Private Sub TotalizarES_OLD()
        Dim contLinhas As Integer
        Dim entradas As Decimal
        Dim saidas As Decimal

        'totaliza entradas
        contLinhas = dSetEntrada.Tables(0).Rows.Count
        For i As Integer = 0 To contLinhas - 1
            entradas += CDec(dSetEntrada.Tables(0).Rows(i).Item(4))
        Next

        'totaliza saidas
        contLinhas = dSetSaida.Tables(0).Rows.Count
        For i As Integer = 0 To contLinhas - 1
            saidas += CDec(dSetSaida.Tables(0).Rows(i).Item(4))
        Next

        ' The format always shows at least "0.00", and the group and decimal separators follow the
        ' current culture.
        lblTotalEntrada.Text = Format(entradas, "###,###,##0.00")
        lblTotalSaida.Text = Format(saidas, "###,###,##0.00")
    End Sub

    ''' <summary>
    ''' Reports whether the first table of the given DataSet has any row whose RowState is not
    ''' Unchanged (added, modified or deleted); a DataSet with no tables or no rows gives False.
    ''' </summary>
    Private Function VerificarESeditada(ByVal dSetModelo As DataSet) As Boolean
        Dim numLinhas As Integer = 0
        numLinhas = dSetModelo.Tables.Count

        If numLinhas > 0 Then
            numLinhas = dSetModelo.Tables(0).Rows.Count
            If numLinhas > 0 Then
                For i As Integer = 0 To numLinhas - 1
                    If dSetModelo.Tables(0).Rows(i).RowState = DataRowState.Unchanged Then
                        'nao faz nada
                    Else
                        ' Stops at the first changed row, because one is enough to require a save.
                        Return True
                    End If
                Next
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Takes the year from the four characters after position five of strSaldoVersao (for a name of
    ''' the form saldoNNNN this is NNNN) and compares it with intLicenca. If intLicenca holds N,
    ''' year N-1 returns True and year N returns False.
    ''' </summary>
    Private Function LicencaIncluiAnoCorrente() As Boolean
        Dim anoCorrente As Integer = CInt(strSaldoVersao.Substring(5, 4))
        If anoCorrente > (intLicenca - 1) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Compares the given year with the year of the most recent ledger that has a balance, taken
    ''' from the same character positions as the saldoNNNN table name.
    ''' </summary>
    Private Function VerificarAnoCurrent_AnoLastDay(ByVal anoCorrente As Integer) As String
        Dim ANOlastDay As String
        Dim intanoLastDay As Integer
        ANOlastDay = GetLivroMaisRecenteComSaldo()
        ' GetLivroMaisRecenteComSaldo signals failure with the text "erro", which maps to "sem
        ' movimento".
        If ANOlastDay = "erro" Then
            'sem movimento
            Return "sem movimento"
        Else
            ANOlastDay = ANOlastDay.Substring(5, 4)
            intanoLastDay = CInt(ANOlastDay)
            ' Equal years fall through to "maior", so "menor" means strictly earlier.
            If anoCorrente < intanoLastDay Then
                Return "menor"
            Else
                Return "maior"
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs a COUNT(*) against the current saldo table into a local DataSet that is then dropped,
    ''' so the True result only means the query ran without an exception.
    ''' </summary>
    Public Function ContaRegistros() As Boolean
        'verifica numero de rows em saldoXXXX
        Dim dSetaux As New DataSet
        Dim myCommand As OleDb.OleDbCommand
        Dim strCommand As String = String.Empty

        Try
            myConexao.Open()
            strCommand = "SELECT COUNT(*) FROM "
            strCommand = strCommand & strSaldoVersao
            myCommand = New OleDb.OleDbCommand(strCommand, myConexao)
            objAdaptador.SelectCommand = myCommand
            objAdaptador.Fill(dSetaux, "count")
            Return True
        Catch ex As Exception
            MsgBox("Banco de dados com problemas." & vbCrLf & "O sistema retornou:" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
            Return False
        Finally
            ' The connection is closed on both paths, so each call opens and closes it itself.
            myConexao.Close()
        End Try
    End Function

    ''' <summary>
    ''' Raises the trial counter by one and overwrites nrfthor.dll in the startup folder with two
    ''' lines: the encoded installation number and the encoded counter.
    ''' </summary>
    Private Sub AddClique_NRFthorDll()
        'Desc: soma um ao contador de acrescimos do periodo de teste, em nrfthor.dll
        Dim nrfthorFileName As String = Application.StartupPath & "/nrfthor.dll"
        Dim cliques As Integer = 0
        ' A count that does not parse becomes 0, so the stored value is then 1.
        Integer.TryParse(strCliquesPermitidos, cliques)
        cliques = cliques + 1
        strCliquesPermitidos = Convert.ToString(cliques)
        Try
            System.IO.File.WriteAllLines(nrfthorFileName, New String() {CriptografarNumero(strNumeroInstalacaoRFthor), CriptografarNumero(strCliquesPermitidos)}, System.Text.Encoding.Default)
        Catch ex As Exception
            ' If the file cannot be written, the in-memory count is set one above
            ' cliquesPermitidos, so the next ValidarSalvarEdicao call finds it over the limit and
            ' refuses.
            strCliquesPermitidos = Convert.ToString(cliquesPermitidos + 1)
        End Try
    End Sub

    ''' <summary>
    ''' Writes RFthor.dll in the user's ApplicationData folder with the installation number and the
    ''' incremented counter. Each character is stored as the hex of its character code, so a count
    ''' of "12" becomes "3132".
    ''' </summary>
    Private Sub AddClique_RFthorDll_OLD()

        Dim pathBase As String
        Dim RFthorFileDllPath As String
        Dim RFthorDll As IO.FileStream
        Dim RFrtext As IO.StreamWriter
        Dim stringRF As String
        Dim I As Integer
        Dim tamString As Integer
        Dim cliquesPermitidosLong As Integer
        Dim cliquesPermitidosLongStr As String

        'write file RFthor.dll in path ApplicationData
        pathBase = System.IO.Path.GetFullPath(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData))
        RFthorFileDllPath = pathBase & "\RFthor.dll"
        ' FileMode.Create truncates any existing file before the new lines are written.
        RFthorDll = New IO.FileStream(RFthorFileDllPath, IO.FileMode.Create, IO.FileAccess.Write)
        RFrtext = New IO.StreamWriter(RFthorDll)
        'write Numero de instalação
        stringRF = String.Empty
        tamString = Len(strNumeroInstalacaoRFthor)
        For I = 1 To tamString
            stringRF = stringRF & Hex(Asc(Mid(strNumeroInstalacaoRFthor, I, 1)))
        Next
        'write cliquesPermitidosLong
        cliquesPermitidosLong = CInt(strCliquesPermitidos)
        cliquesPermitidosLong = cliquesPermitidosLong + 1
        strCliquesPermitidos = Convert.ToString(cliquesPermitidosLong)
        cliquesPermitidosLongStr = String.Empty
        tamString = Len(strCliquesPermitidos)
        For I = 1 To tamString
            cliquesPermitidosLongStr = cliquesPermitidosLongStr & Hex(Asc(Mid(strCliquesPermitidos, I, 1)))
        Next
        'saving file
        Try
            RFrtext.WriteLine(stringRF)
            RFrtext.WriteLine(cliquesPermitidosLongStr)
            RFrtext.Close()
        Catch ex As Exception
            'há um bug write arquivo oculto no APPDATA/roaming. assim fica no local da aplicação
            strNumeroInstalacaoRFthor = strNumInstalacaoStandard
            strCliquesPermitidos = Convert.ToString(cliquesPermitidos + 1)
        Finally
            RFrtext.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same hex encoding as the RFthor variant, but only the incremented counter is written, to
    ''' rfxthor.dll in the startup folder.
    ''' </summary>
    Private Sub AddClique_rfxthorDll_OLD()
        'SO 64bits
        Dim rfxthorFileDllPath As String
        Dim rfxthorDll As IO.FileStream
        Dim rfxRtext As IO.StreamWriter
        Dim stringRFthor As String
        Dim I As Integer
        Dim tamString As Integer
        Dim cliquesPermitidosLong As Integer

        'write file rfxthor.dll in GarvaTix app path
        'file name memory dump for x64 computers
        rfxthorFileDllPath = Application.StartupPath
        rfxthorFileDllPath = rfxthorFileDllPath & "\rfxthor.dll"
        rfxthorDll = New IO.FileStream(rfxthorFileDllPath, IO.FileMode.Create, IO.FileAccess.Write)
        rfxRtext = New IO.StreamWriter(rfxthorDll)

        'write cliquesPermitidosLong
        cliquesPermitidosLong = CInt(strCliquesPermitidos)
        cliquesPermitidosLong = cliquesPermitidosLong + 1
        strCliquesPermitidos = Convert.ToString(cliquesPermitidosLong)
        stringRFthor = String.Empty
        tamString = Len(strCliquesPermitidos)
        For I = 1 To tamString
            stringRFthor = stringRFthor & Hex(Asc(Mid(strCliquesPermitidos, I, 1)))
        Next

        'saving file
        Try
            rfxRtext.WriteLine(stringRFthor)
            rfxRtext.Close()

        Catch ex As Exception
            'há um bug write arquivo oculto. assim fica no local da aplicação
            strCliquesPermitidos = Convert.ToString(cliquesPermitidos + 1)
        Finally
            rfxRtext.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when a month is selected, either dataset has pending row changes, and the
    ''' user sets saveMsg through frmMsgSaveLivro. Callers stop their own action on True.
    ''' </summary>
    Private Function SalvarESeditada() As Boolean
        Dim emEdicao As Boolean

        If mesSelecionado >= 0 Then
            'verificar entrada
            emEdicao = VerificarESeditada(dSetEntrada)
            If Not emEdicao Then
                'verificar saida
                emEdicao = VerificarESeditada(dSetSaida)
            End If
            If emEdicao Then
                frmMsgSaveLivro.ShowDialog()
                If saveMsg Then
                    'necessário salvar as 2 datasets juntas
                    Return True
                End If
            End If
        End If
        Return False

    End Function


    ''' <summary>
    ''' Moves to the next month, up to 12. The save check comes first so that unsaved edits are not
    ''' replaced by the new month's grid.
    ''' </summary>
    Private Sub picMesSeguinte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMesSeguinte.Click
        If mesSelecionado = 12 Then Exit Sub

        salvarES = SalvarESeditada()
        If salvarES Then Exit Sub
        lblSaldoMensalAnterior.Text = "0,00"
        mesSelecionado += 1
        ' formLoading is raised only while the combo index is set programmatically and is cleared
        ' before MostrarMesGridLivro reloads the grid.
        formLoading = True
        cmbMes.SelectedIndex = mesSelecionado
        formLoading = False
        MostrarMesGridLivro(mesSelecionado, anoSelecionado)
    End Sub

    ''' <summary>
    ''' Mirror of picMesSeguinte_Click for the previous month, with 1 as the lower bound.
    ''' </summary>
    Private Sub picMesAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMesAnterior.Click
        If mesSelecionado <= 1 Then Exit Sub

        salvarES = SalvarESeditada()
        If salvarES Then Exit Sub
        lblSaldoMensalAnterior.Text = "0,00"
        mesSelecionado -= 1
        formLoading = True
        cmbMes.SelectedIndex = mesSelecionado
        formLoading = False
        MostrarMesGridLivro(mesSelecionado, anoSelecionado)
    End Sub

    ''' <summary>
    ''' Preselects the report month in frmRelatorio, where the combo index is mesSelecionado - 1
    ''' (month 1 gives index 0). It then clicks the report's tstLivro button in code before opening
    ''' it modally.
    ''' </summary>
    Private Sub tstEscritaDoLivro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstEscritaDoLivro.Click
        'no save
        'no verificação dos saldos
        frmRelatorio.cmbMes.SelectedIndex = mesSelecionado - 1

        frmRelatorio.tstLivro.PerformClick()
        frmRelatorio.ShowDialog()
    End Sub

    Private Sub tstListagem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstListagem.Click
        'o relatório é escolhido em frmRelatorio
        frmRelatorio.cmbMes.SelectedIndex = mesSelecionado - 1
        frmRelatorio.ShowDialog()
    End Sub

    ''' <summary>
    ''' The receipt window opens only when SalvarESeditada does not ask the caller to stop.
    ''' </summary>
    Private Sub tstRecibo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstRecibo.Click
        salvarES = SalvarESeditada()
        If salvarES Then Exit Sub
        frmRecibo.ShowDialog()
    End Sub

    Private Sub mnuHistorico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHistorico.Click
        'no save
        'no verificação dos saldos
        frmHistorico2.Show()
    End Sub

    ''' <summary>
    ''' Totals columns 3 and 4 of the month ledger. DBNull or Nothing cells are skipped, and a cell
    ''' that CDec cannot convert is ignored, so it adds nothing to the total. With no tables the
    ''' method returns and the labels keep their previous values.
    ''' </summary>
    Private Sub TotalizarGridLivro()
        Dim contLinhas As Integer
        Dim entradas As Decimal
        Dim saidas As Decimal

        contLinhas = dSetLivroMes.Tables.Count
        If contLinhas <= 0 Then Return

        'totaliza entradas
        contLinhas = dSetLivroMes.Tables(0).Rows.Count
        ' Assigning Nothing to a Decimal sets it to 0, which starts both sums.
        entradas = Nothing
        saidas = Nothing

        For i = 0 To contLinhas - 1
            'entrada
            If dSetLivroMes.Tables(0).Rows(i).Item(3) Is DBNull.Value Then
            ElseIf dSetLivroMes.Tables(0).Rows(i).Item(3) Is Nothing Then
            Else
                Try
                    entradas += CDec(dSetLivroMes.Tables(0).Rows(i).Item(3))
                Catch ex As Exception

                End Try
            End If

            'saida
            If dSetLivroMes.Tables(0).Rows(i).Item(4) Is DBNull.Value Then
            ElseIf dSetLivroMes.Tables(0).Rows(i).Item(4) Is Nothing Then
            Else
                Try
                    saidas += CDec(dSetLivroMes.Tables(0).Rows(i).Item(4))
                Catch ex As Exception

                End Try
            End If
        Next

        lblTotalE.Text = Format(entradas, "###,###,##0.00")
        lblTotalS.Text = Format(saidas, "###,###,##0.00")
    End Sub

    Private Sub DesselecionarGridLivro()
        If dGridLivro.Rows.Count <= 0 Then Exit Sub

        For i As Integer = 0 To dGridLivro.Rows.Count - 1
            dGridLivro.Rows(i).Selected = False
        Next
    End Sub

    ''' <summary>
    ''' Makes sure the prior-balance table for the current version exists and is emptied, then
    ''' inserts its row through InsertLinha_table_SaldoAnterior. The dia and saldo arguments are not
    ''' read in this body.
    ''' </summary>
    Public Function UpdateOrCreateSaldoAnterior(ByVal dia As Date, ByVal saldo As Decimal) As Boolean
        'verificar se saldoAnteriorXXXX existe
        '   update saldoAnteriorXXXX
        '   criar tabela CriarTableSaldoAnteriorXXXX
        '       alterar para INT gen Id SaldoAnterior
        '       update saldoAnteriorXXXX
        Dim arrTabelas As New ArrayList
        Dim resposta As Boolean = False
        Dim sizeTab As Integer
        Dim strnew As String

        arrTabelas.Clear()
        arrTabelas = GetTablesSaldoAnterior()
        sizeTab = arrTabelas.Count
        For i = 0 To sizeTab - 1
            strnew = arrTabelas(i).ToString()
            ' Names are trimmed and compared case-insensitively under Option Compare Text.
            If Trim(strnew) = strSaldoAnteriorVersao Then
                resposta = True
                Exit For
            End If
        Next

        Dim strCmd As String
        If resposta = True Then
            'apagar linha anterior
            'criar linha
            strCmd = "DELETE  FROM "
            ' Deletes every row with IdSaldoAnterior above zero before the single new row is
            ' inserted.
            strCmd = strCmd & strSaldoAnteriorVersao & " Where IdSaldoAnterior>0"
            Dim cmdDelete As New FirebirdSql.Data.FirebirdClient.FbCommand(strCmd, myConexaoF)
            Try
                myConexaoF.Open()
                cmdDelete.ExecuteNonQuery()
            Catch ex As Exception
                ' A failed delete only shows a message; execution still reaches the insert and
                ' returns True.
                MsgBox("Verifique o valor do saldo anterior após Recalcular Saldos.->> " & " " & ex.Message, MsgBoxStyle.Information, "Conferir saldo anterior...")
            Finally
                myConexaoF.Close()
            End Try
        Else
            'criar tabela saldoAnteriorXXXX
            'criar linha
            Dim anoIni As Integer
            Dim flagAccessOK As Boolean = False

            ' The year for the new table comes from positions 5 to 8 of strSaldoVersao, as in
            ' LicencaIncluiAnoCorrente.
            anoIni = CInt(strSaldoVersao.Substring(5, 4))
            flagAccessOK = CriarTableSaldoAnteriorFB(anoIni)
            If Not flagAccessOK Then
                MsgBox("Não foi possível Recalcular Saldos. Acesso negado ao banco de dados.", MsgBoxStyle.Information, "Sem acesso...")
                ' Only a failure to create the table returns False; nothing is inserted in that
                ' case.
                Return False
            End If
        End If
        'insert linha
        InsertLinha_table_SaldoAnterior(strSaldoAnteriorVersao)
        Return True
    End Function

    ''' <summary>
    ''' Shows legislacao.rtf read-only in a frmTermo. If a form tagged "frmTermoL" is already open,
    ''' its handle is passed to ShowWindow and it is made topmost instead of opening a second copy.
    ''' </summary>
    Private Sub mnuLegislacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLegislacao.Click
        'ler legislacao.rtf
        'mostrar conteudo em frmTermo
        Dim pathStart As String
        Dim frmCols As New FormCollection
        frmCols = Application.OpenForms
        For Each frm As Form In frmCols
            If frm.Tag Is "frmTermoL" Then
                ShowWindow(frm.Handle, 9)
                frm.TopMost = True
                Exit Sub
            End If
        Next
        Dim frmTermoLeg As New frmTermo
        frmTermoLeg.Tag = "frmTermoL"

        pathStart = Application.StartupPath
        ' The file is read from the startup folder and LoadFile expects RTF content.
        frmTermoLeg.rchTermo.LoadFile(pathStart & "/legislacao.rtf")
        frmTermoLeg.rchTermo.ReadOnly = True
        frmTermoLeg.ShowDialog()
    End Sub
    ''' <summary>
    ''' Same pattern as the legislation menu with tag "frmTermoA" and abertura.rtf, but the text
    ''' stays editable.
    ''' </summary>
    Private Sub mnuAbertura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbertura.Click
        'Criar a partir do frmSaldoAnterior
        Dim pathStart As String
        Dim frmCols As New FormCollection
        frmCols = Application.OpenForms
        For Each frm As Form In frmCols
            If frm.Tag Is "frmTermoA" Then
                ShowWindow(frm.Handle, 9)
                frm.TopMost = True
                Exit Sub
            End If
        Next
        Dim frmTermoLeg As New frmTermo
        frmTermoLeg.Tag = "frmTermoA"

        pathStart = Application.StartupPath
        frmTermoLeg.rchTermo.LoadFile(pathStart & "/abertura.rtf")
        frmTermoLeg.rchTermo.ReadOnly = False
        frmTermoLeg.ShowDialog()
    End Sub
    ''' <summary>
    ''' Same pattern with tag "frmTermoE" and encerramento.rtf, also editable.
    ''' </summary>
    Private Sub mnuEncerramento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEncerramento.Click
        'Criar a partir do frmSaldoAnterior
        Dim pathStart As String
        Dim frmCols As New FormCollection
        frmCols = Application.OpenForms
        For Each frm As Form In frmCols
            If frm.Tag Is "frmTermoE" Then
                ShowWindow(frm.Handle, 9)
                frm.TopMost = True
                Exit Sub
            End If
        Next
        Dim frmTermoLeg As New frmTermo
        frmTermoLeg.Tag = "frmTermoE"

        pathStart = Application.StartupPath
        frmTermoLeg.rchTermo.LoadFile(pathStart & "/encerramento.rtf")
        frmTermoLeg.rchTermo.ReadOnly = False
        frmTermoLeg.ShowDialog()
    End Sub

    ''' <summary>
    ''' Decides whether a new entry ("E") or exit (any other value) detail may be saved. A valid
    ''' serial, or an empty target grid, allows it without counting. Otherwise the stored count must
    ''' not exceed cliquesPermitidos: with a limit of 10, a count of 10 is allowed and becomes 11,
    ''' and the next attempt is refused.
    ''' </summary>
    Public Function ValidarSalvarEdicao(ByVal ES As String) As Boolean
        If serialValido Then
            Return True
        End If

        'serial inválido
        'há limite de acrescimos de uma ES
        If ES = "E" Then
            If dGridEntrada.Rows.Count = 0 Then
                Return True
            End If
        Else
            If dGridSaida.Rows.Count = 0 Then
                Return True
            End If
        End If
        'há limite de acrescimos de uma ES
        Dim cliquesP As Integer = 0
        ' If parsing fails, cliquesP stays 0, which passes the limit check.
        Try
            cliquesP = Integer.Parse(strCliquesPermitidos)
        Catch ex As Exception
        End Try

        If cliquesP > cliquesPermitidos Then
            MsgBox("Operação não realizada." & vbCrLf _
            & "Entre com um serial válido para permitir múltiplos detalhamentos de Entrada e/ou Saída." & vbCrLf _
            & "Por favor veja o menu Serial/Obter Serial para detalhes", MsgBoxStyle.Information, "Serial inválido...")
            ' The cursor is reset here because the refusal ends the caller's operation.
            Me.Cursor = Cursors.Default
            Return False
        End If
        ' The counter is increased and written only after a call that passes, so refused attempts
        ' do not consume the allowance.
        AddClique_NRFthorDll()
        Return True
    End Function

    ''' <summary>
    ''' Locks the UI when no database is available, leaving only tstSair on the toolbar. origem 1
    ''' enables mnuCadastrar with item 0 and leaves items 2 and 4 off, while keeping mnuCopia
    ''' disabled. origem 2 enables mnuCopia with item 2 and keeps mnuCadastrar off. Item 0 of
    ''' mnuCopia is disabled in every case.
    ''' </summary>
    Private Sub IniciarSemBancoDados(ByVal origem As Integer)
        'disable all items
        'stripToolbar
        For Each item As ToolStripItem In tstMain.Items
            item.Enabled = False
        Next
        tstMain.Items.Item("tstSair").Enabled = True
        'mnuMain
        Dim mnuCurrent As ToolStripMenuItem
        Dim strName As String
        For Each mnuCurrent In mnuMain.Items
            strName = mnuCurrent.Name
            If strName = "mnuLivro" Then
                mnuCurrent.Enabled = False

            ElseIf strName = "mnuLocalizar" Then
                mnuCurrent.Enabled = False
            ElseIf strName = "mnuCopia" Then
                Select Case origem
                    Case 1
                        mnuCurrent.Enabled = False
                    Case 2
                        mnuCurrent.Enabled = True
                        mnuCurrent.DropDownItems.Item(2).Enabled = True
                End Select
                ' Runs for any origem, including values other than 1 and 2, which leave mnuCopia's
                ' own Enabled state untouched.
                mnuCurrent.DropDownItems.Item(0).Enabled = False
            ElseIf strName = "mnuCadastrar" Then
                mnuCurrent.Enabled = False
                Select Case origem
                    Case 1
                        mnuCurrent.Enabled = True
                        mnuCurrent.DropDownItems.Item(0).Enabled = True
                        mnuCurrent.DropDownItems.Item(2).Enabled = False
                        mnuCurrent.DropDownItems.Item(4).Enabled = False
                        'save e saldo anterior indisponíveis se SEM_SALDO
                    Case 2

                End Select
            ElseIf strName = "mnuConfigurar" Then
                mnuCurrent.Enabled = False
            ElseIf strName = "mnuSerial" Then
                mnuCurrent.Enabled = False
            End If
        Next
        'disabled too all other menus :tstStrip
    End Sub

    ''' <summary>
    ''' Rebuilds dSetConfig and writes the company name, address and the form's position and size
    ''' into livroRFconfig.xml with its schema. Column 2, infEmpresa, stays empty.
    ''' </summary>
    Private Sub CriarSizeLocationForm_OLD()
        Dim pathStart As String
        Dim nomeArqConfig As String

        pathStart = Application.StartupPath
        nomeArqConfig = pathStart & "\livroRFconfig.xml"
        dSetConfig.Tables.Clear()
        Criar_dSetConfig()
        Dim columns As Integer
        columns = dSetConfig.Tables.Item(0).Columns.Count
        Try
            ' The indexes 0 to 6 depend on the column order created in Criar_dSetConfig.
            dSetConfig.Tables.Item(0).Rows(0).Item(0) = strNomeEmpresa
            dSetConfig.Tables.Item(0).Rows(0).Item(1) = strEndEmpresa
            dSetConfig.Tables.Item(0).Rows(0).Item(3) = Me.Location.X.ToString
            dSetConfig.Tables.Item(0).Rows(0).Item(4) = Me.Location.Y.ToString
            dSetConfig.Tables.Item(0).Rows(0).Item(5) = Me.Size.Width.ToString
            dSetConfig.Tables.Item(0).Rows(0).Item(6) = Me.Size.Height.ToString

            dSetConfig.WriteXml(nomeArqConfig, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            columns = dSetConfig.Tables.Count
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces any tables in dSetConfig with a single "tableConfig" table of seven string columns
    ''' and one empty row, so index-based writes to Rows(0) have a target.
    ''' </summary>
    Private Sub Criar_dSetConfig()
        If dSetConfig.Tables.Count > 0 Then
            dSetConfig.Tables.Clear()
        End If

        Dim dTable As DataTable = New DataTable("tableConfig")
        Dim col1 As DataColumn
        Dim col2 As DataColumn
        Dim col3 As DataColumn
        Dim col4 As DataColumn
        Dim col5 As DataColumn
        Dim col6 As DataColumn
        Dim col7 As DataColumn
        Dim row As DataRow
        Dim tabs, cols As Integer

        col1 = dTable.Columns.Add("nomeEmpresa", Type.GetType("System.String"))
        col2 = dTable.Columns.Add("endEmpresa", Type.GetType("System.String"))
        col3 = dTable.Columns.Add("infEmpresa", Type.GetType("System.String"))
        col4 = dTable.Columns.Add("xOrigem", Type.GetType("System.String"))
        col5 = dTable.Columns.Add("yOrigem", Type.GetType("System.String"))
        col6 = dTable.Columns.Add("wSize", Type.GetType("System.String"))
        col7 = dTable.Columns.Add("hSize", Type.GetType("System.String"))

        row = dTable.NewRow()
        dTable.Rows.Add(row)
        dSetConfig.Tables.Add(dTable)

        tabs = dSetConfig.Tables(0).Rows.Count
        cols = dSetConfig.Tables(0).Columns.Count
    End Sub

    ''' <summary>
    ''' Builds a backup base name of the form FLIVRO_yyyy_MM_dd from today's date and returns it
    ''' without the path or the .FDB extension. If that file already exists in the Backup folder, it
    ''' tries (2), (3) and so on until it finds a free name. The nomeBackup argument is not read.
    ''' </summary>
    Private Function CriarNomeBackup(ByVal nomeBackup As String) As String
        'criar variação no nome se arquivo já existe
        Dim pathBackups As String
        Dim sigla As String
        Dim anoStr As String
        Dim mesStr As String
        Dim diaStr As String
        Dim ind, newIndex As Integer
        Dim maxCnt As Integer
        Dim newFileName As String = String.Empty
        Dim oldIndex As String

        pathBackups = Application.StartupPath
        pathBackups = pathBackups & "/Backup"

        diaStr = Format(Now.Date, "dd")
        mesStr = Format(Now.Date, "MM")

        anoStr = Format(Now.Date, "yyyy")

        sigla = "FLIVRO_" & anoStr & "_" & mesStr & "_" & diaStr

        newFileName = System.IO.Path.Combine(pathBackups, sigla & ".FDB")
        ind = 2
        maxCnt = 5
        ' maxCnt works only as a loop flag and turns to 10 when a free name is found.
        Do While maxCnt = 5
            If (System.IO.File.Exists(newFileName)) Then
                ' The bare name is 17 characters: 6 for FLIVRO, 4 for the year, 2 each for month
                ' and day, and 3 underscores. Adding "(2)" makes 20.
                If sigla.Length = 17 Then
                    sigla = sigla & "(" & ind & ")"
                    newFileName = System.IO.Path.Combine(pathBackups, sigla & ".FDB")
                ElseIf sigla.Length = 20 Then
                    'já tem uma variação, cria nova variação
                    oldIndex = sigla.Substring(18, 1)
                    newIndex = CInt(oldIndex)
                    newIndex = newIndex + 1
                    sigla = sigla.Substring(0, 17) & "(" & newIndex & ")"
                    newFileName = System.IO.Path.Combine(pathBackups, sigla & ".FDB")
                Else    '>20
                    ' For longer names the digits run from index 18 to just before the closing
                    ' parenthesis, so "(10)" yields "10" and the next try is (11).
                    oldIndex = sigla.Substring(18, sigla.Length - 1 - 18)
                    newIndex = CInt(oldIndex)
                    newIndex = newIndex + 1
                    sigla = sigla.Substring(0, 17) & "(" & newIndex & ")"
                    newFileName = System.IO.Path.Combine(pathBackups, sigla & ".FDB")
                End If
            Else
                maxCnt = 10
            End If
        Loop
        Return sigla
    End Function


End Class
