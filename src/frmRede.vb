' Shows the user a suggested database location when the form loads, built from this machine's
' first IPv4 address and the application's startup folder; the other handlers open a download
' page, close the form or open a help topic.
Option Compare Text

Imports System.Windows.Forms

Public Class frmRede

    Private Sub frmRede_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' define o nome do computador e o IP
        Dim pcName As String = String.Empty
        Try
            pcName = My.Computer.Name
        Catch ex As Exception

        End Try

        Dim ipComputador As String = String.Empty

        ' Any name-resolution error is swallowed, leaving ipComputador empty so the text box is
        ' not changed.
        Try
            For Each objIP As System.Net.IPAddress In _
                                  System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList

                If objIP.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then
                    ipComputador = objIP.ToString
                    Exit For
                End If

            Next
        Catch ex As Exception
        End Try

        If ipComputador <> String.Empty Then
            txtNome.Text = ipComputador & ":" & Application.StartupPath & "/flivro.fdb"
        End If

    End Sub

    Private Sub linkFirebird25_Click(sender As Object, e As EventArgs) Handles linkFirebird25.Click
        Try
            Process.Start("http://www.downloads.example/download/Firebird-2.5.2.26540_0_Win32.exe")
        Catch ex As Exception
            ' If the page cannot be opened, the address is shown along with the system's error
            ' message so the user can open it manually.
            MsgBox("Acesse: http://www.downloads.example/download/Firebird-2.5.2.26540_0_Win32.exe" & vbNewLine & "O sistema retornou: " & ex.Message, MsgBoxStyle.Information, "Firebird...")
        End Try
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    Private Sub btnAjuda_Click_1(sender As Object, e As EventArgs) Handles btnAjuda.Click
        Help.ShowHelp(Me, "garvaTix.chm", HelpNavigator.Topic, "rede - configurando2.htm")
    End Sub
End Class
