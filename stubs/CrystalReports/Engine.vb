' Stand-in for the CrystalDecisions.CrystalReports.Engine assembly of the Crystal Reports runtime:
' ReportDocument keeps the report file's name and the rows it reports on; it does not lay out
' the .rpt file (the viewer stand-in shows the rows in a grid).

Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    ''' <summary>
    ''' A report: its .rpt file, the table it reports on and its export settings.
    ''' </summary>
    Public Class ReportDocument
        Private m_FileName As String = ""
        Private m_DataSource As DataTable
        Private m_ExportOptions As New ExportOptions

        ''' <summary>
        ''' Path of the report's .rpt file.
        ''' </summary>
        Public Property FileName() As String
            Get
                Return m_FileName
            End Get
            Set(ByVal value As String)
                m_FileName = value
            End Set
        End Property

        ''' <summary>
        ''' Gives the report the rows it reports on.
        ''' </summary>
        Public Sub SetDataSource(ByVal dataTable As DataTable)
            m_DataSource = dataTable
        End Sub

        ''' <summary>
        ''' The rows given by SetDataSource (read by the viewer).
        ''' </summary>
        Friend ReadOnly Property DataSource() As DataTable
            Get
                Return m_DataSource
            End Get
        End Property

        ''' <summary>
        ''' The export settings used by Export.
        ''' </summary>
        Public ReadOnly Property ExportOptions() As ExportOptions
            Get
                Return m_ExportOptions
            End Get
        End Property

        ''' <summary>
        ''' Exporting needs the report engine and a mail client, which this stand-in does not have:
        ''' it always fails with NotSupportedException (elviRen's e-mail button is hidden).
        ''' </summary>
        Public Sub Export(ByVal options As ExportOptions)
            Throw New NotSupportedException("Exporting a report (" & options.ExportFormatType.ToString & " to " & _
                                            options.ExportDestinationType.ToString & ") is not supported by the Crystal Reports stand-in.")
        End Sub
    End Class

End Namespace
