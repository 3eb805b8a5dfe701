' Customizes keyboard and window behavior for the main form. Tab moves through a fixed chain of
' controls on the Entrada and Saida tabs, and pressing Tab on a button clicks it. Resizing records
' the window state in strMinMax, calls Write_configTXT and scales tabES to pnlES.
Imports Microsoft.Reporting.WinForms
Partial Public Class frmMainFlow
    Inherits System.Windows.Forms.Form

#Region "form_diversos"
    ''' <summary>
    ''' Controls are checked in order and the first focused match wins. Returning True consumes the
    ''' key, so Shift+Tab behaves like Tab for every control handled here.
    ''' </summary>
    Protected Overrides Function ProcessTabKey(ByVal forward As Boolean) As Boolean

        If cmbHistoricoE.Focused = True Then
            txtHistoricoEC.Focus()
            Return True
        End If
        If txtHistoricoEC.Focused = True Then
            txtValorE.Focus()
            ' Places the caret at the start of the value text, so typing begins there.
            txtValorE.SelectionStart = 0
            Return True
        End If
        If txtValorE.Focused = True Then
            btnSalvarE.Focus()
            Return True
        End If
        ' On a button, Tab triggers its click and does not move focus.
        If btnSalvarE.Focused = True Then
            btnSalvarE.PerformClick()
            Return True
        End If
        If btnNovaE.Focused = True Then
            btnNovaE.PerformClick()
            Return True
        End If
        If btnExcluirE.Focused = True Then
            btnExcluirE.PerformClick()
            Return True
        End If
        If btnAtualizarLC.Focused = True Then
            btnAtualizarLC.PerformClick()
            Return True
        End If
        If btnZerarLinha.Focused = True Then
            btnZerarLinha.PerformClick()
            Return True
        End If
        If txtHistoricoLivro.Focused = True Then
            btnAtualizarLC.Focus()
            Return True
        End If
        ' From the grid, Tab goes to the first control of the selected page. If neither page is
        ' selected, the key falls through to the checks below.
        If dGridLivro.Focused = True Then
            If tabES.SelectedTab Is tabEntrada Then
                cmbHistoricoE.Focus()
                Return True
            End If
            If tabES.SelectedTab Is tabSaida Then
                cmbHistoricoS.Focus()
                Return True
            End If
        End If

        '-------------------------------------------------------------------------


        If cmbHistoricoS.Focused = True Then
            txtHistoricoSC.Focus()
            Return True
        End If
        If txtHistoricoSC.Focused = True Then
            txtValorS.Focus()
            txtValorS.SelectionStart = 0
            Return True
        End If
        If txtValorS.Focused = True Then
            btnSalvarS.Focus()
            Return True
        End If
        If btnSalvarS.Focused = True Then
            btnSalvarS.PerformClick()
            Return True
        End If
        If btnNovaS.Focused = True Then
            btnNovaS.PerformClick()
            Return True
        End If
        If btnExcluirS.Focused = True Then
            btnExcluirS.PerformClick()
            Return True
        End If
        If btnAtualizarLC.Focused = True Then
            btnAtualizarLC.PerformClick()
            Return True
        End If
        If btnZerarLinha.Focused = True Then
            btnZerarLinha.PerformClick()
            Return True
        End If
        If txtHistoricoLivro.Focused = True Then
            btnAtualizarLC.Focus()
            Return True
        End If

        ' Any control not matched above keeps the normal tab order.
        Return MyBase.ProcessTabKey(forward)

    End Function

    ''' <summary>
    ''' Form resize
    ''' </summary>
    Private Sub frmMainFlow_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' While formLoading is set, resize events are ignored, so nothing is written to the
        ' config.
        If formLoading Then
            Exit Sub
        End If

        Select Case Me.WindowState
            Case FormWindowState.Maximized
                strMinMax = "Maximized"
            ' Minimizing leaves strMinMax as it was, so the last Maximized or Normal state is what
            ' gets saved.
            Case FormWindowState.Minimized
            Case FormWindowState.Normal
                strMinMax = "Normal"
        End Select

        Write_configTXT()

        ' For example, with pnlES at 500 pixels high, tabES becomes 400. Fractional results are
        ' rounded by Convert.ToInt32.
        tabES.Height = Convert.ToInt32(0.8 * (pnlES.Height))

    End Sub
#End Region
End Class
