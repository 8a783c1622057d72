' Stand-in for Microsoft.Reporting.WinForms (ReportViewer), which no package registry here serves.
' It renders no report layout: RefreshReport shows the rows of the report's data source in a
' read-only grid. Only the members that this program's previews call are here.
Namespace Microsoft.Reporting.WinForms

    Public Enum DisplayMode
        Normal
        PrintLayout
    End Enum

    Public Enum ZoomMode
        FullPage
        PageWidth
        Percent
    End Enum

    Public Class ReportDataSource
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class LocalReport
        Private mResource As String
        Private mResourceAssembly As Assembly

        Public ReadOnly Property DataSources As New Collection(Of ReportDataSource)

        ' As in the real control, the report is looked up in the assembly that names it.
        Public Property ReportEmbeddedResource As String
            Get
                Return mResource
            End Get
            <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
            Set(value As String)
                mResource = value
                mResourceAssembly = Assembly.GetCallingAssembly()
            End Set
        End Property

        ' The report definition's data set name, from the embedded .rdlc.
        Friend Function DataSetName() As String
            Dim stream = If(mResourceAssembly Is Nothing, Nothing, mResourceAssembly.GetManifestResourceStream(mResource))
            If stream Is Nothing Then
                Throw New InvalidOperationException("The report definition for report '" & mResource & "' has not been specified")
            End If
            Using stream
                Dim doc = XDocument.Load(stream)
                Return doc.Descendants().First(Function(x) x.Name.LocalName = "DataSet").Attribute("Name").Value
            End Using
        End Function
    End Class

    Public Class ReportViewer
        Inherits UserControl

        Private ReadOnly grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}

        Public ReadOnly Property LocalReport As New LocalReport
        Public Property ZoomMode As ZoomMode = ZoomMode.Percent
        Public ReadOnly Property DisplayMode As DisplayMode = DisplayMode.Normal

        Public Sub New()
            Controls.Add(grid)
        End Sub

        Public Sub SetDisplayMode(mode As DisplayMode)
            _DisplayMode = mode
        End Sub

        Public Sub RefreshReport()
            Dim name = LocalReport.DataSetName()
            Dim source = LocalReport.DataSources.FirstOrDefault(Function(d) d.Name = name)
            If source Is Nothing Then
                Throw New InvalidOperationException("A data source instance has not been supplied for the data source '" & name & "'.")
            End If
            grid.DataSource = source.Value
        End Sub
    End Class

End Namespace
