' Stand-in for the CrystalDecisions.Shared assembly of the Crystal Reports runtime: the export
' settings elviRen's report window fills in (frmShowReports.cmdEMail_Click).

Namespace CrystalDecisions.Shared

    ''' <summary>
    ''' Where an exported report goes; elviRen asks for mail only.
    ''' </summary>
    Public Enum ExportDestinationType
        MicrosoftMail = 2
    End Enum

    ''' <summary>
    ''' The file format of an exported report; elviRen asks for PDF only.
    ''' </summary>
    Public Enum ExportFormatType
        PortableDocFormat = 5
    End Enum

    ''' <summary>
    ''' Destination settings of an export (the base of the mail options).
    ''' </summary>
    Public MustInherit Class ExportDestinationOptions
    End Class

    ''' <summary>
    ''' The mail an exported report is sent with.
    ''' </summary>
    Public Class MicrosoftMailDestinationOptions
        Inherits ExportDestinationOptions

        Private m_MailSubject As String = ""
        Private m_MailToList As String = ""
        Private m_MailMessage As String = ""

        ''' <summary>
        ''' Subject of the mail.
        ''' </summary>
        Public Property MailSubject() As String
            Get
                Return m_MailSubject
            End Get
            Set(ByVal value As String)
                m_MailSubject = value
            End Set
        End Property

        ''' <summary>
        ''' Receivers of the mail.
        ''' </summary>
        Public Property MailToList() As String
            Get
                Return m_MailToList
            End Get
            Set(ByVal value As String)
                m_MailToList = value
            End Set
        End Property

        ''' <summary>
        ''' Text of the mail.
        ''' </summary>
        Public Property MailMessage() As String
            Get
                Return m_MailMessage
            End Get
            Set(ByVal value As String)
                m_MailMessage = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' What an export makes and where it goes.
    ''' </summary>
    Public Class ExportOptions
        Private m_ExportDestinationType As ExportDestinationType
        Private m_ExportFormatType As ExportFormatType
        Private m_ExportDestinationOptions As ExportDestinationOptions

        ''' <summary>
        ''' Where the exported report goes.
        ''' </summary>
        Public Property ExportDestinationType() As ExportDestinationType
            Get
                Return m_ExportDestinationType
            End Get
            Set(ByVal value As ExportDestinationType)
                m_ExportDestinationType = value
            End Set
        End Property

        ''' <summary>
        ''' The file format of the exported report.
        ''' </summary>
        Public Property ExportFormatType() As ExportFormatType
            Get
                Return m_ExportFormatType
            End Get
            Set(ByVal value As ExportFormatType)
                m_ExportFormatType = value
            End Set
        End Property

        ''' <summary>
        ''' Settings of the destination (for mail: MicrosoftMailDestinationOptions).
        ''' </summary>
        Public Property ExportDestinationOptions() As ExportDestinationOptions
            Get
                Return m_ExportDestinationOptions
            End Get
            Set(ByVal value As ExportDestinationOptions)
                m_ExportDestinationOptions = value
            End Set
        End Property
    End Class

End Namespace
