' Form that takes a list of CheckFile results in its constructor and refreshes ReportViewer1 when
' it loads.
Imports System.Data.SqlClient
Imports Microsoft.Reporting.WinForms
Imports System.Data.OleDb
Imports fileEnveloped.Untility.EnumModule
Public Class report
    Dim _cfList As New List(Of CheckFile)
    Public Sub New(cfList As List(Of CheckFile))

        _cfList = cfList

        InitializeComponent()

    End Sub

    Private Sub report_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ReportViewer1.RefreshReport()
    End Sub

End Class
