' Runs a stored procedure and shows its result in a Crystal report, taking the parameter values
' from the calling form's input controls. ShowForm matches each control's Tag to a row of the
' parameter table and builds SQL parameters by that row's type. It fills the viewer from the data
' table the procedure returns, then shows itself as an MDI child of frmMain. The calling form is
' kept so that closing this form can make it visible again. Activation hides frmMain's operations
' panel and deactivation restores it.
Imports System.Windows
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports elbeZa.DataLayer


Public Class frmShowReports
    ''' <summary>
    ''' Set by ShowForm and used late-bound in FormClosing, so ShowForm must run before the form is
    ''' closed.
    ''' </summary>
    Private m_SenderForm As Object
    ''' <summary>
    ''' frmMain calls this on its active MDI child when the mouse moves over its button panel; under
    ''' Mono that can happen while this form opens. Nothing here depends on it.
    ''' </summary>
    Public Sub CancelStatus(ByVal bStatus As Boolean)
    End Sub
    Private Sub frmShowReports_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        frmMain.pnlOperations.Visible = False
    End Sub

    Private Sub frmShowReports_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        frmMain.pnlOperations.Visible = Not ProgramInfo.IsExpireVersion
    End Sub

    Public Sub ShowForm(ByVal senderFRM As Object, ByVal sReportPath As String, ByVal dtPRM As DataTable, Optional ByVal sCaption As String = "Custom Report")
        Dim ctl As Object
        Dim iPrm As Long
        Dim Param() As SqlParameter = Nothing
        Dim dt As DataTable = Nothing
        Dim i As Long
        Dim sSP As String
        Dim da As New DAL

        Dim doc As New ReportDocument

        Cursor.Current = Cursors.WaitCursor
        m_SenderForm = senderFRM
        For Each ctl In senderFRM.pnlPanel.Controls
            If TypeOf (ctl) Is TextBox Or TypeOf (ctl) Is ComboBox Or TypeOf (ctl) Is DateTimePicker Or TypeOf (ctl) Is CheckBox Then
                ' Tags are matched to PRM_NAME without regard to case, and i keeps the index of
                ' the matching row for the type switch below.
                For i = 0 To dtPRM.Rows.Count - 1
                    If dtPRM.Rows(i)("PRM_NAME").ToString().ToUpper = ctl.TAG.ToString().ToUpper() Then
                        Exit For
                    End If
                Next
                Select Case dtPRM.Rows(i)("PRM_TYPE").ToString().ToUpper
                    Case "DECIMAL"
                        ' Val reads leading digits, so "12abc" gives 12, while empty or
                        ' non-numeric text gives 0 and the parameter is left out.
                        If Val(ctl.TEXT) <> 0 Then
                            ' The array grows by one for each parameter added, and iPrm counts
                            ' them. If no control yields a value, Param stays Nothing.
                            ReDim Preserve Param(iPrm)
                            Param(iPrm) = New SqlParameter(ctl.TAG.ToString(), Val(ctl.TEXT))
                            iPrm = iPrm + 1
                        End If
                    Case "NUMBER"
                        If Val(ctl.TEXT) <> 0 Then
                            ReDim Preserve Param(iPrm)
                            Param(iPrm) = New SqlParameter(ctl.TAG.ToString(), Val(ctl.TEXT))
                            iPrm = iPrm + 1
                        End If
                    Case "TEXT"
                        If ctl.TEXT.TRIM() <> "" Then
                            ReDim Preserve Param(iPrm)
                            Param(iPrm) = New SqlParameter(ctl.TAG.ToString(), ctl.TEXT)
                            iPrm = iPrm + 1
                        End If
                    Case "DATETIME"
                        If IsDate(ctl.VALUE) Then
                            ReDim Preserve Param(iPrm)
                            ' The date is sent as text with no time part, for example 2024-03-05.
                            Param(iPrm) = New SqlParameter(ctl.TAG.ToString(), Format(ctl.VALUE, "yyyy-MM-dd"))
                            iPrm = iPrm + 1
                        End If
                    Case "YES/NO"
                        ' A checkbox parameter is always sent, as 1 when checked and 0 when not.
                        ReDim Preserve Param(iPrm)
                        Param(iPrm) = New SqlParameter(ctl.TAG.ToString(), IIf(ctl.CHECKED, 1, 0))
                        iPrm = iPrm + 1
                End Select
            End If
        Next

        ' The procedure name comes from the first parameter row, so dtPRM needs at least one row.
        sSP = dtPRM.Rows(0).Item("SP_NAME").ToString().Trim()
        dt = da.GenerateDataTable(gConnectionString, sSP, CommandType.StoredProcedure, Param)

        Me.Text = sCaption
        doc.FileName = sReportPath
        doc.SetDataSource(dt)
        crViewer.ReportSource = doc
        ShowMdiChild(Me, frmMain, False, True, True, True)
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmShowReports_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The sending form is made visible again only when bPrjClose is False.
        If bPrjClose = False Then
            m_SenderForm.VISIBLE = True
        End If
    End Sub
    Private Sub cmdEMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEMail.Click
        Dim cr As New ReportDocument
        Dim eMailOpts As New MicrosoftMailDestinationOptions

        ' The new document is replaced by the one ShowForm gave the viewer, so the export sends
        ' the data already shown.
        cr = crViewer.ReportSource
        With cr.ExportOptions
            .ExportDestinationType = ExportDestinationType.MicrosoftMail
            .ExportFormatType = ExportFormatType.PortableDocFormat
        End With

        eMailOpts.MailSubject = Me.Text
        eMailOpts.MailToList = "reports@mail.example"
        eMailOpts.MailMessage = "This is the message"
        cr.ExportOptions.ExportDestinationOptions = eMailOpts
        cr.Export(cr.ExportOptions)
    End Sub
End Class
