' Stand-in for CrystalDecisions.Windows.Forms.CrystalReportViewer of the Crystal Reports runtime:
' a plain control that shows the rows of the ReportDocument given as ReportSource in a read-only
' grid. The viewer settings the designer sets are kept and have no other effect.

Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    ''' <summary>
    ''' Shows a report's rows in a grid.
    ''' </summary>
    Public Class CrystalReportViewer
        Inherits UserControl

        Private dgvRows As DataGridView
        Private m_ReportSource As Object
        Private m_ActiveViewIndex As Integer
        Private m_DisplayGroupTree As Boolean = True
        Private m_EnableDrillDown As Boolean = True
        Private m_EnableToolTips As Boolean = True
        Private m_SelectionFormula As String = ""
        Private m_ShowGroupTreeButton As Boolean = True
        Private m_ShowRefreshButton As Boolean = True
        Private m_ViewTimeSelectionFormula As String = ""

        Public Sub New()
            dgvRows = New DataGridView
            dgvRows.Dock = DockStyle.Fill
            dgvRows.ReadOnly = True
            dgvRows.AllowUserToAddRows = False
            dgvRows.AllowUserToDeleteRows = False
            dgvRows.BackgroundColor = System.Drawing.SystemColors.Window
            dgvRows.Name = "dgvRows"
            Me.Controls.Add(dgvRows)
        End Sub

        ''' <summary>
        ''' The report shown: a ReportDocument, whose rows (SetDataSource) fill the grid.
        ''' </summary>
        Public Property ReportSource() As Object
            Get
                Return m_ReportSource
            End Get
            Set(ByVal value As Object)
                m_ReportSource = value
                If TypeOf value Is ReportDocument Then
                    dgvRows.DataSource = CType(value, ReportDocument).DataSource
                Else
                    dgvRows.DataSource = Nothing
                End If
            End Set
        End Property

        ''' <summary>
        ''' Index of the view shown (designer setting).
        ''' </summary>
        Public Property ActiveViewIndex() As Integer
            Get
                Return m_ActiveViewIndex
            End Get
            Set(ByVal value As Integer)
                m_ActiveViewIndex = value
            End Set
        End Property

        ''' <summary>
        ''' Whether the group tree is shown (designer setting).
        ''' </summary>
        Public Property DisplayGroupTree() As Boolean
            Get
                Return m_DisplayGroupTree
            End Get
            Set(ByVal value As Boolean)
                m_DisplayGroupTree = value
            End Set
        End Property

        ''' <summary>
        ''' Whether drill-down is allowed (designer setting).
        ''' </summary>
        Public Property EnableDrillDown() As Boolean
            Get
                Return m_EnableDrillDown
            End Get
            Set(ByVal value As Boolean)
                m_EnableDrillDown = value
            End Set
        End Property

        ''' <summary>
        ''' Whether tool tips are shown (designer setting).
        ''' </summary>
        Public Property EnableToolTips() As Boolean
            Get
                Return m_EnableToolTips
            End Get
            Set(ByVal value As Boolean)
                m_EnableToolTips = value
            End Set
        End Property

        ''' <summary>
        ''' Record selection formula (designer setting).
        ''' </summary>
        Public Property SelectionFormula() As String
            Get
                Return m_SelectionFormula
            End Get
            Set(ByVal value As String)
                m_SelectionFormula = value
            End Set
        End Property

        ''' <summary>
        ''' Whether the group tree button is shown (designer setting).
        ''' </summary>
        Public Property ShowGroupTreeButton() As Boolean
            Get
                Return m_ShowGroupTreeButton
            End Get
            Set(ByVal value As Boolean)
                m_ShowGroupTreeButton = value
            End Set
        End Property

        ''' <summary>
        ''' Whether the refresh button is shown (designer setting).
        ''' </summary>
        Public Property ShowRefreshButton() As Boolean
            Get
                Return m_ShowRefreshButton
            End Get
            Set(ByVal value As Boolean)
                m_ShowRefreshButton = value
            End Set
        End Property

        ''' <summary>
        ''' View-time selection formula (designer setting).
        ''' </summary>
        Public Property ViewTimeSelectionFormula() As String
            Get
                Return m_ViewTimeSelectionFormula
            End Get
            Set(ByVal value As String)
                m_ViewTimeSelectionFormula = value
            End Set
        End Property
    End Class

End Namespace
