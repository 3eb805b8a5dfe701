' Option Compare Text makes the =, <>, Like and StrComp string comparisons in this file
' case-insensitive. The file declares part of a Windows Forms form: its WithEvents control fields,
' private flags and values that event handlers share, a user32 ShowWindow import, the constructor
' and Dispose. Because the controls are WithEvents fields, handlers declared with Handles on them
' attach automatically, and assigning a new control to a field moves those handlers to it. Dispose
' releases the components container before the base form's own cleanup.
Option Compare Text

Imports System.Runtime.InteropServices
Imports FirebirdSql.Data.FirebirdClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMainFlow
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field raises events to any Handles clause in the class, so renaming or
    ''' removing a field breaks every handler bound to it.
    ''' </summary>
    Friend WithEvents cmbMes As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbAno As System.Windows.Forms.ComboBox
    Friend WithEvents picCalendario As System.Windows.Forms.PictureBox
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlLivro As System.Windows.Forms.Panel
    Friend WithEvents lblTotalE As System.Windows.Forms.Label
    Friend WithEvents lblTotalS As System.Windows.Forms.Label
    Friend WithEvents rchTeste As System.Windows.Forms.RichTextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblDiaSAnterior As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSaldoMensalAnterior As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents dGridLivro As System.Windows.Forms.DataGridView
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents pnlGridE As System.Windows.Forms.Panel
    Friend WithEvents pnlEtitulo As System.Windows.Forms.Panel
    Friend WithEvents pnlGridS As System.Windows.Forms.Panel
    Friend WithEvents pnlStitulo As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tstSegurança As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstRecibo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents picPessoaE As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCpfCnpjE As System.Windows.Forms.TextBox
    Friend WithEvents cmbPessoaE As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents picPessoaS As System.Windows.Forms.PictureBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtCpfCnpjS As System.Windows.Forms.TextBox
    Friend WithEvents cmbPessoaS As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents tstPessoa As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblIdHistoricoE As System.Windows.Forms.Label
    Friend WithEvents lblIdPessoaE As System.Windows.Forms.Label
    Friend WithEvents lblIdHistoricoS As System.Windows.Forms.Label
    Friend WithEvents lblIdPessoaS As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A ToolTip is a component rather than a control, so it is one of the objects the components
    ''' container can own and dispose.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents picLimparCmbClienteE As System.Windows.Forms.PictureBox
    Friend WithEvents picLimparCmbClienteS As System.Windows.Forms.PictureBox
    Friend WithEvents mnuRede As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCliente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtPadrao As System.Windows.Forms.TextBox
    Friend WithEvents mnuConectar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEndServer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' Two integer fields kept apart from the controls so their values survive between event
    ''' handlers.
    ''' </summary>
    Private indexGridE As Integer
    Private indexGridS As Integer
    ''' <summary>
    ''' formLoading starts as True; every other Boolean here starts as False by Visual Basic's
    ''' default.
    ''' </summary>
    Private formLoading As Boolean = True, cliqueSair As Boolean, cliqueGridEntrada As Boolean, cliqueGridSaida As Boolean
    Private rowSelProgramaticamente As Boolean, cliquecmbAno As Boolean, cliquecmbMes As Boolean
    Private ESexcluida As Boolean, dataInvalida As Boolean, cliqueZerarLinha As Boolean
    Private ESmodificada As Boolean, HistoricoModificado As Boolean, salvarES As Boolean
    ''' <summary>
    ''' saldoFound starts at 1 instead of the Decimal default of 0, so a check for zero does not
    ''' match before the first assignment, and diaFound starts as String.Empty rather than Nothing.
    ''' </summary>
    Private saldoFound As Decimal = 1, diaFound As String = String.Empty
    ''' <summary>
    ''' Win32 ShowWindow takes a window handle and a show command and returns True if the window was
    ''' visible before the call; being Private, only this class can call it.
    ''' </summary>
    Private Declare Function ShowWindow Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal CmdShow As Integer) As Boolean

    ''' <summary>
    ''' InitializeComponent runs first so the control fields are assigned before any later code uses
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' The container is disposed only on an explicit Dispose, not from the finalizer, and
            ' the Nothing check covers a form that never created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base form then releases its window handle and child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
