Imports System.Data.SqlClient

''' <summary>
''' The program's global module: the shared connection, the signed-in user, the hand-off values
''' between screens and the log writers.
''' </summary>
Public Module Module1
    Public CONN As New SqlConnection(My.Settings.TORTEVANConnectionString)
    ' Second connection, for reads made while CONN is busy (Attachments).
    Public CONN_A As New SqlConnection(My.Settings.TORTEVANConnectionString)

    ' No login screen: the user is the one signed in to the machine.
    Public Username As String = Environment.UserName
    Public User_ID As Integer

    Public ProNumber As Integer
    Public Selected_Customer As String = ""
    Public Selected_Lot As String = ""

    ' Report hand-off to frmPrint / frmReport.
    Public CR_Name As String = ""
    Public CR_Param As String = ""
    Public Report_Name As String = ""
    Public pdfFile As String = ""
    Public PDFExport As Boolean
    Public SQLLOGIN As Boolean
    Public EmailCustomer As String = ""

    ''' <summary>Opens CONN (and CONN_A) when closed. ShowError False lets the error reach the caller.</summary>
    Public Sub DBopen(Optional ShowError As Boolean = True)
        Try
            If CONN.State <> ConnectionState.Open Then
                CONN.ConnectionString = My.Settings.TORTEVANConnectionString
                CONN.Open()
            End If
            If CONN_A.State <> ConnectionState.Open Then
                CONN_A.ConnectionString = My.Settings.TORTEVANConnectionString
                CONN_A.Open()
            End If
        Catch ex As Exception
            If Not ShowError Then Throw
            MsgBox("Database connection failed: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Sub DBClose()
        If CONN.State <> ConnectionState.Closed Then CONN.Close()
        If CONN_A.State <> ConnectionState.Closed Then CONN_A.Close()
    End Sub

    Private Sub ExecuteLog(sql As String, ParamArray values() As Object)
        Using logConn As New SqlConnection(My.Settings.TORTEVANConnectionString)
            logConn.Open()
            Using cmd As New SqlCommand(sql, logConn)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Sub User_History(Inventory_ID As Object, ModuleName As String, Action As String, Receive_ID As Object, Ship_ID As Object)
        ExecuteLog("INSERT INTO User_History (User_ID, User_Name, Station, Inventory_ID, Module, Action, Receive_ID, Ship_ID, Date) " &
                   "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, GETDATE())",
                   User_ID, Username, Environment.MachineName, Val(Inventory_ID), ModuleName, Action, Val(Receive_ID), Val(Ship_ID))
    End Sub

    Public Sub User_Log(Action As String)
        ExecuteLog("INSERT INTO User_Log (User_ID, User_Name, Barcode, Action, Date, Station) VALUES (@p0, @p1, '', @p2, GETDATE(), @p3)",
                   User_ID, Username, Action, Environment.MachineName)
    End Sub

    Public Sub Location_Log(Loc_ID As Integer, Lot_No As String, Action As String, Location As String)
        ExecuteLog("INSERT INTO Location_Log (Loc_ID, Lot_No, Action, Date, Location) VALUES (@p0, @p1, @p2, GETDATE(), @p3)",
                   Loc_ID, Lot_No, Action, Location)
    End Sub

    Public Sub Pallet_Trans(Inbound_No As Integer, Outbound_No As Integer, Owner As String, PONumber As String, Description As String,
                            Regular As Integer, Chep As Integer, Note As String, TDate As Date)
        ExecuteLog("INSERT INTO Pallet_Trans (Inbound_No, Outbound_No, Owner, PONumber, Description, Regular, Chep, Note, TDate, Username, Station, Trans_Time) " &
                   "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, GETDATE())",
                   Inbound_No, Outbound_No, Owner, PONumber, Description, Regular, Chep, Note, TDate, Username, Environment.MachineName)
    End Sub

    ''' <summary>Records an error in ErrorLog.txt beside the program.</summary>
    Public Sub ErrorLog(Section As String, Message As String)
        Try
            System.IO.File.AppendAllText(System.IO.Path.Combine(Application.StartupPath, "ErrorLog.txt"),
                                         $"{Now:yyyy-MM-dd HH:mm:ss} {Username} {Section}: {Message}{Environment.NewLine}")
        Catch
        End Try
    End Sub

    Public Function RemoveWhitespace(text As String) As String
        Return New String(text.Where(Function(c) Not Char.IsWhiteSpace(c)).ToArray())
    End Function

    ''' <summary>The database server's address, from the connection string.</summary>
    Public Function Load_Address() As String
        Return New SqlConnectionStringBuilder(My.Settings.TORTEVANConnectionString).DataSource
    End Function

    Public Sub ApplyCustomFormatToAllDatePickers(parent As Control, customFormat As String)
        For Each ctl As Control In parent.Controls
            If TypeOf ctl Is DateTimePicker Then
                Dim dtp = DirectCast(ctl, DateTimePicker)
                dtp.Format = DateTimePickerFormat.Custom
                dtp.CustomFormat = customFormat
            End If
            If ctl.HasChildren Then ApplyCustomFormatToAllDatePickers(ctl, customFormat)
        Next
    End Sub

    ''' <summary>
    ''' Opens the simulated workbook of the grid's current row (Local_SimPath). When its cloud copy
    ''' (Blob_Upload_Path) already exists it is overwritten with the local file first; a missing
    ''' blob is never created.
    ''' </summary>
    Public Async Function OpenSimulatedExcelFromGrid(dgv As DataGridView, dt As DataTable) As Task
        If dgv.CurrentRow Is Nothing Then
            MsgBox("Please select an inbound header record first.", MsgBoxStyle.Information)
            Return
        End If
        Dim row As DataRow = CType(dgv.CurrentRow.DataBoundItem, DataRowView).Row
        Dim localFilePath As String = If(dt.Columns.Contains("Local_SimPath"), Convert.ToString(row("Local_SimPath")), "")
        Dim blobPath As String = If(dt.Columns.Contains("Blob_Upload_Path"), Convert.ToString(row("Blob_Upload_Path")), "")
        If localFilePath = "" OrElse Not System.IO.File.Exists(localFilePath) Then
            MsgBox("Simulated Excel file not found or simulation has not been run for this PO.", MsgBoxStyle.Exclamation)
            Return
        End If
        Try
            If blobPath <> "" AndAlso Await AzureBlobHelper.BlobExistsAsync(blobPath) Then Await AzureBlobHelper.UploadFileAsync(localFilePath, blobPath)
            Process.Start(localFilePath)
        Catch ex As Exception
            MsgBox("Failed to open simulated Excel file: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function
End Module
