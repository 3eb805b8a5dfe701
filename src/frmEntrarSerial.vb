' Dialog that collects an activation serial and saves it. On load it shows the current version and
' serial, and picks instructions for client or standalone installs based on versaoClient. OK trims
' the input and passes it to CriarSobreescrever_serialKeyTXT. On success it asks for a restart and
' ends the application. Option Compare Text makes the string comparisons below case-insensitive.
Option Compare Text
Imports System.IO
Public Class frmEntrarSerial
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Activated fires each time the window regains focus, so the caret always returns to the
    ''' serial box.
    ''' </summary>
    Private Sub frmEntrarSerial_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        txtSerial.Focus()
    End Sub
    Private Sub frmEntrarSerial_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersao.Text = strVersao
        txtSerial.Text = strNumeroSerial

        ' Only the client variant also retitles the window.
        If versaoClient Then
            lblEntrar.Text = "Entrar com o Serial de ativação." & vbCrLf & _
                             "OBTER  o serial no Servidor(menu Serial/Serial Atual)." & vbCrLf & _
                             "COPIAR e COLAR aqui."
            Me.Text = "GarvaTix  -  MÓDULO CLIENTE"

        Else
            lblEntrar.Text = "Entrar com o Serial de ativação." & vbCrLf & _
                             "Melhor copiar do email e colar aqui."

        End If

    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim result As Boolean

        ' Input that is blank or only spaces closes the dialog without writing anything.
        If Trim(txtSerial.Text) = String.Empty Then
            Me.Close()
            Exit Sub
        End If
        result = CriarSobreescrever_serialKeyTXT(Trim(txtSerial.Text))
        ' On a False result the dialog stays open so the user can correct the serial.
        If result = False Then
            Exit Sub
        End If

        ' End terminates the whole process, so the saved serial takes effect only after a restart.
        MsgBox("Serial gravado com sucesso!" & vbCrLf & _
               "Reinicie o aplicativo.", MsgBoxStyle.Information, "Reiniciar...")
        End
        Me.Close()

    End Sub
    Private Sub btnOk_Click_OLD(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Trim(txtSerial.Text) = "" Then

        Else
            Dim aux As String = Trim(txtSerial.Text)
            If aux = Nothing Then Exit Sub
            Dim resultado As String = String.Empty
            If resultado = "" Then
                resultado = strNumInstalacaoStandard
            End If
            Dim s1 As String = String.Empty
            ' Each character becomes the hex of its character code, so "AB" (65, 66) becomes
            ' "4142".
            For a = 1 To Len(aux)
                s1 = s1 & Hex(Asc(Mid(aux, a, 1)))
            Next
            Dim s2 As String = String.Empty
            For a = 1 To Len(resultado)
                s2 = s2 & Hex(Asc(Mid(resultado, a, 1)))
            Next
            ' FileMode.Create overwrites any existing author.dll in the startup folder.
            Dim dir As String = System.Windows.Forms.Application.StartupPath() & "\author.dll"
            Dim fss As New FileStream(dir, FileMode.Create, FileAccess.Write)
            Dim sw As New StreamWriter(fss)
            Try
                sw.WriteLine(s1)
                sw.WriteLine(s2)
                sw.Close()
            Catch ex As Exception
                ' Let the user know what went wrong.
                MsgBox("ERRO AO GRAVAR o número Serial." & vbCrLf & _
                       "O sistema retornou: " & ex.Message, MsgBoxStyle.Critical, "ERROR...")

            Finally
                sw.Close()
            End Try
            Me.Close()
        End If

    End Sub
    Private Sub btnOk_ClickOLD(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Grava o arquivo AUTHOR.DLL onde estiver esta dll.
        Dim aux As String = Trim(txtSerial.Text)
        ' Writes the trimmed serial as a single plain-text line in author.dll in the startup
        ' folder.
        If aux = Nothing Then Exit Sub

        Dim dir As String = System.Windows.Forms.Application.StartupPath() & "\author.dll"
        Dim fss As New FileStream(dir, FileMode.Create, FileAccess.Write)
        Dim sw As New StreamWriter(fss)
        Try
            sw.WriteLine(aux)
            sw.Close()
        Catch ex As Exception
            ' Let the user know what went wrong.
            MsgBox("ERRO AO GRAVAR o Serial." & vbCrLf & _
                   "O sistema restornou: -save author.dll- " & ex.Message, MsgBoxStyle.Critical, "ERROR...")
        Finally
            sw.Close()
        End Try
        Me.Close()
    End Sub
    ''' <summary>
    ''' Closes without saving anything.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
End Class
