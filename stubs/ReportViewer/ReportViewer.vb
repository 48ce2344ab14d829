' Stand-in for the report viewer control (Microsoft.Reporting.WinForms). No package of it is served
' here and a report renderer is not rebuilt: these are the members that the report form calls.
' RefreshReport reads the embedded report definition, so a missing one fails, and shows plainly the
' texts of its text boxes and the row count of each data source.
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports System.Xml.Linq

Public Class ReportDataSource
    Public Property Name As String
    Public Property Value As Object
End Class

Public Class LocalReport
    Private _reportEmbeddedResource As String
    Private _resourceAssembly As Assembly

    Public ReadOnly Property DataSources As New Collection(Of ReportDataSource)

    ''' <summary>The resource is looked up in the assembly that names it.</summary>
    Public Property ReportEmbeddedResource As String
        Get
            Return _reportEmbeddedResource
        End Get
        <MethodImpl(MethodImplOptions.NoInlining)>
        Set(value As String)
            _reportEmbeddedResource = value
            _resourceAssembly = Assembly.GetCallingAssembly()
        End Set
    End Property

    Friend Function LoadDefinition() As XDocument
        Dim stream = _resourceAssembly?.GetManifestResourceStream(_reportEmbeddedResource)
        If stream Is Nothing Then
            Throw New InvalidOperationException("Report definition not found: " & _reportEmbeddedResource)
        End If
        Using stream
            Return XDocument.Load(stream)
        End Using
    End Function
End Class

Public Class ReportViewer
    Inherits UserControl

    Private ReadOnly _page As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill}

    Public ReadOnly Property LocalReport As New LocalReport

    Public Sub New()
        Controls.Add(_page)
    End Sub

    Public Sub RefreshReport()
        Dim lines = LocalReport.LoadDefinition().Descendants().
            Where(Function(e) e.Name.LocalName = "Value").Select(Function(e) e.Value).ToList()
        For Each source In LocalReport.DataSources
            lines.Add(source.Name & ": " & If(TryCast(source.Value, IList)?.Count, 0) & " rows")
        Next
        _page.Lines = lines.ToArray()
    End Sub
End Class
