' When the form loads, it uses the shared Report_Name value to choose a Crystal Reports file in
' the Report folder beside the application and loads that file into a ReportDocument. It then sets
' logon details on every table in the document, pointing each one at the server in Load_Address
' with whitespace removed, and hands the document to the viewer. If Report_Name matches no branch,
' no file is loaded but the empty document is still assigned to the viewer. When the form closes,
' the document is detached from the viewer, then closed and disposed, so Report_Name and
' Load_Address must be set before the form loads.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Public Class frmReport

    Private Sub frmReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ApplyCustomFormatToAllDatePickers(Me, "yyyy-MM-dd")

        Dim Report_Parameters As New ParameterFields
        Dim Report_Parameter As New ParameterField
        Dim Report_ParamType As New ParameterDiscreteValue

        Dim myreport As New ReportDocument

        SQLLOGIN = True
        ' Only the first branch whose text equals Report_Name runs, and each one pairs a file with
        ' the same user and password.
        If Report_Name = "Loc_Change" Then
            myreport.Load(My.Application.Info.DirectoryPath & "\Report\Loc_Change.rpt")
            LogOnToReport(RemoveWhitespace(Load_Address), "TorteVan", "report_user", "<db-password>", myreport)
        ElseIf Report_Name = "CNTR_Unloader" Then
            myreport.Load(My.Application.Info.DirectoryPath & "\Report\CNTR_Unloader.rpt")
            LogOnToReport(RemoveWhitespace(Load_Address), "TorteVan", "report_user", "<db-password>", myreport)
        ElseIf Report_Name = "Current Inventory" Then
            myreport.Load(My.Application.Info.DirectoryPath & "\Report\CInventory_Report.rpt")
            LogOnToReport(RemoveWhitespace(Load_Address), "TORTEVAN", "report_user", "<db-password>", myreport)
        ElseIf Report_Name = "Simple Picking" Then
            myreport.Load(My.Application.Info.DirectoryPath & "\Report\SPicking_ByLot.rpt")
            LogOnToReport(RemoveWhitespace(Load_Address), "TORTEVAN", "report_user", "<db-password>", myreport)
        ElseIf Report_Name = "Group Picking Loc" Then
            myreport.Load(My.Application.Info.DirectoryPath & "\Report\Picking_byLocGroup.rpt")
            LogOnToReport(RemoveWhitespace(Load_Address), "TORTEVAN", "report_user", "<db-password>", myreport)
        ElseIf Report_Name = "Group Picking Lot" Then
            myreport.Load(My.Application.Info.DirectoryPath & "\Report\Picking_byLotGroup.rpt")
            LogOnToReport(RemoveWhitespace(Load_Address), "TORTEVAN", "report_user", "<db-password>", myreport)
        ElseIf Report_Name = "Inventory Report" Then
            myreport.Load(My.Application.Info.DirectoryPath & "\Report\CInventory.rpt")
            LogOnToReport(RemoveWhitespace(Load_Address), "TORTEVAN", "report_user", "<db-password>", myreport)
        ElseIf Report_Name = "Inventory Report" Then
            myreport.Load(My.Application.Info.DirectoryPath & "\Report\CInventory.rpt")
            LogOnToReport(RemoveWhitespace(Load_Address), "TORTEVAN", "report_user", "<db-password>", myreport)
        ElseIf Report_Name = "Issue Invoice" Then
            myreport.Load(My.Application.Info.DirectoryPath & "\Report\NewInvoice.rpt")
            LogOnToReport(RemoveWhitespace(Load_Address), "TORTEVAN", "report_user", "<db-password>", myreport)
        End If

        CrystalReportViewer1.RefreshReport()
        ' The viewer displays the document using the per-table logon details applied in the chosen
        ' branch.
        CrystalReportViewer1.ReportSource = myreport
        Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Logon details are held separately by each table in the report, so they are set in a loop,
    ''' one table at a time, after the report file is loaded.
    ''' </summary>
    Private Sub LogOnToReport(server As String, db As String, id As String, pw As String, redoc As ReportDocument)
        ' Define Tables object and TableLogOnInfo object to set
        ' logon info for the tables used in the report.
        Dim tables As CrystalDecisions.CrystalReports.Engine.Tables
        Dim table As CrystalDecisions.CrystalReports.Engine.Table
        ' On the first pass, the loop replaces this new instance with the table's own LogOnInfo,
        ' edits its four connection fields and applies it back, so the table's other logon
        ' settings are kept.
        Dim tableLogOnInfo As New CrystalDecisions.Shared.TableLogOnInfo

        ' Assign tables object to tables in report document.
        tables = redoc.Database.Tables

        'Use For...Each to process all of the report tables
        For Each table In tables
            ' Get table logon information
            tableLogOnInfo = table.LogOnInfo

            'Set table logon information to server name, database,
            'user id, and password
            tableLogOnInfo.ConnectionInfo.ServerName = server
            tableLogOnInfo.ConnectionInfo.DatabaseName = db
            tableLogOnInfo.ConnectionInfo.UserID = id
            tableLogOnInfo.ConnectionInfo.Password = pw

            ' Apply logon information to table
            table.ApplyLogOnInfo(tableLogOnInfo)
        Next table
    End Sub

    Private Sub frmReport_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' TryCast yields Nothing when the viewer has no source or the source is not a
        ' ReportDocument, and in that case nothing is released.
        Dim doc As ReportDocument = TryCast(CrystalReportViewer1.ReportSource, ReportDocument)
        If doc IsNot Nothing Then
            ' The viewer is cleared first so it no longer refers to the document once Close and
            ' Dispose release it.
            CrystalReportViewer1.ReportSource = Nothing
            doc.Close()
            doc.Dispose()
        End If
    End Sub

    Private Sub frmReport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    End Sub
End Class
