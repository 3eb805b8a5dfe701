' Runs the main form's startup: on Load it keeps one running instance, reads or creates the config
' file, restores window geometry, checks password and serial, then points myConexaoF at a Firebird
' database, either on a network server (client build) or as an embedded local file. Once connected
' it lists the LivroCaixa year tables, picks the latest year and the month of its last balance
' day, and shows that month in the grid. Shared fields such as strSaldoVersao,
' strEntradaSaidaVersao, myConexaoF and formLoading carry state between steps, and formLoading
' stays True until the grid is filled. A failed check or connection ends the load early, some
' paths through IniciarSemBancoDados with a check-point number. Two more load routines follow the
' same path with different license checks.
Option Compare Text

Imports FirebirdSql.Data.FirebirdClient
Imports System.IO
Imports System.Drawing.Printing
Imports Microsoft.Reporting.WinForms
Imports System.Math
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Runtime.InteropServices

Partial Public Class frmMainFlow
	Inherits System.Windows.Forms.Form


	Private Sub frmM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' passPhrase is built from strVersao, so a change to the version string also changes the
		' phrase.
		passPhrase = "srmn..." & strVersao
		rptPath = Application.StartupPath
		Dim proc As Diagnostics.Process = Diagnostics.Process.GetCurrentProcess()
		Dim strProcName As String = proc.ProcessName
		' Every running process with this executable's name is listed, including this one, so a
		' count above one means another instance is already open.
		Dim processes As Diagnostics.Process() = Diagnostics.Process.GetProcessesByName(strProcName)
		If processes.Length > 1 Then
			Dim currentId As Integer = proc.Id
			Dim subId As Integer
			' The loop body runs only once. If the first listed process is this one, the second is
			' taken; otherwise the first is taken.
			For i As Integer = 0 To processes.Length - 1 Step +1
				If currentId = processes(0).Id Then
					subId = processes(1).Id
					Exit For
				Else
					subId = processes(0).Id
					Exit For
				End If
			Next
			' The other instance's main window handle goes to ShowWindow, and this form closes
			' without loading anything, so only the earlier instance stays.
			Dim iptrProduct As IntPtr = Process.GetProcessById(subId).MainWindowHandle
			ShowWindow(iptrProduct, 9)
			Close()
		Else
			' formLoading stays True until the grid is filled. Every early exit below except the
			' embedded-connection failure clears it first.
			formLoading = True

			If versaoClient Then
				strConfigFile = "rfConfig_cliente.txt"
			Else
				strConfigFile = "rfConfig_server.txt"
			End If

			' The client and server builds read different config files. A missing file is first
			' written with defaults, so Ler_ConfigFile_UpdateVariaveis always has a file to read.
			Dim strFile As String = Application.StartupPath & "/" & strConfigFile
			Dim myFileConfig As New FileInfo(strFile)

			If Not myFileConfig.Exists Then
				WriteConfigFile_Padrao()
			End If

			Ler_ConfigFile_UpdateVariaveis()

			' Window geometry is applied only after the config is read. Any other strMinMax value
			' leaves the designer's state and size unchanged.
			Select Case strMinMax
				Case "Maximized"
					Me.WindowState = FormWindowState.Maximized
				Case "Normal"
					Me.WindowState = FormWindowState.Normal
					Me.Size = New Size(wSize, hSize)
					' Small negative offsets are kept, but anything beyond -20 is reset. For
					' example, xOrigem = -300 becomes 0, while -10 stays -10.
					If xOrigem < -20 Then xOrigem = 0
					If yOrigem < -20 Then yOrigem = 0
					Me.Location = New Point(xOrigem, yOrigem)
			End Select

			If versaoClient Then
				IniciarMainMenu_Client()
				IniciarTstMain_Client()
			End If

			' arrSenha is read only after ValidarSenha_em_AutorDLL. Index 1 decides the path: any
			' value other than 1 starts the form without a database at check point 1.
			ValidarSenha_em_AutorDLL()
			Dim NrSaldoDigitos As Integer = Convert.ToInt32(arrSenha.GetValue(0))
			Dim valueCheck As Integer = Convert.ToInt32(arrSenha.GetValue(1))
			Dim nCliquesPermitidosPorDia As Integer = Convert.ToInt32(arrSenha.GetValue(2))

			If valueCheck <> 1 Then
				Dim checkPoint As Integer = 1
				IniciarSemBancoDados(checkPoint)
				formLoading = False
				Exit Sub
			End If

			Dim blnValidarDll As Boolean = VerificarNRFthorDll()
			' serialValido is reset before the serial check. Unless ValidarSerial_LivroRFAnual
			' sets it True, the share dialog below is shown.
			serialValido = False

			Dim serialValidoAnual As Boolean = ValidarSerial_LivroRFAnual()
			lblEmpresa.Text = strNomeEmpresa

			' A "Teste" program or an invalid serial shows the share dialog matching the build.
			' Either way frmEntrarSerial is set to show the restart label instead of the validated
			' one.
			If strPrograma = "Teste" Or serialValido = False Then
				If versaoClient Then
					frmShare2_client.ShowDialog()
					frmEntrarSerial.lblValidado.Visible = False
					frmEntrarSerial.lblReiniciar.Visible = True
				Else
					frmShare2.ShowDialog()
					frmEntrarSerial.lblValidado.Visible = False
					frmEntrarSerial.lblReiniciar.Visible = True
				End If
			Else
				' An expired licence only shows a message here; loading continues.
				If diaExpira < Now.Date Then MsgBox("Licença EXPIRADA." & ControlChars.NewLine & _
											   "Veja o menu Serial/Obter Serial para novo período.",
											   MsgBoxStyle.Information, "Licença...")
			End If

			If versaoClient Then
				' The wait cursor covers only the network connection attempt, which can take a
				' while when the server address is wrong.
				Me.Cursor = Cursors.WaitCursor
				Dim conectou As Boolean = Conectar_ao_Servidor_BancoDeDados()
				Me.Cursor = Cursors.Default
				If Not conectou Then
					Dim checkPoint As Integer = 2
					IniciarSemBancoDados(checkPoint)
					formLoading = False
					Exit Sub
				End If
			Else
				' DatabaseFirebird_Embedded already shows its own message and calls
				' IniciarSemBancoDados on failure, so this branch only clears formLoading.
				Dim conectou As Boolean = DatabaseFirebird_Embedded()
				If Not conectou Then
					formLoading = False
					Exit Sub
				End If
			End If
			strLivroVersao = String.Empty
			strEntradaSaidaVersao = String.Empty
			strSaldoVersao = String.Empty

			mnuAbrirLivro.Enabled = False
			mnuLimparLivro.Enabled = True

			' Clearing and reassigning resets the book list on every load. Its count decides the
			' path: none aborts, one is used directly, several fill the year menu.
			arrLivroVersao.Clear()
			arrLivroVersao = GetTablesLivro()

			If arrLivroVersao.Count <= 0 Then
				MsgBox(" Não foi localizado nenhum LivroCaixa válido. " & ControlChars.NewLine & _
						"Use o menu Cópia de Segurança/Restaurar Banco de Dados para recuperar sua base de dados." & _
						ControlChars.NewLine & "Ou reinstale o programa.", MsgBoxStyle.Critical, "Livro Caixa ausente...")
				Me.Cursor = Cursors.Default
				formLoading = False
				Exit Sub
			Else
				Dim idSaldoMaisRecente As Integer
				If arrLivroVersao.Count = 1 Then
					strLivroVersao = arrLivroVersao.Item(0).ToString
					strSaldoVersao = arrLivroVersao.Item(0).ToString
					' Table names hold the year at characters 5-8. A name like "Saldo2023" gives
					' "2023", so this becomes "EntradaSaida2023".
					strEntradaSaidaVersao = "EntradaSaida" & strLivroVersao.Substring(5, 4)
					strSaldoAnteriorVersao = "SaldoAnterior" & strLivroVersao.Substring(5, 4)
					idSaldoMaisRecente = GetLivroYYYYMaisRecenteComSaldo()
				ElseIf arrLivroVersao.Count > 1 Then
					mnuAbrirLivro.Enabled = True
					UpdateMultiLivro()
					idSaldoMaisRecente = GetLivroYYYYMaisRecenteComSaldo()
				End If

				' nAno comes from strSaldoVersao, which both branches above have set, so it is the
				' year of the book being opened.
				Dim nAno As Integer = Convert.ToInt32(strSaldoVersao.Substring(5, 4))
				Dim dDay As Date = GetDiaLastDay(nAno, idSaldoMaisRecente)
				' The 3/20/2000 date is GetDiaLastDay's marker for a year without a balance day,
				' so the grid opens on January in that case.
				If dDay.Date = #3/20/2000# Then
					mesSelecionado = 1
					anoSelecionado = nAno
				Else
					mesSelecionado = dDay.Month
					anoSelecionado = nAno
				End If

				Preencher_dSetPessoa()
				PreencherEmpresa()
				MostrarMesGridLivro(mesSelecionado, anoSelecionado)
				formLoading = False
				' Selecting tabSaida first ensures a real switch to tabEntrada even if it was
				' already selected. This happens after formLoading is cleared.
				tabES.SelectedTab = tabSaida
				tabES.SelectedTab = tabEntrada
			End If
		End If
	End Sub

	''' <summary>
	''' Fills the year menu from arrLivroVersao and points every version field at the last year in
	''' the list. After the loop, strAno holds that last table's year.
	''' </summary>
	Private Sub UpdateMultiLivro()
		'Desc: um item LivroCaixaAAAA para cada livro, selecionando o mais recente
		Dim strAno As String = String.Empty
		mnuAbrirMultiLivro.Items.Clear()
		For Each strTabela As String In arrLivroVersao
			strAno = strTabela.Substring(5, 4)
			mnuAbrirMultiLivro.Items.Add("LivroCaixa" & strAno)
		Next
		' While the form is loading, the selection handler is detached around the index change, so
		' choosing the last year does not trigger the handler's work mid-startup.
		If formLoading Then RemoveHandler mnuAbrirMultiLivro.SelectedIndexChanged, AddressOf mnuAbrirMultiLivro_SelectedIndexChanged
		' The last entry is treated as the most recent, which relies on GetTablesLivro returning
		' years in ascending order.
		mnuAbrirMultiLivro.SelectedIndex = mnuAbrirMultiLivro.Items.Count - 1
		If formLoading Then AddHandler mnuAbrirMultiLivro.SelectedIndexChanged, AddressOf mnuAbrirMultiLivro_SelectedIndexChanged
		indexAnoMultiLivro = mnuAbrirMultiLivro.SelectedIndex
		strLivroVersao = "Saldo" & strAno
		strSaldoVersao = "Saldo" & strAno
		strEntradaSaidaVersao = "EntradaSaida" & strAno
		strSaldoAnteriorVersao = "SaldoAnterior" & strAno
	End Sub

	''' <summary>
	''' Returns DiaSaldoAtual for one IdSaldo row of the year's Saldo table. A negative id, a
	''' missing or null value, or any exception all return the 3/20/2000 marker instead of throwing.
	''' </summary>
	Private Function GetDiaLastDay(ByVal ano As Integer, ByVal idSaldo As Integer) As Date
		'Desc: dia do IdSaldo com movimento; #3/20/2000# quando nao ha movimento
		Dim dteSemMovimento As Date = #3/20/2000#
		If idSaldo < 0 Then Return dteSemMovimento
		' The year is concatenated into the table name because it cannot be a parameter, while
		' IdSaldo is passed as a typed parameter.
		Dim strSelect As String = "SELECT DiaSaldoAtual FROM Saldo" & ano & " WHERE IdSaldo = @IdSaldo"
		Try
			myConexaoF.Open()
			Dim dCmnd As New FbCommand(strSelect, myConexaoF)
			dCmnd.Parameters.Add("@IdSaldo", FbDbType.Integer).Value = idSaldo
			Dim objDia As Object = dCmnd.ExecuteScalar()
			If objDia Is Nothing OrElse IsDBNull(objDia) Then Return dteSemMovimento
			Return Convert.ToDateTime(objDia)
		Catch ex As Exception
			Return dteSemMovimento
		Finally
			' The shared connection is closed in Finally on every path, including the early
			' returns inside Try, so callers find it closed as before.
			myConexaoF.Close()
		End Try
	End Function

	Private Sub PreencherEmpresa()
		'Desc: dados da empresa (Owner) para recibos e relatorios
		strEndEmpresa = String.Empty
		strTelEmpresa = String.Empty
		strCnpjEmpresa = String.Empty
		strCidadeEmpresa = String.Empty
		If Not Preencher_dSetOwner() Then Return
		If dSetOwner.Tables(0).Rows.Count <= 0 Then Return
		' Only the first Owner row is used; any extra rows are ignored.
		Dim rowOwner As DataRow = dSetOwner.Tables(0).Rows(0)
		strEndEmpresa = Convert.ToString(rowOwner.Item("EnderecoOwner"))
		strTelEmpresa = Convert.ToString(rowOwner.Item("TelefoneOwner"))
		strCnpjEmpresa = Convert.ToString(rowOwner.Item("CnpjOwner"))
		strCidadeEmpresa = Convert.ToString(rowOwner.Item("CidadeOwner"))
	End Sub

	Private Function Conectar_ao_Servidor_BancoDeDados() As Boolean
		'Desc: versao cliente - banco de dados no servidor da rede
		strConexaoF = "User=" & strUsuarioServer & ";Password=" & strSenhaServer & ";" & strConexaoServer_NotEmbedded & strEnderecoServer
		myConexaoF.ConnectionString = strConexaoF
		Try
			' The connection is opened only to test that the server can be reached. Finally closes
			' it even after Return True, so later code opens it again as needed.
			myConexaoF.Open()
			Return True
		Catch ex As Exception
			MsgBox("Não foi possível conectar ao banco de dados no servidor:" & ControlChars.NewLine & strEnderecoServer & ControlChars.NewLine & _
					"Use o menu Banco de Dados/Endereço do Servidor para informar o endereço correto." & ControlChars.NewLine & _
					"O sistema retornou: " & ex.Message, MsgBoxStyle.Critical, "Servidor não localizado...")
			Return False
		Finally
			myConexaoF.Close()
		End Try
	End Function

	Private Sub IniciarMainMenu_Client()
		'Desc: versao cliente - conectar e endereco do servidor; o banco de dados fica no servidor
		mnuConectar.Visible = True
		' The client build shows the connect and server-address items and hides local copy and
		' restore, because the database file is not on this machine.
		ToolStripSeparator14.Visible = True
		mnuEndServer.Visible = True
		ToolStripSeparator15.Visible = True
		mnuCopiarBD.Visible = False
		mnuRestaurarBD.Visible = False
	End Sub

	Private Sub IniciarTstMain_Client()
		tstBackup.Visible = False
	End Sub

	Private Sub frmM_Load_OK_serialAnual(ByVal sender As Object, ByVal e As System.EventArgs)
		passPhrase = "srmn..." & strVersao
		rptPath = Application.StartupPath
		Dim proc As Diagnostics.Process = Diagnostics.Process.GetCurrentProcess()
		Dim strProcName As String = proc.ProcessName
		Dim processes As Diagnostics.Process() = Diagnostics.Process.GetProcessesByName(strProcName)
		If processes.Length > 1 Then
			Dim currentId As Integer = proc.Id
			Dim subId As Integer
			For i As Integer = 0 To processes.Length - 1 Step +1
				If currentId = processes(0).Id Then
					subId = processes(1).Id
					Exit For
				Else
					subId = processes(0).Id
					Exit For
				End If
			Next
			Dim iptrProduct As IntPtr = Process.GetProcessById(subId).MainWindowHandle
			ShowWindow(iptrProduct, 9)
			Close()
		Else
			formLoading = True

			' This variant uses a backslash separator and the strConfigFile already set elsewhere,
			' and tells the user before writing a default config.
			Dim strFile As String = Application.StartupPath & "\" & strConfigFile
			Dim myFileConfig As New FileInfo(strFile)

			If Not myFileConfig.Exists Then
				MsgBox("Arquivo de configuração não existe." & ControlChars.NewLine &
					   "Será criado o arquivo com as configurações padronizadas.",
					   MsgBoxStyle.Information, "Erro...")
				WriteConfigFile_Padrao()
			End If

			Ler_ConfigFile_UpdateVariaveis()
			Select Case strMinMax
				Case "Maximized"
					Me.WindowState = FormWindowState.Maximized
				Case "Normal"
					Me.WindowState = FormWindowState.Normal
					Me.Size = New Size(wSize, hSize)
					If xOrigem < -20 Then xOrigem = 0
					If yOrigem < -20 Then yOrigem = 0
					Me.Location = New Point(xOrigem, yOrigem)
			End Select

			Dim strSenha_MesAnoMaisRecente As String

			' strSenha_MesAnoMaisRecente is never assigned, so the test depends only on
			' strSenhaMaster. When they differ, frmSenhaCheck runs modally and arrSenha is read
			' after it closes.
			If strSenha_MesAnoMaisRecente = strSenhaMaster Then
			Else
				Dim frmSenha As New frmSenhaCheck
				frmSenha.ShowDialog()
				Dim NrSaldoDigitos As Integer = Convert.ToInt32(arrSenha.GetValue(0))
				Dim valueCheck As Integer = Convert.ToInt32(arrSenha.GetValue(1))
				Dim nCliquesPermitidosPorDia As Integer = Convert.ToInt32(arrSenha.GetValue(2))

				If valueCheck <> 1 Then
					Dim checkPoint As Integer = 1
					IniciarSemBancoDados(checkPoint)
					formLoading = False
					Exit Sub
				End If
			End If

			Dim blnValidarDll As Boolean = VerificarNRFthorDll()
			' strCliquesPermitidos must hold an integer string; otherwise Integer.Parse throws and
			' the load stops here.
			Dim nCliquesPermitidosPorDia_atual As Integer = Integer.Parse(strCliquesPermitidos)
			serialValido = False

			ValidarSerial_LivroRFAnual()
			lblEmpresa.Text = strNomeEmpresa

			If serialValido = False Then frmShare2.ShowDialog()

			Dim myTime As String = Now.ToShortDateString
			' The short-date round trip gives today at midnight, so the time of day does not
			' shorten the day count below.
			Dim currentDate As Date = Convert.ToDateTime(myTime)

			If serialValido Then
				If diaExpira >= currentDate Then
					mnuRestaurarBD.Enabled = True

					' With DayOfYear this counts whole days. If diaExpira is ten days after today,
					' ndias is 10 and the user sees "expira em 10 dia(s)"; 0 means it expires
					' today, and above 15 nothing is shown.
					Dim ndias As Long = DateDiff(DateInterval.DayOfYear, currentDate, diaExpira)
					If ndias <= 15 Then
						If ndias = 0 Then
							MsgBox("Sua licença expira HOJE." & ControlChars.NewLine &
								   "Veja o menu Serial/Obter Serial para novo período.",
								   MsgBoxStyle.Information, "CadastroMax - Validade da licença...")
						Else
							MsgBox("Sua licença expira em " & ndias.ToString & " dia(s)." & ControlChars.NewLine &
								"Veja o menu Serial/Obter Serial para novo período.", MsgBoxStyle.Information,
								"CadastroMax - Validade da licença...")
						End If
					End If
				Else
					MsgBox("Sua licença EXPIROU." & ControlChars.NewLine &
								   "Veja o menu Serial/Obter Serial para novo período.",
								   MsgBoxStyle.Critical, "Validade da licença...")
				End If
			End If

			Dim conectou As Boolean = DatabaseFirebird_Embedded()
			If Not conectou Then
				Exit Sub
			End If
			strLivroVersao = String.Empty
			strEntradaSaidaVersao = String.Empty
			strSaldoVersao = String.Empty

			mnuAbrirLivro.Enabled = False
			mnuLimparLivro.Enabled = True

			arrLivroVersao.Clear()
			arrLivroVersao = GetTablesLivro()

			If arrLivroVersao.Count <= 0 Then
				MsgBox(" Não foi localizado nenhum LivroCaixa válido. " & ControlChars.NewLine & _
						"Use o menu Cópia de Segurança/Restaurar Banco de Dados para recuperar sua base de dados." & _
						ControlChars.NewLine & "Ou reinstale o programa.", MsgBoxStyle.Critical, "Livro Caixa ausente...")
				Me.Cursor = Cursors.Default
				formLoading = False
				Exit Sub
			Else
				Dim idSaldoMaisRecente As Integer
				If arrLivroVersao.Count = 1 Then
					strLivroVersao = arrLivroVersao.Item(0).ToString
					strSaldoVersao = arrLivroVersao.Item(0).ToString
					strEntradaSaidaVersao = "EntradaSaida" & strLivroVersao.Substring(5, 4)
					strSaldoAnteriorVersao = "SaldoAnterior" & strLivroVersao.Substring(5, 4)
					idSaldoMaisRecente = GetLivroYYYYMaisRecenteComSaldo()
				ElseIf arrLivroVersao.Count > 1 Then
					mnuAbrirLivro.Enabled = True
					UpdateMultiLivro()
					idSaldoMaisRecente = GetLivroYYYYMaisRecenteComSaldo()
				End If

				Dim nAno As Integer = Convert.ToInt32(strSaldoVersao.Substring(5, 4))
				Dim dDay As Date = GetDiaLastDay(nAno, idSaldoMaisRecente)
				If dDay.Date = #3/20/2000# Then
					mesSelecionado = 1
					anoSelecionado = nAno
				Else
					mesSelecionado = dDay.Month
					anoSelecionado = nAno
				End If

				Preencher_dSetPessoa()
				PreencherEmpresa()
				MostrarMesGridLivro(mesSelecionado, anoSelecionado)
				formLoading = False
				tabES.SelectedTab = tabSaida
				tabES.SelectedTab = tabEntrada
			End If
		End If
	End Sub

	Private Sub frmM_Load_OLD(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim proc As Diagnostics.Process = Diagnostics.Process.GetCurrentProcess()
		Dim strProcName As String = proc.ProcessName
		Dim processes As Diagnostics.Process() = Diagnostics.Process.GetProcessesByName(strProcName)
		If processes.Length > 1 Then
			Dim currentId As Integer = proc.Id
			Dim subId As Integer
			For i As Integer = 0 To processes.Length - 1 Step +1
				If currentId = processes(0).Id Then
					subId = processes(1).Id
					Exit For
				Else
					subId = processes(0).Id
					Exit For
				End If
			Next
			Dim iptrProduct As IntPtr = Process.GetProcessById(subId).MainWindowHandle
			ShowWindow(iptrProduct, 9)
			Close()
		Else
			' Holding Shift during startup skips the stored location and size, leaving the
			' designer's defaults.
			If System.Windows.Forms.Control.ModifierKeys = Keys.Shift Then
			Else
				Dim myPoint As New Point(xOrigem, yOrigem)
				Dim mySize As New Size(wSize, hSize)
				Me.Location = myPoint
				Me.Size = mySize
			End If

			Dim strSenha_MesAnoMaisRecente As String
			formLoading = True

			If strSenha_MesAnoMaisRecente = strSenhaMaster Then
			Else
				Dim frmSenha As New frmSenhaCheck
				frmSenha.ShowDialog()
				Dim NrSaldoDigitos As Integer = Convert.ToInt32(arrSenha.GetValue(0))
				Dim valueCheck As Integer = Convert.ToInt32(arrSenha.GetValue(1))
				Dim nCliquesPermitidosPorDia As Integer = Convert.ToInt32(arrSenha.GetValue(2))

				If valueCheck <> 1 Then
					Dim checkPoint As Integer = 1
					IniciarSemBancoDados(checkPoint)
					formLoading = False
					Exit Sub
				End If
			End If

			Dim blnValidarDll As Boolean = VerificarNRFthorDll()
			Dim nCliquesPermitidosPorDia_atual As Integer = Integer.Parse(strCliquesPermitidos)

			Dim blnAuthorDll As Boolean = VerificarAuthorDll()
			serialValido = False

			If serialValido = False Then
				frmShare2.ShowDialog()
				mnuEntrarSerial.Enabled = True
			Else
				frmEntrarSerial.lblReiniciar.Visible = False
				frmEntrarSerial.lblValidado.Visible = True
			End If

			Dim strDirConfig As String = Application.StartupPath
			Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			Dim conectou As Boolean

			' conectou is never assigned above, so it stays False. This branch always
			' starts without a database, using check point 2.
			If conectou = False Then
				Dim checkPoint As Integer = 2
				IniciarSemBancoDados(checkPoint)
				formLoading = False
				Exit Sub
			End If

			strLivroVersao = String.Empty
			strEntradaSaidaVersao = String.Empty
			strSaldoVersao = String.Empty

			mnuAbrirLivro.Enabled = False
			mnuLimparLivro.Enabled = True

			arrLivroVersao.Clear()
			arrLivroVersao = GetTablesLivro()

			If arrLivroVersao.Count <= 0 Then
				MsgBox(" Não foi localizado nenhum LivroCaixa válido. " & ControlChars.NewLine & _
						"Use o menu Cópia de Segurança/Restaurar Banco de Dados para recuperar sua base de dados." & _
						ControlChars.NewLine & "Ou reinstale o programa.", MsgBoxStyle.Critical, "Livro Caixa ausente...")
				Me.Cursor = Cursors.Default
				Exit Sub
			Else
				Dim idSaldoMaisRecente As Integer
				If arrLivroVersao.Count = 1 Then
					strLivroVersao = arrLivroVersao.Item(0).ToString
					strSaldoVersao = arrLivroVersao.Item(0).ToString
					strEntradaSaidaVersao = "EntradaSaida" & strLivroVersao.Substring(5, 4)
					strSaldoAnteriorVersao = "SaldoAnterior" & strLivroVersao.Substring(5, 4)
					idSaldoMaisRecente = GetLivroYYYYMaisRecenteComSaldo()
				ElseIf arrLivroVersao.Count > 1 Then
					mnuAbrirLivro.Enabled = True
					UpdateMultiLivro()
					idSaldoMaisRecente = GetLivroYYYYMaisRecenteComSaldo()
				End If

				Dim nAno As Integer = Convert.ToInt32(strSaldoVersao.Substring(5, 4))
				Dim dDay As Date = GetDiaLastDay(nAno, idSaldoMaisRecente)
				If dDay.Date = #3/20/2000# Then
					mesSelecionado = 1
					anoSelecionado = nAno
				Else
					mesSelecionado = dDay.Month
					anoSelecionado = nAno
				End If
				MostrarMesGridLivro(mesSelecionado, anoSelecionado)
				formLoading = False
				tabES.SelectedTab = tabSaida
				tabES.SelectedTab = tabEntrada
			End If
		End If
	End Sub

	Private Function DatabaseFirebird_Server_Desabilitado() As Boolean
	End Function

	''' <summary>
	''' Only builds the connection string and returns True when flivro.fdb exists in the startup
	''' folder. No connection is opened here. ServerType=1 selects the Firebird embedded server.
	''' Pooling=false: each Close detaches at once on the calling thread; a pooled connection detached
	''' later on a pool thread hangs the embedded engine under Mono and the process never ends.
	''' </summary>
	Private Function DatabaseFirebird_Embedded() As Boolean
		Dim strDirectoryFlivro As String = Application.StartupPath
		' The database is expected as flivro.fdb beside the executable. Only its existence is
		' checked here, not whether it opens.
		Dim strFileLivro As String = strDirectoryFlivro & "/" & "flivro.fdb"
		Dim myFileSecure As New FileInfo(strFileLivro)

		If myFileSecure.Exists Then
			strConexaoF = "User=SYSDBA;Password=masterkey;Datasource=localhost;Port=3050;Dialect=3;Charset=NONE;Role=;Connection lifetime=15;Pooling=false;MinPoolSize=0;MaxPoolSize=50;Packet Size=8192;ServerType=1;Database="
			strConexaoF = strConexaoF & Application.StartupPath & "/flivro.fdb"
			myConexaoF.ConnectionString = strConexaoF
			Return True
		Else
			MsgBox("O Banco de dados -flivro.fdb- Não foi localizado na pasta de instalação!" & ControlChars.NewLine & _
					"Use o menu Banco de Dados/Restaurar para recuperar seus dados a partir de um backup válido." & _
					ControlChars.NewLine & "Ou reinstale o programa.", MsgBoxStyle.Critical, "Banco de dados ausente...")
			Dim checkPoint As Integer = 2
			' Check point 2 is the same fallback the client build uses when the server cannot be
			' reached, so both builds end up in the same no-database state.
			IniciarSemBancoDados(checkPoint)
			Return False
		End If
	End Function

End Class
