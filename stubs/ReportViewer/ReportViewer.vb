' Plain stand-in for the ReportViewer control (Microsoft.Reporting.WinForms), which no registry
' here serves. It renders no .rdlc: it shows what it was handed, the parameters' values in a text
' box and the rows of each data source in a grid. Only the members the program calls are here.
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

Namespace Global.Microsoft.Reporting.WinForms

    Public Class ReportViewer
        Inherits Control

        Private _localReport As New LocalReport
        Private ReadOnly txtParametros As New TextBox
        Private ReadOnly pnlDados As New FlowLayoutPanel

        Public Sub New()
            txtParametros.Multiline = True
            txtParametros.ReadOnly = True
            txtParametros.ScrollBars = ScrollBars.Vertical
            txtParametros.Dock = DockStyle.Top
            txtParametros.Height = 90
            pnlDados.Dock = DockStyle.Fill
            pnlDados.AutoScroll = True
            pnlDados.FlowDirection = FlowDirection.TopDown
            pnlDados.WrapContents = False
            Controls.Add(pnlDados)
            Controls.Add(txtParametros)
        End Sub

        Public ReadOnly Property LocalReport As LocalReport
            Get
                Return _localReport
            End Get
        End Property

        Public Sub Reset()
            _localReport = New LocalReport
            txtParametros.Clear()
            pnlDados.Controls.Clear()
        End Sub

        Public Sub RefreshReport()
            ' A missing definition throws here at once, whereas the library's ReportViewer shows
            ' processing errors inside the control and raises its ReportError event.
            If Not File.Exists(_localReport.ReportPath) Then
                Throw New FileNotFoundException("Report definition not found.", _localReport.ReportPath)
            End If
            Dim linhas As New List(Of String)
            linhas.Add(Path.GetFileName(_localReport.ReportPath))
            For Each p As ReportParameter In _localReport.Parametros
                linhas.Add(p.Name & ": " & String.Join(", ", p.Values.Cast(Of String)()))
            Next
            txtParametros.Lines = linhas.ToArray()
            pnlDados.Controls.Clear()
            For Each ds As ReportDataSource In _localReport.DataSources
                Dim grid As New DataGridView
                grid.Name = ds.Name
                grid.ReadOnly = True
                grid.AllowUserToAddRows = False
                grid.Width = Math.Max(200, ClientSize.Width - 30)
                grid.Height = 220
                grid.DataSource = ds.Value
                pnlDados.Controls.Add(New Label With {.Text = ds.Name, .AutoSize = True})
                pnlDados.Controls.Add(grid)
            Next
        End Sub
    End Class

    Public Class LocalReport
        Public Property ReportPath As String = String.Empty
        Public ReadOnly Property DataSources As New ReportDataSourceCollection
        Friend ReadOnly Parametros As New List(Of ReportParameter)

        ''' <summary>
        ''' Names are not checked here, whereas the library's LocalReport.SetParameters throws for a
        ''' parameter that the report definition does not declare.
        ''' </summary>
        Public Sub SetParameters(ByVal parameters As IEnumerable(Of ReportParameter))
            For Each p As ReportParameter In parameters
                Parametros.RemoveAll(Function(x) x.Name = p.Name)
                Parametros.Add(p)
            Next
        End Sub

        Public Sub SetParameters(ByVal parameter As ReportParameter)
            SetParameters(New ReportParameter() {parameter})
        End Sub
    End Class

    Public Class ReportDataSourceCollection
        Inherits System.Collections.ObjectModel.Collection(Of ReportDataSource)
    End Class

    Public Class ReportDataSource
        Public Property Name As String
        Public Property Value As Object

        Public Sub New(ByVal name As String, ByVal value As Object)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    Public Class ReportParameter
        Public Property Name As String
        Public ReadOnly Property Values As New System.Collections.Specialized.StringCollection

        Public Sub New(ByVal name As String, ByVal value As String)
            Me.Name = name
            Values.Add(value)
        End Sub
    End Class

End Namespace
