Partial Class frmMainFlow
    Inherits System.Windows.Forms.Form

    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainFlow))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.mnuLivro = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAbrirLivro = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAbrirMultiLivro = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuIncluirAno = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExcluirAnoFiscal = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuLimparLivro = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRefazer = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSair = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLocalizar = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLocalizarValor = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuLocalizarHistorico = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCadastrar = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCliente = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSenha = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHistorico = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEmpresa = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuConfigurar = New System.Windows.Forms.ToolStripMenuItem
        Me.RedeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRede = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCopia = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuConectar = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEndServer = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCopiarBD = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRestaurarBD = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSerial = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuObterSerial = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEntrarSerial = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSerialAtual = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuTermo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLegislacao = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAbertura = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuEncerramento = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAjuda = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTutorial = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSuporte = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuLicenca = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSobre = New System.Windows.Forms.ToolStripMenuItem
        Me.tstMain = New System.Windows.Forms.ToolStrip
        Me.tstPropriedade = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tstListagem = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tstEscritaDoLivro = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tstPessoa = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tstRecibo = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.tstBackup = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.tstSegurança = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tstSair = New System.Windows.Forms.ToolStripButton
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.pnlES = New System.Windows.Forms.Panel
        Me.pnlBtn = New System.Windows.Forms.Panel
        Me.btnZerarLinha = New System.Windows.Forms.Button
        Me.btnAtualizarLC = New System.Windows.Forms.Button
        Me.pnlHistoricoLivro = New System.Windows.Forms.Panel
        Me.txtHistoricoLivro = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.tabES = New System.Windows.Forms.TabControl
        Me.tabEntrada = New System.Windows.Forms.TabPage
        Me.pnlGridE = New System.Windows.Forms.Panel
        Me.dGridEntrada = New System.Windows.Forms.DataGridView
        Me.pnlEtitulo = New System.Windows.Forms.Panel
        Me.lblDiaE = New System.Windows.Forms.Label
        Me.lblTotalEntrada = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.pnlEditarE = New System.Windows.Forms.Panel
        Me.picLimparCmbClienteE = New System.Windows.Forms.PictureBox
        Me.lblIdHistoricoE = New System.Windows.Forms.Label
        Me.lblIdPessoaE = New System.Windows.Forms.Label
        Me.picPessoaE = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtCpfCnpjE = New System.Windows.Forms.TextBox
        Me.cmbPessoaE = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtHistoricoEC = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtValorE = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnSalvarE = New System.Windows.Forms.Button
        Me.cmbHistoricoE = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnNovaE = New System.Windows.Forms.Button
        Me.btnExcluirE = New System.Windows.Forms.Button
        Me.tabSaida = New System.Windows.Forms.TabPage
        Me.pnlGridS = New System.Windows.Forms.Panel
        Me.dGridSaida = New System.Windows.Forms.DataGridView
        Me.pnlStitulo = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblDiaS = New System.Windows.Forms.Label
        Me.lblTotalSaida = New System.Windows.Forms.Label
        Me.pnlEditarS = New System.Windows.Forms.Panel
        Me.picLimparCmbClienteS = New System.Windows.Forms.PictureBox
        Me.lblIdHistoricoS = New System.Windows.Forms.Label
        Me.lblIdPessoaS = New System.Windows.Forms.Label
        Me.picPessoaS = New System.Windows.Forms.PictureBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtCpfCnpjS = New System.Windows.Forms.TextBox
        Me.cmbPessoaS = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtHistoricoSC = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.btnSalvarS = New System.Windows.Forms.Button
        Me.btnNovaS = New System.Windows.Forms.Button
        Me.txtValorS = New System.Windows.Forms.TextBox
        Me.btnExcluirS = New System.Windows.Forms.Button
        Me.Label27 = New System.Windows.Forms.Label
        Me.cmbHistoricoS = New System.Windows.Forms.ComboBox
        Me.txtDinheiro = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.pnlSep = New System.Windows.Forms.Panel
        Me.pnlEsquerda = New System.Windows.Forms.Panel
        Me.pnlLivro = New System.Windows.Forms.Panel
        Me.rchTeste = New System.Windows.Forms.RichTextBox
        Me.dGridLivro = New System.Windows.Forms.DataGridView
        Me.txtConfig = New System.Windows.Forms.TextBox
        Me.pnlMes = New System.Windows.Forms.Panel
        Me.txtPadrao = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblSaldoMensalAnterior = New System.Windows.Forms.Label
        Me.lblTotalE = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblTotalS = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblDiaSAnterior = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.picMesSeguinte = New System.Windows.Forms.PictureBox
        Me.picMesAnterior = New System.Windows.Forms.PictureBox
        Me.lblAno = New System.Windows.Forms.Label
        Me.cmbMes = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbAno = New System.Windows.Forms.ComboBox
        Me.picCalendario = New System.Windows.Forms.PictureBox
        Me.lblEmpresa = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuMain.SuspendLayout()
        Me.tstMain.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlES.SuspendLayout()
        Me.pnlBtn.SuspendLayout()
        Me.pnlHistoricoLivro.SuspendLayout()
        Me.tabES.SuspendLayout()
        Me.tabEntrada.SuspendLayout()
        Me.pnlGridE.SuspendLayout()
        CType(Me.dGridEntrada, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEtitulo.SuspendLayout()
        Me.pnlEditarE.SuspendLayout()
        CType(Me.picLimparCmbClienteE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPessoaE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSaida.SuspendLayout()
        Me.pnlGridS.SuspendLayout()
        CType(Me.dGridSaida, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStitulo.SuspendLayout()
        Me.pnlEditarS.SuspendLayout()
        CType(Me.picLimparCmbClienteS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPessoaS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEsquerda.SuspendLayout()
        Me.pnlLivro.SuspendLayout()
        CType(Me.dGridLivro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMes.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.picMesSeguinte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMesAnterior, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCalendario, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLivro, Me.mnuLocalizar, Me.mnuCadastrar, Me.mnuConfigurar, Me.mnuRede, Me.mnuCopia, Me.mnuSerial, Me.mnuTermo, Me.mnuAjuda})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1004, 24)
        Me.mnuMain.TabIndex = 2
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuLivro
        '
        Me.mnuLivro.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbrirLivro, Me.ToolStripMenuItem6, Me.mnuIncluirAno, Me.ToolStripMenuItem8, Me.mnuExcluirAnoFiscal, Me.ToolStripSeparator5, Me.mnuLimparLivro, Me.ToolStripSeparator6, Me.mnuRefazer, Me.ToolStripSeparator7, Me.mnuSair})
        Me.mnuLivro.Name = "mnuLivro"
        Me.mnuLivro.Size = New System.Drawing.Size(45, 20)
        Me.mnuLivro.Text = "&Livro"
        '
        'mnuAbrirLivro
        '
        Me.mnuAbrirLivro.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbrirMultiLivro})
        Me.mnuAbrirLivro.Name = "mnuAbrirLivro"
        Me.mnuAbrirLivro.Size = New System.Drawing.Size(165, 22)
        Me.mnuAbrirLivro.Text = "&Abrir"
        '
        'mnuAbrirMultiLivro
        '
        Me.mnuAbrirMultiLivro.Name = "mnuAbrirMultiLivro"
        Me.mnuAbrirMultiLivro.Size = New System.Drawing.Size(121, 23)
        Me.mnuAbrirMultiLivro.Text = "Selecione o Livro"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(162, 6)
        '
        'mnuIncluirAno
        '
        Me.mnuIncluirAno.Name = "mnuIncluirAno"
        Me.mnuIncluirAno.Size = New System.Drawing.Size(165, 22)
        Me.mnuIncluirAno.Text = "&Incluir Ano Fiscal"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(162, 6)
        '
        'mnuExcluirAnoFiscal
        '
        Me.mnuExcluirAnoFiscal.Name = "mnuExcluirAnoFiscal"
        Me.mnuExcluirAnoFiscal.Size = New System.Drawing.Size(165, 22)
        Me.mnuExcluirAnoFiscal.Text = "&Excluir Ano Fiscal"
        Me.mnuExcluirAnoFiscal.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(162, 6)
        Me.ToolStripSeparator5.Visible = False
        '
        'mnuLimparLivro
        '
        Me.mnuLimparLivro.Name = "mnuLimparLivro"
        Me.mnuLimparLivro.Size = New System.Drawing.Size(165, 22)
        Me.mnuLimparLivro.Text = "&Limpar o Livro"
        Me.mnuLimparLivro.ToolTipText = "Apaga todas as entradas, saídas e saldos do Livro Caixa."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(162, 6)
        '
        'mnuRefazer
        '
        Me.mnuRefazer.Name = "mnuRefazer"
        Me.mnuRefazer.Size = New System.Drawing.Size(165, 22)
        Me.mnuRefazer.Text = "&Refazer Saldos"
        Me.mnuRefazer.ToolTipText = "Atualiza LivroCaixa com as entradas e saídas disponíveis e recalcula saldos."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(162, 6)
        '
        'mnuSair
        '
        Me.mnuSair.Name = "mnuSair"
        Me.mnuSair.Size = New System.Drawing.Size(165, 22)
        Me.mnuSair.Text = "&Sair"
        Me.mnuSair.Visible = False
        '
        'mnuLocalizar
        '
        Me.mnuLocalizar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLocalizarValor, Me.ToolStripMenuItem7, Me.mnuLocalizarHistorico})
        Me.mnuLocalizar.Name = "mnuLocalizar"
        Me.mnuLocalizar.Size = New System.Drawing.Size(65, 20)
        Me.mnuLocalizar.Text = "L&ocalizar"
        '
        'mnuLocalizarValor
        '
        Me.mnuLocalizarValor.Name = "mnuLocalizarValor"
        Me.mnuLocalizarValor.Size = New System.Drawing.Size(122, 22)
        Me.mnuLocalizarValor.Text = "&Valor "
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(119, 6)
        '
        'mnuLocalizarHistorico
        '
        Me.mnuLocalizarHistorico.Name = "mnuLocalizarHistorico"
        Me.mnuLocalizarHistorico.Size = New System.Drawing.Size(122, 22)
        Me.mnuLocalizarHistorico.Text = "&Histórico"
        '
        'mnuCadastrar
        '
        Me.mnuCadastrar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCliente, Me.ToolStripSeparator13, Me.mnuSenha, Me.ToolStripMenuItem2, Me.mnuHistorico, Me.ToolStripMenuItem5, Me.mnuEmpresa})
        Me.mnuCadastrar.Name = "mnuCadastrar"
        Me.mnuCadastrar.Size = New System.Drawing.Size(69, 20)
        Me.mnuCadastrar.Text = "&Cadastrar"
        '
        'mnuCliente
        '
        Me.mnuCliente.Name = "mnuCliente"
        Me.mnuCliente.Size = New System.Drawing.Size(160, 22)
        Me.mnuCliente.Text = "Cliente"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(157, 6)
        '
        'mnuSenha
        '
        Me.mnuSenha.Name = "mnuSenha"
        Me.mnuSenha.Size = New System.Drawing.Size(160, 22)
        Me.mnuSenha.Text = "&Senha de acesso"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(157, 6)
        '
        'mnuHistorico
        '
        Me.mnuHistorico.Name = "mnuHistorico"
        Me.mnuHistorico.Size = New System.Drawing.Size(160, 22)
        Me.mnuHistorico.Text = "&Histórico"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(157, 6)
        '
        'mnuEmpresa
        '
        Me.mnuEmpresa.Name = "mnuEmpresa"
        Me.mnuEmpresa.Size = New System.Drawing.Size(160, 22)
        Me.mnuEmpresa.Text = "&Empresa"
        '
        'mnuConfigurar
        '
        Me.mnuConfigurar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RedeToolStripMenuItem})
        Me.mnuConfigurar.Name = "mnuConfigurar"
        Me.mnuConfigurar.Size = New System.Drawing.Size(76, 20)
        Me.mnuConfigurar.Text = "Co&nfigurar"
        Me.mnuConfigurar.Visible = False
        '
        'RedeToolStripMenuItem
        '
        Me.RedeToolStripMenuItem.Enabled = False
        Me.RedeToolStripMenuItem.Name = "RedeToolStripMenuItem"
        Me.RedeToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.RedeToolStripMenuItem.Text = "&Rede"
        '
        'mnuRede
        '
        Me.mnuRede.Name = "mnuRede"
        Me.mnuRede.Size = New System.Drawing.Size(88, 20)
        Me.mnuRede.Text = "Uso em &Rede"
        '
        'mnuCopia
        '
        Me.mnuCopia.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConectar, Me.ToolStripSeparator14, Me.mnuEndServer, Me.ToolStripSeparator15, Me.mnuCopiarBD, Me.ToolStripMenuItem1, Me.mnuRestaurarBD})
        Me.mnuCopia.Name = "mnuCopia"
        Me.mnuCopia.Size = New System.Drawing.Size(104, 20)
        Me.mnuCopia.Text = "&Banco de Dados"
        '
        'mnuConectar
        '
        Me.mnuConectar.Name = "mnuConectar"
        Me.mnuConectar.Size = New System.Drawing.Size(211, 22)
        Me.mnuConectar.Text = "Conectar"
        Me.mnuConectar.Visible = False
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(208, 6)
        '
        'mnuEndServer
        '
        Me.mnuEndServer.Name = "mnuEndServer"
        Me.mnuEndServer.Size = New System.Drawing.Size(211, 22)
        Me.mnuEndServer.Text = "Endereço do Servidor"
        Me.mnuEndServer.Visible = False
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(208, 6)
        Me.ToolStripSeparator15.Visible = False
        '
        'mnuCopiarBD
        '
        Me.mnuCopiarBD.Name = "mnuCopiarBD"
        Me.mnuCopiarBD.Size = New System.Drawing.Size(211, 22)
        Me.mnuCopiarBD.Text = "&Copiar Banco de Dados"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(208, 6)
        '
        'mnuRestaurarBD
        '
        Me.mnuRestaurarBD.Name = "mnuRestaurarBD"
        Me.mnuRestaurarBD.Size = New System.Drawing.Size(211, 22)
        Me.mnuRestaurarBD.Text = "&Restaurar Banco de Dados"
        '
        'mnuSerial
        '
        Me.mnuSerial.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuObterSerial, Me.ToolStripMenuItem4, Me.mnuEntrarSerial, Me.ToolStripSeparator8, Me.mnuSerialAtual, Me.ToolStripSeparator10})
        Me.mnuSerial.Name = "mnuSerial"
        Me.mnuSerial.Size = New System.Drawing.Size(47, 20)
        Me.mnuSerial.Text = "S&erial"
        '
        'mnuObterSerial
        '
        Me.mnuObterSerial.Name = "mnuObterSerial"
        Me.mnuObterSerial.Size = New System.Drawing.Size(162, 22)
        Me.mnuObterSerial.Text = "&Obter Serial "
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(159, 6)
        '
        'mnuEntrarSerial
        '
        Me.mnuEntrarSerial.Name = "mnuEntrarSerial"
        Me.mnuEntrarSerial.Size = New System.Drawing.Size(162, 22)
        Me.mnuEntrarSerial.Text = "&Entrada do Serial"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(159, 6)
        '
        'mnuSerialAtual
        '
        Me.mnuSerialAtual.Name = "mnuSerialAtual"
        Me.mnuSerialAtual.Size = New System.Drawing.Size(162, 22)
        Me.mnuSerialAtual.Text = "&Serial Atual"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(159, 6)
        '
        'mnuTermo
        '
        Me.mnuTermo.AutoToolTip = True
        Me.mnuTermo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLegislacao, Me.ToolStripMenuItem3, Me.mnuAbertura, Me.ToolStripMenuItem9, Me.mnuEncerramento})
        Me.mnuTermo.Name = "mnuTermo"
        Me.mnuTermo.Size = New System.Drawing.Size(119, 20)
        Me.mnuTermo.Text = "&Termo de Abertura"
        Me.mnuTermo.ToolTipText = "Termos de abertura e fechamento"
        '
        'mnuLegislacao
        '
        Me.mnuLegislacao.Name = "mnuLegislacao"
        Me.mnuLegislacao.Size = New System.Drawing.Size(202, 22)
        Me.mnuLegislacao.Text = "Legislação"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(199, 6)
        '
        'mnuAbertura
        '
        Me.mnuAbertura.Name = "mnuAbertura"
        Me.mnuAbertura.Size = New System.Drawing.Size(202, 22)
        Me.mnuAbertura.Text = "Termo de Abertura"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(199, 6)
        '
        'mnuEncerramento
        '
        Me.mnuEncerramento.Name = "mnuEncerramento"
        Me.mnuEncerramento.Size = New System.Drawing.Size(202, 22)
        Me.mnuEncerramento.Text = "Termo de Encerramento"
        '
        'mnuAjuda
        '
        Me.mnuAjuda.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTutorial, Me.ToolStripMenuItem10, Me.mnuSuporte, Me.ToolStripMenuItem11, Me.mnuLicenca, Me.ToolStripMenuItem12, Me.mnuSobre})
        Me.mnuAjuda.Name = "mnuAjuda"
        Me.mnuAjuda.Size = New System.Drawing.Size(50, 20)
        Me.mnuAjuda.Text = "&Ajuda"
        '
        'mnuTutorial
        '
        Me.mnuTutorial.Name = "mnuTutorial"
        Me.mnuTutorial.Size = New System.Drawing.Size(152, 22)
        Me.mnuTutorial.Text = "&Tutorial"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(149, 6)
        '
        'mnuSuporte
        '
        Me.mnuSuporte.Name = "mnuSuporte"
        Me.mnuSuporte.Size = New System.Drawing.Size(152, 22)
        Me.mnuSuporte.Text = "&Obter suporte"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(149, 6)
        '
        'mnuLicenca
        '
        Me.mnuLicenca.Name = "mnuLicenca"
        Me.mnuLicenca.Size = New System.Drawing.Size(152, 22)
        Me.mnuLicenca.Text = "&Licença de uso"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(149, 6)
        '
        'mnuSobre
        '
        Me.mnuSobre.Name = "mnuSobre"
        Me.mnuSobre.Size = New System.Drawing.Size(152, 22)
        Me.mnuSobre.Text = "&Sobre..."
        '
        'tstMain
        '
        Me.tstMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.tstMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstPropriedade, Me.ToolStripSeparator1, Me.tstListagem, Me.ToolStripSeparator2, Me.tstEscritaDoLivro, Me.ToolStripSeparator3, Me.tstPessoa, Me.ToolStripSeparator9, Me.tstRecibo, Me.ToolStripSeparator11, Me.tstBackup, Me.ToolStripSeparator12, Me.tstSegurança, Me.ToolStripSeparator4, Me.tstSair})
        Me.tstMain.Location = New System.Drawing.Point(0, 24)
        Me.tstMain.Name = "tstMain"
        Me.tstMain.Size = New System.Drawing.Size(1004, 38)
        Me.tstMain.TabIndex = 3
        Me.tstMain.Text = "ToolStrip1"
        '
        'tstPropriedade
        '
        Me.tstPropriedade.Image = CType(resources.GetObject("tstPropriedade.Image"), System.Drawing.Image)
        Me.tstPropriedade.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstPropriedade.Name = "tstPropriedade"
        Me.tstPropriedade.Size = New System.Drawing.Size(80, 35)
        Me.tstPropriedade.Text = "Propriedades"
        Me.tstPropriedade.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tstPropriedade.ToolTipText = "Propriedades do Livro Caixa."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 38)
        '
        'tstListagem
        '
        Me.tstListagem.Image = CType(resources.GetObject("tstListagem.Image"), System.Drawing.Image)
        Me.tstListagem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstListagem.Name = "tstListagem"
        Me.tstListagem.Size = New System.Drawing.Size(63, 35)
        Me.tstListagem.Text = "Relatórios"
        Me.tstListagem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tstListagem.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tstListagem.ToolTipText = "Relatórios do Livro Caixa."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 38)
        '
        'tstEscritaDoLivro
        '
        Me.tstEscritaDoLivro.Image = CType(resources.GetObject("tstEscritaDoLivro.Image"), System.Drawing.Image)
        Me.tstEscritaDoLivro.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstEscritaDoLivro.Name = "tstEscritaDoLivro"
        Me.tstEscritaDoLivro.Size = New System.Drawing.Size(65, 35)
        Me.tstEscritaDoLivro.Text = "LivroCaixa"
        Me.tstEscritaDoLivro.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tstEscritaDoLivro.ToolTipText = "Relatório para compor o LivroCaixa."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 38)
        '
        'tstPessoa
        '
        Me.tstPessoa.Image = CType(resources.GetObject("tstPessoa.Image"), System.Drawing.Image)
        Me.tstPessoa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstPessoa.Name = "tstPessoa"
        Me.tstPessoa.Size = New System.Drawing.Size(53, 35)
        Me.tstPessoa.Text = "Clientes"
        Me.tstPessoa.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tstPessoa.ToolTipText = "Cadastrar Clientes. Sacado ou beneficiário do movimento."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 38)
        '
        'tstRecibo
        '
        Me.tstRecibo.Image = CType(resources.GetObject("tstRecibo.Image"), System.Drawing.Image)
        Me.tstRecibo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstRecibo.Name = "tstRecibo"
        Me.tstRecibo.Size = New System.Drawing.Size(47, 35)
        Me.tstRecibo.Text = "Recibo"
        Me.tstRecibo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tstRecibo.ToolTipText = "  Criação de Recibo  de entradas e saídas."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 38)
        '
        'tstBackup
        '
        Me.tstBackup.Image = CType(resources.GetObject("tstBackup.Image"), System.Drawing.Image)
        Me.tstBackup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstBackup.Name = "tstBackup"
        Me.tstBackup.Size = New System.Drawing.Size(56, 35)
        Me.tstBackup.Text = " Backup "
        Me.tstBackup.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tstBackup.ToolTipText = "Criar cópia de segurança do banco de dados."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 38)
        '
        'tstSegurança
        '
        Me.tstSegurança.Image = CType(resources.GetObject("tstSegurança.Image"), System.Drawing.Image)
        Me.tstSegurança.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstSegurança.Name = "tstSegurança"
        Me.tstSegurança.Size = New System.Drawing.Size(124, 35)
        Me.tstSegurança.Text = "Segurança dos Dados"
        Me.tstSegurança.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 38)
        '
        'tstSair
        '
        Me.tstSair.Image = CType(resources.GetObject("tstSair.Image"), System.Drawing.Image)
        Me.tstSair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstSair.Name = "tstSair"
        Me.tstSair.Size = New System.Drawing.Size(48, 35)
        Me.tstSair.Text = "   &Sair   "
        Me.tstSair.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tstSair.ToolTipText = "Encerra o programa."
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnlMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMain.Controls.Add(Me.pnlES)
        Me.pnlMain.Controls.Add(Me.pnlSep)
        Me.pnlMain.Controls.Add(Me.pnlEsquerda)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 62)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlMain.Size = New System.Drawing.Size(1004, 630)
        Me.pnlMain.TabIndex = 6
        Me.pnlMain.Tag = "1000; 660"
        '
        'pnlES
        '
        Me.pnlES.AutoScroll = True
        Me.pnlES.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnlES.Controls.Add(Me.pnlBtn)
        Me.pnlES.Controls.Add(Me.tabES)
        Me.pnlES.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlES.Location = New System.Drawing.Point(571, 5)
        Me.pnlES.Name = "pnlES"
        Me.pnlES.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlES.Size = New System.Drawing.Size(426, 618)
        Me.pnlES.TabIndex = 4
        '
        'pnlBtn
        '
        Me.pnlBtn.AutoScroll = True
        Me.pnlBtn.BackColor = System.Drawing.Color.DarkGray
        Me.pnlBtn.Controls.Add(Me.btnZerarLinha)
        Me.pnlBtn.Controls.Add(Me.btnAtualizarLC)
        Me.pnlBtn.Controls.Add(Me.pnlHistoricoLivro)
        Me.pnlBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBtn.Location = New System.Drawing.Point(5, 497)
        Me.pnlBtn.Name = "pnlBtn"
        Me.pnlBtn.Size = New System.Drawing.Size(416, 116)
        Me.pnlBtn.TabIndex = 121
        '
        'btnZerarLinha
        '
        Me.btnZerarLinha.BackColor = System.Drawing.Color.Transparent
        Me.btnZerarLinha.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnZerarLinha.Enabled = False
        Me.btnZerarLinha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnZerarLinha.Location = New System.Drawing.Point(287, 74)
        Me.btnZerarLinha.Name = "btnZerarLinha"
        Me.btnZerarLinha.Size = New System.Drawing.Size(112, 29)
        Me.btnZerarLinha.TabIndex = 119
        Me.btnZerarLinha.Text = "Zerar Dia"
        Me.btnZerarLinha.UseVisualStyleBackColor = False
        '
        'btnAtualizarLC
        '
        Me.btnAtualizarLC.BackColor = System.Drawing.Color.Transparent
        Me.btnAtualizarLC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAtualizarLC.Enabled = False
        Me.btnAtualizarLC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAtualizarLC.Location = New System.Drawing.Point(287, 6)
        Me.btnAtualizarLC.Name = "btnAtualizarLC"
        Me.btnAtualizarLC.Size = New System.Drawing.Size(112, 54)
        Me.btnAtualizarLC.TabIndex = 120
        Me.btnAtualizarLC.Text = "Atualizar LivroCaixa"
        Me.ToolTip1.SetToolTip(Me.btnAtualizarLC, "Modifica o LivroCaixa com as Entradas/Saídas na listagem acima.")
        Me.btnAtualizarLC.UseVisualStyleBackColor = False
        '
        'pnlHistoricoLivro
        '
        Me.pnlHistoricoLivro.BackColor = System.Drawing.Color.Silver
        Me.pnlHistoricoLivro.Controls.Add(Me.txtHistoricoLivro)
        Me.pnlHistoricoLivro.Controls.Add(Me.Label8)
        Me.pnlHistoricoLivro.Location = New System.Drawing.Point(9, 10)
        Me.pnlHistoricoLivro.Name = "pnlHistoricoLivro"
        Me.pnlHistoricoLivro.Size = New System.Drawing.Size(274, 53)
        Me.pnlHistoricoLivro.TabIndex = 118
        '
        'txtHistoricoLivro
        '
        Me.txtHistoricoLivro.BackColor = System.Drawing.Color.White
        Me.txtHistoricoLivro.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistoricoLivro.Location = New System.Drawing.Point(7, 24)
        Me.txtHistoricoLivro.MaxLength = 25
        Me.txtHistoricoLivro.Name = "txtHistoricoLivro"
        Me.txtHistoricoLivro.Size = New System.Drawing.Size(259, 23)
        Me.txtHistoricoLivro.TabIndex = 116
        Me.txtHistoricoLivro.Text = "Movimento diário"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(19, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 13)
        Me.Label8.TabIndex = 117
        Me.Label8.Text = "Histórico do Livro"
        '
        'tabES
        '
        Me.tabES.Controls.Add(Me.tabEntrada)
        Me.tabES.Controls.Add(Me.tabSaida)
        Me.tabES.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabES.Location = New System.Drawing.Point(5, 5)
        Me.tabES.Name = "tabES"
        Me.tabES.SelectedIndex = 0
        Me.tabES.Size = New System.Drawing.Size(416, 492)
        Me.tabES.TabIndex = 0
        '
        'tabEntrada
        '
        Me.tabEntrada.BackColor = System.Drawing.Color.Azure
        Me.tabEntrada.Controls.Add(Me.pnlGridE)
        Me.tabEntrada.Controls.Add(Me.pnlEtitulo)
        Me.tabEntrada.Controls.Add(Me.pnlEditarE)
        Me.tabEntrada.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabEntrada.Location = New System.Drawing.Point(4, 22)
        Me.tabEntrada.Name = "tabEntrada"
        Me.tabEntrada.Padding = New System.Windows.Forms.Padding(5)
        Me.tabEntrada.Size = New System.Drawing.Size(408, 466)
        Me.tabEntrada.TabIndex = 0
        Me.tabEntrada.Text = "Entradas"
        '
        'pnlGridE
        '
        Me.pnlGridE.AutoScroll = True
        Me.pnlGridE.Controls.Add(Me.dGridEntrada)
        Me.pnlGridE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGridE.Location = New System.Drawing.Point(5, 46)
        Me.pnlGridE.Name = "pnlGridE"
        Me.pnlGridE.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlGridE.Size = New System.Drawing.Size(398, 190)
        Me.pnlGridE.TabIndex = 123
        '
        'dGridEntrada
        '
        Me.dGridEntrada.AllowUserToAddRows = False
        Me.dGridEntrada.AllowUserToDeleteRows = False
        Me.dGridEntrada.AllowUserToResizeColumns = False
        Me.dGridEntrada.AllowUserToResizeRows = False
        Me.dGridEntrada.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.dGridEntrada.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dGridEntrada.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.NullValue = " "
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dGridEntrada.DefaultCellStyle = DataGridViewCellStyle1
        Me.dGridEntrada.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dGridEntrada.Location = New System.Drawing.Point(5, 5)
        Me.dGridEntrada.MultiSelect = False
        Me.dGridEntrada.Name = "dGridEntrada"
        Me.dGridEntrada.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dGridEntrada.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dGridEntrada.RowHeadersVisible = False
        Me.dGridEntrada.RowHeadersWidth = 21
        DataGridViewCellStyle3.NullValue = " "
        Me.dGridEntrada.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dGridEntrada.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dGridEntrada.Size = New System.Drawing.Size(388, 180)
        Me.dGridEntrada.TabIndex = 110
        Me.dGridEntrada.Tag = "461"
        '
        'pnlEtitulo
        '
        Me.pnlEtitulo.AutoScroll = True
        Me.pnlEtitulo.Controls.Add(Me.lblDiaE)
        Me.pnlEtitulo.Controls.Add(Me.lblTotalEntrada)
        Me.pnlEtitulo.Controls.Add(Me.Label47)
        Me.pnlEtitulo.Controls.Add(Me.Label16)
        Me.pnlEtitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEtitulo.Location = New System.Drawing.Point(5, 5)
        Me.pnlEtitulo.Name = "pnlEtitulo"
        Me.pnlEtitulo.Size = New System.Drawing.Size(398, 41)
        Me.pnlEtitulo.TabIndex = 122
        '
        'lblDiaE
        '
        Me.lblDiaE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiaE.ForeColor = System.Drawing.Color.Blue
        Me.lblDiaE.Location = New System.Drawing.Point(95, 2)
        Me.lblDiaE.Name = "lblDiaE"
        Me.lblDiaE.Size = New System.Drawing.Size(101, 18)
        Me.lblDiaE.TabIndex = 108
        Me.lblDiaE.Text = "  /  /    "
        Me.lblDiaE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotalEntrada
        '
        Me.lblTotalEntrada.AutoSize = True
        Me.lblTotalEntrada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalEntrada.Location = New System.Drawing.Point(211, 24)
        Me.lblTotalEntrada.Name = "lblTotalEntrada"
        Me.lblTotalEntrada.Size = New System.Drawing.Size(32, 13)
        Me.lblTotalEntrada.TabIndex = 98
        Me.lblTotalEntrada.Text = "0,00"
        Me.lblTotalEntrada.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Label47.Location = New System.Drawing.Point(3, 4)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(79, 15)
        Me.Label47.TabIndex = 109
        Me.Label47.Text = "ENTRADAS"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(94, 21)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(111, 15)
        Me.Label16.TabIndex = 121
        Me.Label16.Text = "Total de entradas..:"
        '
        'pnlEditarE
        '
        Me.pnlEditarE.AutoScroll = True
        Me.pnlEditarE.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.pnlEditarE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlEditarE.Controls.Add(Me.picLimparCmbClienteE)
        Me.pnlEditarE.Controls.Add(Me.lblIdHistoricoE)
        Me.pnlEditarE.Controls.Add(Me.lblIdPessoaE)
        Me.pnlEditarE.Controls.Add(Me.picPessoaE)
        Me.pnlEditarE.Controls.Add(Me.Label4)
        Me.pnlEditarE.Controls.Add(Me.txtCpfCnpjE)
        Me.pnlEditarE.Controls.Add(Me.cmbPessoaE)
        Me.pnlEditarE.Controls.Add(Me.Label11)
        Me.pnlEditarE.Controls.Add(Me.txtHistoricoEC)
        Me.pnlEditarE.Controls.Add(Me.Label1)
        Me.pnlEditarE.Controls.Add(Me.txtValorE)
        Me.pnlEditarE.Controls.Add(Me.Label5)
        Me.pnlEditarE.Controls.Add(Me.btnSalvarE)
        Me.pnlEditarE.Controls.Add(Me.cmbHistoricoE)
        Me.pnlEditarE.Controls.Add(Me.Label7)
        Me.pnlEditarE.Controls.Add(Me.btnNovaE)
        Me.pnlEditarE.Controls.Add(Me.btnExcluirE)
        Me.pnlEditarE.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlEditarE.Enabled = False
        Me.pnlEditarE.Location = New System.Drawing.Point(5, 236)
        Me.pnlEditarE.Name = "pnlEditarE"
        Me.pnlEditarE.Size = New System.Drawing.Size(398, 225)
        Me.pnlEditarE.TabIndex = 107
        '
        'picLimparCmbClienteE
        '
        Me.picLimparCmbClienteE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picLimparCmbClienteE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLimparCmbClienteE.Image = CType(resources.GetObject("picLimparCmbClienteE.Image"), System.Drawing.Image)
        Me.picLimparCmbClienteE.Location = New System.Drawing.Point(200, 2)
        Me.picLimparCmbClienteE.Name = "picLimparCmbClienteE"
        Me.picLimparCmbClienteE.Size = New System.Drawing.Size(20, 20)
        Me.picLimparCmbClienteE.TabIndex = 140
        Me.picLimparCmbClienteE.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picLimparCmbClienteE, "Limpar Cliente .")
        '
        'lblIdHistoricoE
        '
        Me.lblIdHistoricoE.AutoSize = True
        Me.lblIdHistoricoE.Location = New System.Drawing.Point(238, 49)
        Me.lblIdHistoricoE.Name = "lblIdHistoricoE"
        Me.lblIdHistoricoE.Size = New System.Drawing.Size(86, 15)
        Me.lblIdHistoricoE.TabIndex = 139
        Me.lblIdHistoricoE.Text = "lblIdHistoricoE"
        Me.lblIdHistoricoE.Visible = False
        '
        'lblIdPessoaE
        '
        Me.lblIdPessoaE.AutoSize = True
        Me.lblIdPessoaE.Location = New System.Drawing.Point(157, 48)
        Me.lblIdPessoaE.Name = "lblIdPessoaE"
        Me.lblIdPessoaE.Size = New System.Drawing.Size(79, 15)
        Me.lblIdPessoaE.TabIndex = 138
        Me.lblIdPessoaE.Text = "lblIdPessoaE"
        Me.lblIdPessoaE.Visible = False
        '
        'picPessoaE
        '
        Me.picPessoaE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPessoaE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPessoaE.Image = CType(resources.GetObject("picPessoaE.Image"), System.Drawing.Image)
        Me.picPessoaE.Location = New System.Drawing.Point(248, 24)
        Me.picPessoaE.Name = "picPessoaE"
        Me.picPessoaE.Size = New System.Drawing.Size(20, 20)
        Me.picPessoaE.TabIndex = 135
        Me.picPessoaE.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picPessoaE, "Cadastrar  novo Cliente .")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(292, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 15)
        Me.Label4.TabIndex = 134
        Me.Label4.Text = "CPF/CNPJ"
        '
        'txtCpfCnpjE
        '
        Me.txtCpfCnpjE.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.txtCpfCnpjE.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCpfCnpjE.Location = New System.Drawing.Point(274, 22)
        Me.txtCpfCnpjE.MaxLength = 18
        Me.txtCpfCnpjE.Name = "txtCpfCnpjE"
        Me.txtCpfCnpjE.ReadOnly = True
        Me.txtCpfCnpjE.Size = New System.Drawing.Size(120, 23)
        Me.txtCpfCnpjE.TabIndex = 133
        '
        'cmbPessoaE
        '
        Me.cmbPessoaE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPessoaE.BackColor = System.Drawing.Color.White
        Me.cmbPessoaE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPessoaE.FormattingEnabled = True
        Me.cmbPessoaE.Location = New System.Drawing.Point(7, 22)
        Me.cmbPessoaE.MaxLength = 45
        Me.cmbPessoaE.Name = "cmbPessoaE"
        Me.cmbPessoaE.Size = New System.Drawing.Size(236, 23)
        Me.cmbPessoaE.TabIndex = 132
        Me.cmbPessoaE.Tag = ""
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(27, 4)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(149, 15)
        Me.Label11.TabIndex = 131
        Me.Label11.Text = "Cliente (sacado-pagador):"
        '
        'txtHistoricoEC
        '
        Me.txtHistoricoEC.BackColor = System.Drawing.Color.White
        Me.txtHistoricoEC.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistoricoEC.Location = New System.Drawing.Point(9, 110)
        Me.txtHistoricoEC.MaxLength = 255
        Me.txtHistoricoEC.Multiline = True
        Me.txtHistoricoEC.Name = "txtHistoricoEC"
        Me.txtHistoricoEC.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHistoricoEC.Size = New System.Drawing.Size(260, 73)
        Me.txtHistoricoEC.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 15)
        Me.Label1.TabIndex = 96
        Me.Label1.Text = "Histórico complementar"
        '
        'txtValorE
        '
        Me.txtValorE.BackColor = System.Drawing.Color.White
        Me.txtValorE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorE.Location = New System.Drawing.Point(109, 189)
        Me.txtValorE.MaxLength = 30
        Me.txtValorE.Name = "txtValorE"
        Me.txtValorE.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtValorE.Size = New System.Drawing.Size(160, 22)
        Me.txtValorE.TabIndex = 13
        Me.txtValorE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(59, 193)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 15)
        Me.Label5.TabIndex = 92
        Me.Label5.Text = "Valor..:"
        '
        'btnSalvarE
        '
        Me.btnSalvarE.BackColor = System.Drawing.Color.Transparent
        Me.btnSalvarE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSalvarE.Enabled = False
        Me.btnSalvarE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvarE.Location = New System.Drawing.Point(275, 166)
        Me.btnSalvarE.Name = "btnSalvarE"
        Me.btnSalvarE.Size = New System.Drawing.Size(116, 39)
        Me.btnSalvarE.TabIndex = 14
        Me.btnSalvarE.Text = "Salvar Edição"
        Me.ToolTip1.SetToolTip(Me.btnSalvarE, "Salva a entrada editada na listagem acima. Para modificar  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "o livro caixa use o botão -Atualizar" & _
                " LivroCaixa-. ")
        Me.btnSalvarE.UseVisualStyleBackColor = False
        '
        'cmbHistoricoE
        '
        Me.cmbHistoricoE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbHistoricoE.BackColor = System.Drawing.Color.White
        Me.cmbHistoricoE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbHistoricoE.FormattingEnabled = True
        Me.cmbHistoricoE.Location = New System.Drawing.Point(7, 69)
        Me.cmbHistoricoE.MaxLength = 45
        Me.cmbHistoricoE.Name = "cmbHistoricoE"
        Me.cmbHistoricoE.Size = New System.Drawing.Size(262, 24)
        Me.cmbHistoricoE.TabIndex = 11
        Me.cmbHistoricoE.Tag = ""
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 15)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Histórico"
        '
        'btnNovaE
        '
        Me.btnNovaE.BackColor = System.Drawing.Color.Transparent
        Me.btnNovaE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNovaE.Enabled = False
        Me.btnNovaE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNovaE.Location = New System.Drawing.Point(275, 121)
        Me.btnNovaE.Name = "btnNovaE"
        Me.btnNovaE.Size = New System.Drawing.Size(116, 28)
        Me.btnNovaE.TabIndex = 23
        Me.btnNovaE.Text = " Nova Entrada"
        Me.btnNovaE.UseVisualStyleBackColor = False
        '
        'btnExcluirE
        '
        Me.btnExcluirE.BackColor = System.Drawing.Color.Transparent
        Me.btnExcluirE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExcluirE.Enabled = False
        Me.btnExcluirE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExcluirE.Location = New System.Drawing.Point(275, 70)
        Me.btnExcluirE.Name = "btnExcluirE"
        Me.btnExcluirE.Size = New System.Drawing.Size(116, 28)
        Me.btnExcluirE.TabIndex = 24
        Me.btnExcluirE.Text = "Excluir"
        Me.btnExcluirE.UseVisualStyleBackColor = False
        '
        'tabSaida
        '
        Me.tabSaida.BackColor = System.Drawing.Color.MistyRose
        Me.tabSaida.Controls.Add(Me.pnlGridS)
        Me.tabSaida.Controls.Add(Me.pnlStitulo)
        Me.tabSaida.Controls.Add(Me.pnlEditarS)
        Me.tabSaida.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabSaida.Location = New System.Drawing.Point(4, 22)
        Me.tabSaida.Name = "tabSaida"
        Me.tabSaida.Padding = New System.Windows.Forms.Padding(5)
        Me.tabSaida.Size = New System.Drawing.Size(408, 466)
        Me.tabSaida.TabIndex = 1
        Me.tabSaida.Text = "Saídas"
        '
        'pnlGridS
        '
        Me.pnlGridS.AutoScroll = True
        Me.pnlGridS.Controls.Add(Me.dGridSaida)
        Me.pnlGridS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGridS.Location = New System.Drawing.Point(5, 44)
        Me.pnlGridS.Name = "pnlGridS"
        Me.pnlGridS.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlGridS.Size = New System.Drawing.Size(398, 189)
        Me.pnlGridS.TabIndex = 114
        '
        'dGridSaida
        '
        Me.dGridSaida.AllowUserToAddRows = False
        Me.dGridSaida.AllowUserToDeleteRows = False
        Me.dGridSaida.AllowUserToResizeColumns = False
        Me.dGridSaida.AllowUserToResizeRows = False
        Me.dGridSaida.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.dGridSaida.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dGridSaida.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.NullValue = " "
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dGridSaida.DefaultCellStyle = DataGridViewCellStyle4
        Me.dGridSaida.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dGridSaida.Location = New System.Drawing.Point(5, 5)
        Me.dGridSaida.MultiSelect = False
        Me.dGridSaida.Name = "dGridSaida"
        Me.dGridSaida.ReadOnly = True
        Me.dGridSaida.RowHeadersVisible = False
        Me.dGridSaida.RowHeadersWidth = 21
        DataGridViewCellStyle5.NullValue = " "
        Me.dGridSaida.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dGridSaida.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dGridSaida.Size = New System.Drawing.Size(388, 179)
        Me.dGridSaida.TabIndex = 111
        '
        'pnlStitulo
        '
        Me.pnlStitulo.AutoScroll = True
        Me.pnlStitulo.Controls.Add(Me.Label10)
        Me.pnlStitulo.Controls.Add(Me.Label9)
        Me.pnlStitulo.Controls.Add(Me.lblDiaS)
        Me.pnlStitulo.Controls.Add(Me.lblTotalSaida)
        Me.pnlStitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlStitulo.Location = New System.Drawing.Point(5, 5)
        Me.pnlStitulo.Name = "pnlStitulo"
        Me.pnlStitulo.Size = New System.Drawing.Size(398, 39)
        Me.pnlStitulo.TabIndex = 113
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DarkRed
        Me.Label10.Location = New System.Drawing.Point(3, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 15)
        Me.Label10.TabIndex = 109
        Me.Label10.Text = "SAÍDAS"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(92, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 15)
        Me.Label9.TabIndex = 99
        Me.Label9.Text = "Total de saídas..:"
        '
        'lblDiaS
        '
        Me.lblDiaS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiaS.ForeColor = System.Drawing.Color.Maroon
        Me.lblDiaS.Location = New System.Drawing.Point(90, 2)
        Me.lblDiaS.Name = "lblDiaS"
        Me.lblDiaS.Size = New System.Drawing.Size(101, 18)
        Me.lblDiaS.TabIndex = 110
        Me.lblDiaS.Text = "  /  /    "
        Me.lblDiaS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotalSaida
        '
        Me.lblTotalSaida.AutoSize = True
        Me.lblTotalSaida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalSaida.Location = New System.Drawing.Point(200, 20)
        Me.lblTotalSaida.Name = "lblTotalSaida"
        Me.lblTotalSaida.Size = New System.Drawing.Size(32, 13)
        Me.lblTotalSaida.TabIndex = 98
        Me.lblTotalSaida.Text = "0,00"
        Me.lblTotalSaida.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlEditarS
        '
        Me.pnlEditarS.AutoScroll = True
        Me.pnlEditarS.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.pnlEditarS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlEditarS.Controls.Add(Me.picLimparCmbClienteS)
        Me.pnlEditarS.Controls.Add(Me.lblIdHistoricoS)
        Me.pnlEditarS.Controls.Add(Me.lblIdPessoaS)
        Me.pnlEditarS.Controls.Add(Me.picPessoaS)
        Me.pnlEditarS.Controls.Add(Me.Label17)
        Me.pnlEditarS.Controls.Add(Me.txtCpfCnpjS)
        Me.pnlEditarS.Controls.Add(Me.cmbPessoaS)
        Me.pnlEditarS.Controls.Add(Me.Label18)
        Me.pnlEditarS.Controls.Add(Me.txtHistoricoSC)
        Me.pnlEditarS.Controls.Add(Me.Label13)
        Me.pnlEditarS.Controls.Add(Me.btnSalvarS)
        Me.pnlEditarS.Controls.Add(Me.btnNovaS)
        Me.pnlEditarS.Controls.Add(Me.txtValorS)
        Me.pnlEditarS.Controls.Add(Me.btnExcluirS)
        Me.pnlEditarS.Controls.Add(Me.Label27)
        Me.pnlEditarS.Controls.Add(Me.cmbHistoricoS)
        Me.pnlEditarS.Controls.Add(Me.txtDinheiro)
        Me.pnlEditarS.Controls.Add(Me.Label14)
        Me.pnlEditarS.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlEditarS.Location = New System.Drawing.Point(5, 233)
        Me.pnlEditarS.Name = "pnlEditarS"
        Me.pnlEditarS.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlEditarS.Size = New System.Drawing.Size(398, 228)
        Me.pnlEditarS.TabIndex = 112
        '
        'picLimparCmbClienteS
        '
        Me.picLimparCmbClienteS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picLimparCmbClienteS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLimparCmbClienteS.Image = CType(resources.GetObject("picLimparCmbClienteS.Image"), System.Drawing.Image)
        Me.picLimparCmbClienteS.Location = New System.Drawing.Point(209, 3)
        Me.picLimparCmbClienteS.Name = "picLimparCmbClienteS"
        Me.picLimparCmbClienteS.Size = New System.Drawing.Size(20, 20)
        Me.picLimparCmbClienteS.TabIndex = 141
        Me.picLimparCmbClienteS.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picLimparCmbClienteS, "Limpar Cliente .")
        '
        'lblIdHistoricoS
        '
        Me.lblIdHistoricoS.AutoSize = True
        Me.lblIdHistoricoS.Location = New System.Drawing.Point(268, 53)
        Me.lblIdHistoricoS.Name = "lblIdHistoricoS"
        Me.lblIdHistoricoS.Size = New System.Drawing.Size(86, 15)
        Me.lblIdHistoricoS.TabIndex = 139
        Me.lblIdHistoricoS.Text = "lblIdHistoricoS"
        Me.lblIdHistoricoS.Visible = False
        '
        'lblIdPessoaS
        '
        Me.lblIdPessoaS.AutoSize = True
        Me.lblIdPessoaS.Location = New System.Drawing.Point(187, 52)
        Me.lblIdPessoaS.Name = "lblIdPessoaS"
        Me.lblIdPessoaS.Size = New System.Drawing.Size(79, 15)
        Me.lblIdPessoaS.TabIndex = 138
        Me.lblIdPessoaS.Text = "lblIdPessoaS"
        Me.lblIdPessoaS.Visible = False
        '
        'picPessoaS
        '
        Me.picPessoaS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPessoaS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPessoaS.Image = CType(resources.GetObject("picPessoaS.Image"), System.Drawing.Image)
        Me.picPessoaS.Location = New System.Drawing.Point(251, 27)
        Me.picPessoaS.Name = "picPessoaS"
        Me.picPessoaS.Size = New System.Drawing.Size(20, 20)
        Me.picPessoaS.TabIndex = 137
        Me.picPessoaS.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picPessoaS, "Cadastrar  novo Cliente .")
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(290, 6)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(64, 15)
        Me.Label17.TabIndex = 136
        Me.Label17.Text = "CPF/CNPJ"
        '
        'txtCpfCnpjS
        '
        Me.txtCpfCnpjS.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.txtCpfCnpjS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCpfCnpjS.Location = New System.Drawing.Point(277, 24)
        Me.txtCpfCnpjS.MaxLength = 25
        Me.txtCpfCnpjS.Name = "txtCpfCnpjS"
        Me.txtCpfCnpjS.ReadOnly = True
        Me.txtCpfCnpjS.Size = New System.Drawing.Size(117, 23)
        Me.txtCpfCnpjS.TabIndex = 135
        '
        'cmbPessoaS
        '
        Me.cmbPessoaS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPessoaS.BackColor = System.Drawing.Color.White
        Me.cmbPessoaS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPessoaS.FormattingEnabled = True
        Me.cmbPessoaS.Location = New System.Drawing.Point(5, 24)
        Me.cmbPessoaS.MaxLength = 45
        Me.cmbPessoaS.Name = "cmbPessoaS"
        Me.cmbPessoaS.Size = New System.Drawing.Size(239, 23)
        Me.cmbPessoaS.TabIndex = 134
        Me.cmbPessoaS.Tag = ""
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(25, 6)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(163, 15)
        Me.Label18.TabIndex = 133
        Me.Label18.Text = "Cliente (cedente-recebedor):"
        '
        'txtHistoricoSC
        '
        Me.txtHistoricoSC.BackColor = System.Drawing.Color.White
        Me.txtHistoricoSC.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHistoricoSC.Location = New System.Drawing.Point(5, 115)
        Me.txtHistoricoSC.MaxLength = 255
        Me.txtHistoricoSC.Multiline = True
        Me.txtHistoricoSC.Name = "txtHistoricoSC"
        Me.txtHistoricoSC.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHistoricoSC.Size = New System.Drawing.Size(266, 71)
        Me.txtHistoricoSC.TabIndex = 12
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(18, 97)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(141, 15)
        Me.Label13.TabIndex = 94
        Me.Label13.Text = "Histórico complementar:"
        '
        'btnSalvarS
        '
        Me.btnSalvarS.BackColor = System.Drawing.Color.Transparent
        Me.btnSalvarS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSalvarS.Enabled = False
        Me.btnSalvarS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvarS.Location = New System.Drawing.Point(277, 172)
        Me.btnSalvarS.Name = "btnSalvarS"
        Me.btnSalvarS.Size = New System.Drawing.Size(111, 41)
        Me.btnSalvarS.TabIndex = 14
        Me.btnSalvarS.Text = "Salvar Edição"
        Me.ToolTip1.SetToolTip(Me.btnSalvarS, "Salva a saída editada na listagem acima. Para modificar  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "o livro caixa use o botão -Atualizar Liv" & _
                "roCaixa-. ")
        Me.btnSalvarS.UseVisualStyleBackColor = False
        '
        'btnNovaS
        '
        Me.btnNovaS.BackColor = System.Drawing.Color.Transparent
        Me.btnNovaS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNovaS.Enabled = False
        Me.btnNovaS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNovaS.Location = New System.Drawing.Point(277, 115)
        Me.btnNovaS.Name = "btnNovaS"
        Me.btnNovaS.Size = New System.Drawing.Size(111, 28)
        Me.btnNovaS.TabIndex = 23
        Me.btnNovaS.Text = " Nova Saída"
        Me.btnNovaS.UseVisualStyleBackColor = False
        '
        'txtValorS
        '
        Me.txtValorS.BackColor = System.Drawing.Color.White
        Me.txtValorS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorS.Location = New System.Drawing.Point(122, 192)
        Me.txtValorS.MaxLength = 30
        Me.txtValorS.Name = "txtValorS"
        Me.txtValorS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtValorS.Size = New System.Drawing.Size(148, 22)
        Me.txtValorS.TabIndex = 13
        Me.txtValorS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnExcluirS
        '
        Me.btnExcluirS.BackColor = System.Drawing.Color.Transparent
        Me.btnExcluirS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExcluirS.Enabled = False
        Me.btnExcluirS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExcluirS.Location = New System.Drawing.Point(277, 71)
        Me.btnExcluirS.Name = "btnExcluirS"
        Me.btnExcluirS.Size = New System.Drawing.Size(111, 28)
        Me.btnExcluirS.TabIndex = 24
        Me.btnExcluirS.Text = "Excluir"
        Me.btnExcluirS.UseVisualStyleBackColor = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(78, 195)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(44, 15)
        Me.Label27.TabIndex = 92
        Me.Label27.Text = "Valor..:"
        '
        'cmbHistoricoS
        '
        Me.cmbHistoricoS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbHistoricoS.BackColor = System.Drawing.Color.White
        Me.cmbHistoricoS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHistoricoS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbHistoricoS.FormattingEnabled = True
        Me.cmbHistoricoS.Location = New System.Drawing.Point(5, 71)
        Me.cmbHistoricoS.MaxLength = 45
        Me.cmbHistoricoS.Name = "cmbHistoricoS"
        Me.cmbHistoricoS.Size = New System.Drawing.Size(265, 24)
        Me.cmbHistoricoS.TabIndex = 11
        Me.cmbHistoricoS.Tag = "é um cmbItem- txtHistorico por compatibilidade"
        '
        'txtDinheiro
        '
        Me.txtDinheiro.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtDinheiro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDinheiro.Location = New System.Drawing.Point(2, 193)
        Me.txtDinheiro.Name = "txtDinheiro"
        Me.txtDinheiro.Size = New System.Drawing.Size(76, 22)
        Me.txtDinheiro.TabIndex = 13
        Me.txtDinheiro.Text = "txtDinheiro"
        Me.txtDinheiro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDinheiro.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(18, 54)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(55, 15)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "Histórico"
        '
        'pnlSep
        '
        Me.pnlSep.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnlSep.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSep.Location = New System.Drawing.Point(560, 5)
        Me.pnlSep.Name = "pnlSep"
        Me.pnlSep.Size = New System.Drawing.Size(11, 618)
        Me.pnlSep.TabIndex = 3
        '
        'pnlEsquerda
        '
        Me.pnlEsquerda.AutoScroll = True
        Me.pnlEsquerda.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnlEsquerda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlEsquerda.Controls.Add(Me.pnlLivro)
        Me.pnlEsquerda.Controls.Add(Me.txtConfig)
        Me.pnlEsquerda.Controls.Add(Me.pnlMes)
        Me.pnlEsquerda.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlEsquerda.Location = New System.Drawing.Point(5, 5)
        Me.pnlEsquerda.Name = "pnlEsquerda"
        Me.pnlEsquerda.Size = New System.Drawing.Size(555, 618)
        Me.pnlEsquerda.TabIndex = 1
        '
        'pnlLivro
        '
        Me.pnlLivro.AutoScroll = True
        Me.pnlLivro.BackColor = System.Drawing.Color.White
        Me.pnlLivro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLivro.Controls.Add(Me.rchTeste)
        Me.pnlLivro.Controls.Add(Me.dGridLivro)
        Me.pnlLivro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLivro.Location = New System.Drawing.Point(0, 84)
        Me.pnlLivro.Name = "pnlLivro"
        Me.pnlLivro.Size = New System.Drawing.Size(553, 532)
        Me.pnlLivro.TabIndex = 90
        '
        'rchTeste
        '
        Me.rchTeste.Location = New System.Drawing.Point(446, 472)
        Me.rchTeste.Name = "rchTeste"
        Me.rchTeste.Size = New System.Drawing.Size(52, 27)
        Me.rchTeste.TabIndex = 121
        Me.rchTeste.Text = ""
        Me.rchTeste.Visible = False
        '
        'dGridLivro
        '
        Me.dGridLivro.AllowUserToAddRows = False
        Me.dGridLivro.AllowUserToDeleteRows = False
        Me.dGridLivro.AllowUserToResizeColumns = False
        Me.dGridLivro.AllowUserToResizeRows = False
        Me.dGridLivro.BackgroundColor = System.Drawing.Color.DarkGray
        Me.dGridLivro.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dGridLivro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dGridLivro.Location = New System.Drawing.Point(0, 0)
        Me.dGridLivro.MultiSelect = False
        Me.dGridLivro.Name = "dGridLivro"
        Me.dGridLivro.ReadOnly = True
        Me.dGridLivro.RowHeadersVisible = False
        Me.dGridLivro.RowTemplate.Height = 20
        Me.dGridLivro.RowTemplate.ReadOnly = True
        Me.dGridLivro.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dGridLivro.Size = New System.Drawing.Size(551, 530)
        Me.dGridLivro.TabIndex = 0
        Me.dGridLivro.Tag = "719; 542"
        '
        'txtConfig
        '
        Me.txtConfig.Location = New System.Drawing.Point(0, 200)
        Me.txtConfig.Name = "txtConfig"
        Me.txtConfig.Size = New System.Drawing.Size(17, 20)
        Me.txtConfig.TabIndex = 89
        Me.txtConfig.Text = "<?xml version=""1.0"" encoding=""utf-8"" ?>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   <empresa>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "      <nome></nome>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "      <endereco></endereco>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "      <info></info>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "      <ser" & _
            "vidor></servidor>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   </empresa>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txtConfig.Visible = False
        '
        'pnlMes
        '
        Me.pnlMes.AutoScroll = True
        Me.pnlMes.BackColor = System.Drawing.Color.White
        Me.pnlMes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMes.Controls.Add(Me.txtPadrao)
        Me.pnlMes.Controls.Add(Me.Panel1)
        Me.pnlMes.Controls.Add(Me.picMesSeguinte)
        Me.pnlMes.Controls.Add(Me.picMesAnterior)
        Me.pnlMes.Controls.Add(Me.lblAno)
        Me.pnlMes.Controls.Add(Me.cmbMes)
        Me.pnlMes.Controls.Add(Me.Label3)
        Me.pnlMes.Controls.Add(Me.cmbAno)
        Me.pnlMes.Controls.Add(Me.picCalendario)
        Me.pnlMes.Controls.Add(Me.lblEmpresa)
        Me.pnlMes.Controls.Add(Me.Label6)
        Me.pnlMes.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMes.Location = New System.Drawing.Point(0, 0)
        Me.pnlMes.Name = "pnlMes"
        Me.pnlMes.Size = New System.Drawing.Size(553, 84)
        Me.pnlMes.TabIndex = 1
        '
        'txtPadrao
        '
        Me.txtPadrao.Location = New System.Drawing.Point(162, 1)
        Me.txtPadrao.Multiline = True
        Me.txtPadrao.Name = "txtPadrao"
        Me.txtPadrao.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtPadrao.Size = New System.Drawing.Size(76, 20)
        Me.txtPadrao.TabIndex = 123
        Me.txtPadrao.Text = resources.GetString("txtPadrao.Text")
        Me.txtPadrao.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblSaldoMensalAnterior)
        Me.Panel1.Controls.Add(Me.lblTotalE)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.lblTotalS)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lblDiaSAnterior)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 52)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(551, 30)
        Me.Panel1.TabIndex = 122
        '
        'lblSaldoMensalAnterior
        '
        Me.lblSaldoMensalAnterior.AutoSize = True
        Me.lblSaldoMensalAnterior.Location = New System.Drawing.Point(142, 6)
        Me.lblSaldoMensalAnterior.Name = "lblSaldoMensalAnterior"
        Me.lblSaldoMensalAnterior.Size = New System.Drawing.Size(28, 13)
        Me.lblSaldoMensalAnterior.TabIndex = 119
        Me.lblSaldoMensalAnterior.Text = "0,00"
        '
        'lblTotalE
        '
        Me.lblTotalE.AutoSize = True
        Me.lblTotalE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalE.Location = New System.Drawing.Point(299, 6)
        Me.lblTotalE.Name = "lblTotalE"
        Me.lblTotalE.Size = New System.Drawing.Size(10, 13)
        Me.lblTotalE.TabIndex = 3
        Me.lblTotalE.Text = " "
        Me.lblTotalE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Gainsboro
        Me.Label12.Location = New System.Drawing.Point(5, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 13)
        Me.Label12.TabIndex = 118
        Me.Label12.Text = "Saldo Ant.:"
        '
        'lblTotalS
        '
        Me.lblTotalS.AutoSize = True
        Me.lblTotalS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalS.Location = New System.Drawing.Point(444, 6)
        Me.lblTotalS.Name = "lblTotalS"
        Me.lblTotalS.Size = New System.Drawing.Size(10, 13)
        Me.lblTotalS.TabIndex = 2
        Me.lblTotalS.Text = " "
        Me.lblTotalS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Gainsboro
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(243, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Entradas:"
        '
        'lblDiaSAnterior
        '
        Me.lblDiaSAnterior.AutoSize = True
        Me.lblDiaSAnterior.Location = New System.Drawing.Point(68, 6)
        Me.lblDiaSAnterior.Name = "lblDiaSAnterior"
        Me.lblDiaSAnterior.Size = New System.Drawing.Size(31, 13)
        Me.lblDiaSAnterior.TabIndex = 120
        Me.lblDiaSAnterior.Text = " / / /"
        Me.lblDiaSAnterior.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Gainsboro
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(396, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(44, 13)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Saídas:"
        '
        'picMesSeguinte
        '
        Me.picMesSeguinte.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picMesSeguinte.Enabled = False
        Me.picMesSeguinte.Image = CType(resources.GetObject("picMesSeguinte.Image"), System.Drawing.Image)
        Me.picMesSeguinte.Location = New System.Drawing.Point(421, 15)
        Me.picMesSeguinte.Name = "picMesSeguinte"
        Me.picMesSeguinte.Size = New System.Drawing.Size(21, 21)
        Me.picMesSeguinte.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picMesSeguinte.TabIndex = 87
        Me.picMesSeguinte.TabStop = False
        '
        'picMesAnterior
        '
        Me.picMesAnterior.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picMesAnterior.Enabled = False
        Me.picMesAnterior.Image = CType(resources.GetObject("picMesAnterior.Image"), System.Drawing.Image)
        Me.picMesAnterior.Location = New System.Drawing.Point(294, 15)
        Me.picMesAnterior.Name = "picMesAnterior"
        Me.picMesAnterior.Size = New System.Drawing.Size(21, 21)
        Me.picMesAnterior.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picMesAnterior.TabIndex = 86
        Me.picMesAnterior.TabStop = False
        '
        'lblAno
        '
        Me.lblAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAno.ForeColor = System.Drawing.Color.Maroon
        Me.lblAno.Location = New System.Drawing.Point(451, 14)
        Me.lblAno.Name = "lblAno"
        Me.lblAno.Size = New System.Drawing.Size(74, 20)
        Me.lblAno.TabIndex = 15
        Me.lblAno.Text = "AnoSel"
        Me.lblAno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbMes
        '
        Me.cmbMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMes.ForeColor = System.Drawing.Color.Maroon
        Me.cmbMes.FormattingEnabled = True
        Me.cmbMes.Items.AddRange(New Object() {"Selecione...", "Janeiro", "Fevereiro", "Março", "Abril", "Maio", "Junho", "Julho", "Agosto", "Setembro", "Outubro", "Novembro", "Dezembro"})
        Me.cmbMes.Location = New System.Drawing.Point(316, 15)
        Me.cmbMes.Name = "cmbMes"
        Me.cmbMes.Size = New System.Drawing.Size(104, 21)
        Me.cmbMes.TabIndex = 17
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(329, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Mês"
        '
        'cmbAno
        '
        Me.cmbAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAno.ForeColor = System.Drawing.Color.Maroon
        Me.cmbAno.FormattingEnabled = True
        Me.cmbAno.Location = New System.Drawing.Point(465, -1)
        Me.cmbAno.Name = "cmbAno"
        Me.cmbAno.Size = New System.Drawing.Size(59, 21)
        Me.cmbAno.TabIndex = 14
        Me.cmbAno.Visible = False
        '
        'picCalendario
        '
        Me.picCalendario.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCalendario.Image = CType(resources.GetObject("picCalendario.Image"), System.Drawing.Image)
        Me.picCalendario.Location = New System.Drawing.Point(257, 5)
        Me.picCalendario.Name = "picCalendario"
        Me.picCalendario.Size = New System.Drawing.Size(16, 16)
        Me.picCalendario.TabIndex = 85
        Me.picCalendario.TabStop = False
        Me.picCalendario.Visible = False
        '
        'lblEmpresa
        '
        Me.lblEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpresa.ForeColor = System.Drawing.Color.Maroon
        Me.lblEmpresa.Location = New System.Drawing.Point(14, 23)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(254, 17)
        Me.lblEmpresa.TabIndex = 10
        Me.lblEmpresa.Text = "Empresa/usuário proprietário da licença"
        Me.lblEmpresa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(15, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(125, 18)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Livro Caixa"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMainFlow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1004, 692)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.tstMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMainFlow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Livro CaixaRF  *  escrita do LivroCaixa com  detalhamento das entradas e saída" & _
            "s"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.tstMain.ResumeLayout(False)
        Me.tstMain.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlES.ResumeLayout(False)
        Me.pnlBtn.ResumeLayout(False)
        Me.pnlHistoricoLivro.ResumeLayout(False)
        Me.pnlHistoricoLivro.PerformLayout()
        Me.tabES.ResumeLayout(False)
        Me.tabEntrada.ResumeLayout(False)
        Me.pnlGridE.ResumeLayout(False)
        CType(Me.dGridEntrada, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEtitulo.ResumeLayout(False)
        Me.pnlEtitulo.PerformLayout()
        Me.pnlEditarE.ResumeLayout(False)
        Me.pnlEditarE.PerformLayout()
        CType(Me.picLimparCmbClienteE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPessoaE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSaida.ResumeLayout(False)
        Me.pnlGridS.ResumeLayout(False)
        CType(Me.dGridSaida, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStitulo.ResumeLayout(False)
        Me.pnlStitulo.PerformLayout()
        Me.pnlEditarS.ResumeLayout(False)
        Me.pnlEditarS.PerformLayout()
        CType(Me.picLimparCmbClienteS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPessoaS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEsquerda.ResumeLayout(False)
        Me.pnlEsquerda.PerformLayout()
        Me.pnlLivro.ResumeLayout(False)
        CType(Me.dGridLivro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMes.ResumeLayout(False)
        Me.pnlMes.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.picMesSeguinte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMesAnterior, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCalendario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
