' Shows the shared server address strEnderecoServer in a text box, lets the user edit it, and
' saves it through Write_configTXT. The application then ends so that the new address is used
' after a restart. Load fills the box from the shared value, and saving trims the text and writes
' it back before persisting.
Imports System
Imports Microsoft.VisualBasic
Public Class frmRede_client
    Private Sub frmRede_client_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub frmRede_client_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtEndServer.Text = strEnderecoServer
    End Sub

    Private Sub linkFirebird25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Process.Start("http://www.downloads.example/download/Firebird-2.5.2.26540_0_Win32.exe")
        Catch ex As Exception
            ' If opening the link fails, the address and the system's error message are shown
            ' instead.
            MsgBox("Acesse: http://www.downloads.example/download/Firebird-2.5.2.26540_0_Win32.exe" & vbNewLine & "O sistema retornou: " & ex.Message, MsgBoxStyle.Information, "Firebird...")
        End Try
    End Sub

    Private Sub btnAjuda_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAjuda.Click
        Help.ShowHelp(Me, "garvaTix.chm", HelpNavigator.Topic, "rede - configurando2.htm")
    End Sub

    Private Sub btnSalvarEndServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvarEndServer.Click
        ' Trim drops surrounding spaces, so " host " is stored as "host".
        strEnderecoServer = Trim(txtEndServer.Text)
        Write_configTXT()

        ' The message box waits for the user, and then End stops the whole application at once.
        MsgBox("Reiniciar o aplicativo.", vbInformation, "Reiniciar...")
        End
        Me.Close()
    End Sub

    Private Sub btnSair_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub
End Class
