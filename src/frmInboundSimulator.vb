' Turns dropped Excel inbound sheets into filled-in simulated copies and shows the results in
' three grids. RunSimulation drives the run: it opens the database, reads the customer's lot
' prefix and highest lot number, starts one hidden Excel instance, and handles each dropped file.
' A file whose name contains "hcold" goes to SimulateMasterSchedule, which adds one placeholder
' row per schedule line. Any other workbook is copied to the temp folder, matched to database
' records by the PO digits in its name, split into per-lot and per-skid rows, and saved. The three
' DataTables are cleared at the start of each run and bound to the grids, and the open-Excel
' handlers read the rows from dtInbound.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Public Class frmInboundSimulator

    ''' <summary>
    ''' One row per processed PO or schedule line; Local_SimPath holds the temp copy that the
    ''' open-Excel handlers use.
    ''' </summary>
    Private dtInbound As DataTable
    ''' <summary>
    ''' One row per lot group written to a sheet, keyed by the displayed pro number.
    ''' </summary>
    Private dtCheckList As DataTable
    ''' <summary>
    ''' Records which sheet row each check-list entry was written to, so a row can be traced back to
    ''' its source file.
    ''' </summary>
    Private dtExcelMapping As DataTable

    ''' <summary>
    ''' Default customer code, used when RunSimulation is given no forcedOwner.
    ''' </summary>
    Private OwnerCode As String = "TNT"

    Private Sub frmInboundSimulator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitializeDataTables()
        lblStatus.Text = "Status: Ready. Please drop Excel files here."
    End Sub

    ''' <summary>
    ''' Builds the three tables and binds them; the column order here must match the positional
    ''' Rows.Add calls in RunSimulation and SimulateMasterSchedule.
    ''' </summary>
    Private Sub InitializeDataTables()
        dtInbound = New DataTable()
        dtInbound.Columns.Add("Simulation_ProNumber", GetType(String))
        dtInbound.Columns.Add("Owner", GetType(String))
        dtInbound.Columns.Add("PONumber", GetType(String))
        dtInbound.Columns.Add("CarrierNo", GetType(String))
        dtInbound.Columns.Add("Original_Temp", GetType(String))
        dtInbound.Columns.Add("Simulated_Temp", GetType(String))
        dtInbound.Columns.Add("Final_FileName", GetType(String))
        dtInbound.Columns.Add("Blob_Upload_Path", GetType(String))
        dtInbound.Columns.Add("Local_SimPath", GetType(String))
        dgvInbound.DataSource = dtInbound


        ' The grid generates its columns from the bound table, so the path column can only be
        ' hidden after binding.
        If dgvInbound.Columns.Contains("Local_SimPath") Then
            dgvInbound.Columns("Local_SimPath").Visible = False
        End If

        dtCheckList = New DataTable()
        dtCheckList.Columns.Add("Simulated_Pro", GetType(String))
        dtCheckList.Columns.Add("Simulated_Lot", GetType(String))
        dtCheckList.Columns.Add("Item_Code", GetType(String))
        dtCheckList.Columns.Add("Item_Name", GetType(String))
        dtCheckList.Columns.Add("Qty_Expected", GetType(Double))
        dtCheckList.Columns.Add("TiHi", GetType(String))
        dtCheckList.Columns.Add("TiHi_Source", GetType(String))
        dgvCheckList.DataSource = dtCheckList

        dtExcelMapping = New DataTable()
        dtExcelMapping.Columns.Add("FileName", GetType(String))
        dtExcelMapping.Columns.Add("RowIndex", GetType(Integer))
        dtExcelMapping.Columns.Add("Item_Code", GetType(String))
        dtExcelMapping.Columns.Add("Date_Value", GetType(String))
        dtExcelMapping.Columns.Add("Qty_Expected", GetType(String))
        dtExcelMapping.Columns.Add("Tier", GetType(String))
        dtExcelMapping.Columns.Add("Height", GetType(String))
        dgvExcelMapping.DataSource = dtExcelMapping
    End Sub

    ''' <summary>
    ''' Shares one handler between the drop panel and the form itself; only file drops get the Copy
    ''' effect, so other data is refused.
    ''' </summary>
    Private Sub frmInboundSimulator_DragEnter(sender As Object, e As DragEventArgs) Handles PanelDropZone.DragEnter, Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub frmInboundSimulator_DragDrop(sender As Object, e As DragEventArgs) Handles PanelDropZone.DragDrop, Me.DragDrop
        Dim files() As String = e.Data.GetData(DataFormats.FileDrop)
        If files IsNot Nothing AndAlso files.Length > 0 Then
            RunSimulation(files)
        End If
    End Sub

    ''' <summary>
    ''' Returns the temp paths of the sheets it saved. Master-schedule files add no path. If an
    ''' exception occurs, the list holds only the files finished before it. forcedOwner replaces
    ''' OwnerCode for every lookup and blob path in this run.
    ''' </summary>
    Public Function RunSimulation(ByVal files() As String, Optional ByVal forcedOwner As String = "") As List(Of String)
        ' Builds the tables if RunSimulation runs before the Load handler has.
        If dtInbound Is Nothing Then InitializeDataTables()
        Dim generatedFiles As New List(Of String)()

        Me.Cursor = Cursors.WaitCursor
        lblStatus.Text = "Status: Parsing files and simulating database lookups..."

        ' Each run replaces the previous results instead of adding to them.
        dtInbound.Rows.Clear()
        dtCheckList.Rows.Clear()
        dtExcelMapping.Rows.Clear()

        ' Starting simulated pro number. It goes up once per regular workbook, and once per line
        ' through the ByRef argument of SimulateMasterSchedule, so numbers stay unique within a
        ' run.
        Dim simulatedPro As Integer = 900001

        Try
            DBopen(False)

            Dim CustCode As String = If(String.IsNullOrEmpty(forcedOwner), OwnerCode, forcedOwner)
            Dim lotCode As String = ""

            ' The customer's Lot_Code is the prefix for newly created lot numbers; it stays empty
            ' when the customer row is missing.
            Using cmdLot As New SqlCommand("SELECT Lot_Code FROM TSCustomer WHERE CCode = @CCode", CONN)
                cmdLot.Parameters.AddWithValue("@CCode", CustCode)
                Dim res = cmdLot.ExecuteScalar()
                If res IsNot Nothing Then lotCode = res.ToString()
            End Using

            ' Highest existing numeric lot suffix for this prefix. It is declared outside the file
            ' loop, so new lots keep counting up across every file in the drop.
            Dim maxNumFromDb As Integer = 0
            If Not String.IsNullOrEmpty(lotCode) Then
                Using cmdLotNum As New SqlCommand("SELECT MAX(Lot_No) FROM Inbound_ChkList WHERE Lot_No Like @Pattern", CONN)
                    cmdLotNum.Parameters.AddWithValue("@Pattern", lotCode & "%")
                    Dim maxLot As String = If(cmdLotNum.ExecuteScalar() IsNot Nothing, cmdLotNum.ExecuteScalar().ToString(), "")
                    If Not String.IsNullOrEmpty(maxLot) Then
                        ' Takes the digits of the highest Lot_No; for example, a suffix of 0041
                        ' gives 41, so the next generated lot ends in 0042.
                        maxNumFromDb = GetNumberFromString(maxLot)
                    End If
                End Using
            End If

            ' One late-bound Excel instance is reused for every file and released after the loop.
            ' Alerts are turned off so that overwrite or format prompts cannot block the run.
            Dim xlApp As Object = CreateObject("Excel.Application")
            xlApp.DisplayAlerts = False
            xlApp.Visible = False

            For Each filePath In files
                Dim ext As String = Path.GetExtension(filePath).ToLower()
                ' Only .xlsm and .xlsx files are handled; the check ignores case, and any other
                ' file is skipped silently.
                If Not (ext = ".xlsm" OrElse ext = ".xlsx") Then Continue For

                Dim rawFileName As String = Path.GetFileNameWithoutExtension(filePath)
                Dim originalFileName As String = Path.GetFileName(filePath)
                ' Master-schedule workbooks skip the copy, the per-item work and the simulatedPro
                ' increment below, because SimulateMasterSchedule numbers its own rows.
                If rawFileName.ToLower().Contains("hcold") Then
                    SimulateMasterSchedule(filePath, xlApp, simulatedPro, CustCode)
                    Continue For
                End If

                ' Removes every non-digit from the file name, so "PO-12345 rev" becomes "12345". A
                ' name with no digits is used unchanged.
                Dim cleanPO As String = System.Text.RegularExpressions.Regex.Replace(rawFileName, "[^\d]", "")
                If String.IsNullOrEmpty(cleanPO) Then cleanPO = rawFileName

                Dim dbProNum As String = ""
                Dim dbTemp As String = ""
                Dim dbOwner As String = ""
                Dim dbCarrier As String = ""
                Dim foundInDb As Boolean = False

                Dim excelItems As New List(Of Dictionary(Of String, Object))
                ' Indexes into excelItems that a sheet row has already used. It is shared by all
                ' rows of one file, so a repeated item code takes the next unused records instead
                ' of the same ones.
                Dim uniqueIds As New HashSet(Of Integer)()

                ' Only the first Inbound record with this PO is used; its pro number drives both
                ' item queries below.
                Using cmdPro As New SqlCommand("SELECT TOP 1 Pronumber, Temperature, Owner, Carrier_no FROM Inbound WHERE Ponumber = @PO", CONN)
                    cmdPro.Parameters.AddWithValue("@PO", cleanPO)
                    Using rdr = cmdPro.ExecuteReader()
                        If rdr.Read() Then
                            dbProNum = rdr("Pronumber").ToString()
                            dbTemp = If(IsDBNull(rdr("Temperature")), "", rdr("Temperature").ToString())
                            dbOwner = If(IsDBNull(rdr("Owner")), "", rdr("Owner").ToString())
                            dbCarrier = If(IsDBNull(rdr("Carrier_no")), "", rdr("Carrier_no").ToString())
                            foundInDb = True
                        End If
                    End Using
                End Using

                If foundInDb Then
                    ' Reads the received inventory for the pro in ID order. The left join adds
                    ' TiHi from the check list when a matching pro, lot and item exist, and leaves
                    ' it empty otherwise.
                    Using cmdItems As New SqlCommand("SELECT inv.Item_Code, inv.Lot_No, inv.Item_Name, inv.Qty, chk.TiHi, inv.Comment " &
                              "FROM Inventory inv " &
                              "LEFT JOIN Inbound_ChkList chk ON inv.Receive_ID = chk.Pronumber AND inv.Lot_No = chk.Lot_No AND inv.Item_Code = chk.Item_Code " &
                              "WHERE inv.Receive_ID = @Pro ORDER BY inv.ID", CONN)
                        cmdItems.Parameters.AddWithValue("@Pro", dbProNum)
                        Using rdrItems = cmdItems.ExecuteReader()
                            While rdrItems.Read()
                                Dim dict As New Dictionary(Of String, Object)()
                                dict("Item_Code") = If(IsDBNull(rdrItems("Item_Code")), "", rdrItems("Item_Code").ToString().Trim())
                                dict("Lot_No") = If(IsDBNull(rdrItems("Lot_No")), "", rdrItems("Lot_No").ToString().Trim())
                                dict("Item_Name") = If(IsDBNull(rdrItems("Item_Name")), "", rdrItems("Item_Name").ToString().Trim())
                                dict("Qty") = If(IsDBNull(rdrItems("Qty")), 0.0, Convert.ToDouble(rdrItems("Qty")))
                                dict("TiHi") = If(IsDBNull(rdrItems("TiHi")), "", rdrItems("TiHi").ToString().Trim())
                                dict("Comment") = If(IsDBNull(rdrItems("Comment")), "", rdrItems("Comment").ToString().Trim())
                                excelItems.Add(dict)
                            End While
                        End Using
                    End Using

                    ' When no inventory rows exist for the pro, the check-list rows are used
                    ' instead, with the same dictionary keys so the matching code below works with
                    ' either source.
                    If excelItems.Count = 0 Then
                        Using cmdChk As New SqlCommand("SELECT Item_Code, Lot_No, Item_Name, Qty, TiHi, Comment FROM Inbound_ChkList WHERE Pronumber = @Pro ORDER BY ID", CONN)
                            cmdChk.Parameters.AddWithValue("@Pro", dbProNum)
                            Using rdr = cmdChk.ExecuteReader()
                                While rdr.Read()
                                    Dim dict As New Dictionary(Of String, Object)()
                                    dict("Item_Code") = If(IsDBNull(rdr("Item_Code")), "", rdr("Item_Code").ToString().Trim())
                                    dict("Lot_No") = If(IsDBNull(rdr("Lot_No")), "", rdr("Lot_No").ToString().Trim())
                                    dict("Item_Name") = If(IsDBNull(rdr("Item_Name")), "", rdr("Item_Name").ToString().Trim())
                                    dict("Qty") = If(IsDBNull(rdr("Qty")), 0.0, Convert.ToDouble(rdr("Qty")))
                                    dict("TiHi") = If(IsDBNull(rdr("TiHi")), "", rdr("TiHi").ToString().Trim())
                                    dict("Comment") = If(IsDBNull(rdr("Comment")), "", rdr("Comment").ToString().Trim())
                                    excelItems.Add(dict)
                                End While
                            End Using
                        End Using
                    End If
                End If

                Dim newWb As Object = Nothing
                ' The copy's name comes from the PO digits, so two sources that reduce to the same
                ' digits share one path; it keeps the dropped file's extension, which Excel checks
                ' against the format.
                Dim tempFilePath As String = Path.Combine(Path.GetTempPath(), cleanPO & "_simulated" & Path.GetExtension(filePath))

                Try
                    ' Overwrites any earlier copy, so the dropped file itself is never changed.
                    File.Copy(filePath, tempFilePath, True)
                    newWb = xlApp.Workbooks.Open(tempFilePath)
                    Dim ws As Object = newWb.Sheets(1)

                    ' Default column positions, used when row 4 has no matching header. A value of
                    ' -1 means that column is never written.
                    Dim colDateModified As Integer = 8
                    Dim colExpected As Integer = 9
                    Dim colTier As Integer = 10
                    Dim colHeight As Integer = 11
                    Dim colComment As Integer = -1
                    Dim colLot As Integer = 2
                    Dim colTotalCPS As Integer = -1
                    Dim colSKID As Integer = -1
                    Dim colQtyReceived As Integer = -1

                    ' Scans the first 20 header cells of row 4. Because this is an ElseIf chain, a
                    ' header matching several tests takes the first one; for example, a header
                    ' containing both EXPECTED and LOT counts as Expected. If a header repeats,
                    ' the last match wins.
                    For c = 1 To 20
                        Dim headerObj As Object = ws.Cells(4, c).Value
                        If headerObj IsNot Nothing Then
                            Dim headerVal As String = headerObj.ToString().Trim().ToUpper()
                            If headerVal.Contains("ED/PD") OrElse headerVal.Contains("ED / PD") Then
                                colDateModified = c
                            ElseIf headerVal.Contains("EXPECTED") Then
                                colExpected = c
                            ElseIf headerVal.Contains("TIER") OrElse headerVal = "TIE" Then
                                colTier = c
                            ElseIf headerVal.Contains("HEIGHT") OrElse headerVal = "HIGH" Then
                                colHeight = c
                            ElseIf headerVal.Contains("COMMENT") Then
                                colComment = c
                            ElseIf headerVal.Contains("LOT") Then
                                colLot = c
                            ElseIf headerVal = "CPS" OrElse headerVal.Contains("CPS") Then
                                colTotalCPS = c
                            ElseIf (headerVal = "SKID" OrElse headerVal.Contains("SKID") OrElse headerVal = "SKII" OrElse headerVal.Contains("SKI")) Then
                                colSKID = c
                            ElseIf headerVal.Contains("RECEIVED") OrElse headerVal = "QTY RECEIVED" Then
                                colQtyReceived = c
                            End If
                        End If
                    Next

                    Dim simTemp As String = ""
                    ' A non-empty database temperature takes priority over anything in the sheet.
                    If foundInDb AndAlso dbTemp <> "" Then
                        simTemp = dbTemp
                    Else
                        ' Looks for the first cell containing TEMP in the top-left 10x10 block and
                        ' takes the value in the cell to its right. Exit For leaves only the
                        ' column loop, so the row loop stops through the check after it.
                        For rowIdx = 1 To 10
                            For colIdx = 1 To 10
                                Dim cellVal As Object = ws.Cells(rowIdx, colIdx).Value
                                If cellVal IsNot Nothing AndAlso cellVal.ToString().ToUpper().Contains("TEMP") Then
                                    Dim valCell As Object = ws.Cells(rowIdx, colIdx + 1).Value
                                    If valCell IsNot Nothing Then
                                        simTemp = valCell.ToString().Trim()
                                        Exit For
                                    End If
                                End If
                            Next
                            If simTemp <> "" Then Exit For
                        Next
                    End If

                    Dim statusTempNum As String = simTemp

                    ' Normalises the status text: FZ or FROZEN anywhere gives the frozen range, 4
                    ' gives "+4.0 C", -2.5 gives "-2.5 C", 0 gives "0.0 C", and other text is kept
                    ' as it is.
                    If simTemp <> "" Then
                        Dim valUpper As String = simTemp.Trim().ToUpper()
                        If valUpper = "FZ" OrElse valUpper = "FROZEN" OrElse valUpper.Contains("FZ") OrElse valUpper.Contains("FROZEN") Then
                            statusTempNum = "FROZEN -18C ~ -20C"
                        ElseIf IsNumeric(simTemp) Then
                            Dim valNum As Double = Val(simTemp)
                            If valNum > 0 Then
                                statusTempNum = "+" & valNum.ToString("0.0") & " C"
                            ElseIf valNum < 0 Then
                                statusTempNum = valNum.ToString("0.0") & " C"
                            Else
                                statusTempNum = "0.0 C"
                            End If
                        End If
                    End If

                    Dim currendYear As String = Date.Now.Year.ToString()
                    ' The saved name and blob path always use .xlsm, even when the dropped file
                    ' was .xlsx.
                    Dim savedFileName As String = cleanPO & ".xlsm"
                    Dim blobPath As String = $"{CustCode.Trim()}/{currendYear}/Inbound/{cleanPO}/{cleanPO}.xlsm"

                    Dim displayPro As String = ""
                    Dim displayOwner As String = CustCode
                    Dim displayCarrier As String = ""
                    ' A record found in the database shows its real pro number and owner.
                    ' Otherwise the row shows the running simulated number and the current
                    ' customer code.
                    If foundInDb Then
                        displayPro = dbProNum & " (Completed DB)"
                        If dbOwner <> "" Then displayOwner = dbOwner
                        displayCarrier = dbCarrier
                    Else
                        displayPro = simulatedPro.ToString() & " (Simulated)"
                    End If

                    dtInbound.Rows.Add(
                        displayPro,
                        displayOwner,
                        cleanPO,
                        displayCarrier,
                        simTemp,
                        statusTempNum,
                        savedFileName,
                        blobPath,
                        tempFilePath
                    )

                    ' shiftedRows counts the rows inserted below the current sheet row, so the
                    ' loop can skip those already-filled copies and move on to the next original
                    ' row.
                    Dim shiftedRows As Integer = 0
                    Dim totalReceivedPcs As Double = 0
                    Dim totalExpectedPcs As Double = 0

                    ' Item rows start at row 5, under the row-4 headers, and scanning stops at row
                    ' 500 or at a TOTAL row.
                    For exRow = 5 To 500
                        If shiftedRows > 0 Then
                            shiftedRows -= 1
                            Continue For
                        End If

                        Dim itemCodeObj As Object = ws.Cells(exRow, 1).Value
                        Dim itemCodeExcel As String = ""
                        If itemCodeObj IsNot Nothing Then itemCodeExcel = itemCodeObj.ToString().Trim()
                        Dim isSeparator As Boolean = False

                        ' A row counts as the totals row when any of its first 15 cells is exactly
                        ' TOTAL, ignoring case and spaces.
                        For cCheck = 1 To 15
                            Dim checkVal As Object = ws.Cells(exRow, cCheck).Value
                            If checkVal IsNot Nothing AndAlso checkVal.ToString().Trim().ToUpper() = "TOTAL" Then
                                isSeparator = True
                                Exit For
                            End If
                        Next

                        ' Writes the totals gathered so far into the totals row and stops
                        ' scanning, so rows below it are never touched.
                        If isSeparator Then
                            If colQtyReceived > 0 Then
                                ws.Cells(exRow, colQtyReceived).Value = totalReceivedPcs.ToString()
                            End If
                            If colExpected > 0 Then
                                ws.Cells(exRow, colExpected).Value = totalExpectedPcs.ToString()
                            End If
                            Exit For
                        ElseIf String.IsNullOrEmpty(itemCodeExcel) OrElse Not IsNumeric(itemCodeExcel) Then
                            Continue For
                        End If

                        Dim lotObj As Object = ws.Cells(exRow, 2).Value
                        Dim excelLot As String = ""
                        If lotObj IsNot Nothing Then excelLot = lotObj.ToString().Trim()

                        Dim nameObj As Object = ws.Cells(exRow, 3).Value
                        Dim excelItemName As String = ""
                        If nameObj IsNot Nothing Then excelItemName = nameObj.ToString().Trim()

                        Dim excelExpected As String = ""
                        Dim expectedObj As Object = ws.Cells(exRow, colExpected).Value
                        If expectedObj IsNot Nothing Then excelExpected = expectedObj.ToString().Trim()

                        Dim excelTier As String = ""
                        Dim tierObj As Object = ws.Cells(exRow, colTier).Value
                        If tierObj IsNot Nothing Then excelTier = tierObj.ToString().Trim()

                        Dim excelHeight As String = ""
                        Dim heightObj As Object = ws.Cells(exRow, colHeight).Value
                        If heightObj IsNot Nothing Then excelHeight = heightObj.ToString().Trim()

                        Dim excelComment As String = ""
                        If colComment > 0 Then
                            Dim commentObj As Object = ws.Cells(exRow, colComment).Value
                            If commentObj IsNot Nothing Then excelComment = commentObj.ToString().Trim()
                        End If

                        ' The sheet's own TiHi is built as tier "x" height, for example 5 and 6
                        ' give "5x6", but only when both cells have a value.
                        Dim excelTiHi As String = ""
                        Dim tihiSource As String = "Excel File"
                        If excelTier <> "" AndAlso excelHeight <> "" Then
                            excelTiHi = excelTier & "x" & excelHeight
                        End If

                        ' Group matching database items by lot, TiHi, comment and quantity
                        Dim lotGroups As New List(Of Dictionary(Of String, String))()
                        ' Each unused database record with this item code joins a group with the
                        ' same lot, TiHi, comment and quantity, and each merge adds one skid. For
                        ' example, three records of lot L with quantity 40 make one group with
                        ' Skids=3.
                        If foundInDb Then
                            For i = 0 To excelItems.Count - 1
                                If Not uniqueIds.Contains(i) AndAlso excelItems(i)("Item_Code").ToString() = itemCodeExcel Then
                                    Dim matchedDict As Dictionary(Of String, Object) = excelItems(i)
                                    Dim db_LotNo As String = matchedDict("Lot_No").ToString()
                                    Dim db_TiHi As String = matchedDict("TiHi").ToString()
                                    Dim db_Comment As String = matchedDict("Comment").ToString()
                                    Dim db_Qty As String = Convert.ToDouble(matchedDict("Qty")).ToString()
                                    Dim merged As Boolean = False

                                    For Each existing In lotGroups
                                        If existing("Lot_No") = db_LotNo AndAlso existing("TiHi") = db_TiHi AndAlso existing("Comment") = db_Comment AndAlso existing("Qty") = db_Qty Then
                                            existing("Skids") = (CInt(existing("Skids")) + 1).ToString()
                                            merged = True
                                            Exit For
                                        End If
                                    Next

                                    If Not merged Then
                                        Dim newGroup As New Dictionary(Of String, String)()
                                        newGroup("Lot_No") = db_LotNo
                                        newGroup("TiHi") = db_TiHi
                                        newGroup("Comment") = db_Comment
                                        newGroup("Qty") = db_Qty
                                        newGroup("Skids") = "1"
                                        newGroup("Source") = "Database (Completed Inbound)"
                                        lotGroups.Add(newGroup)
                                    End If
                                    uniqueIds.Add(i)
                                End If
                            Next
                        End If

                        ' With no database match, one group is built from the sheet. A missing
                        ' TiHi is looked up in TSProduct for this item and owner, and Source
                        ' records where it came from.
                        If lotGroups.Count = 0 Then
                            If excelTiHi = "" AndAlso itemCodeExcel <> "" Then
                                Using cmdTiHi As New SqlCommand("SELECT TOP 1 TIHI FROM TSProduct WHERE Item_Num = @ItemNo AND Owner = @Owner", CONN)
                                    cmdTiHi.Parameters.AddWithValue("@ItemNo", itemCodeExcel)
                                    cmdTiHi.Parameters.AddWithValue("@Owner", CustCode)
                                    Dim tihiRes As Object = cmdTiHi.ExecuteScalar()
                                    If tihiRes IsNot Nothing AndAlso Not DBNull.Value.Equals(tihiRes) Then
                                        excelTiHi = tihiRes.ToString()
                                        tihiSource = "Database (TSProduct)"
                                    Else
                                        tihiSource = "Not Found (Empty)"
                                    End If
                                End Using
                            End If

                            Dim newLotNo As String = ""
                            ' A blank lot cell gets the next generated lot: the prefix plus the
                            ' running number padded to four digits.
                            If excelLot = "" Then
                                maxNumFromDb += 1
                                newLotNo = lotCode & maxNumFromDb.ToString("0000")
                            Else
                                newLotNo = excelLot
                            End If

                            Dim excelGroup As New Dictionary(Of String, String)()
                            excelGroup("Lot_No") = newLotNo
                            excelGroup("TiHi") = excelTiHi
                            excelGroup("Comment") = excelComment
                            excelGroup("Qty") = excelExpected
                            excelGroup("Source") = tihiSource
                            lotGroups.Add(excelGroup)
                        End If

                        Dim sourceRow As Integer = exRow
                        Dim writeRow As Integer = exRow

                        ' Writes each group to the sheet. The first group overwrites the source
                        ' row, and each later group or remainder gets a copy of the source row
                        ' inserted at writeRow.
                        For gIdx = 0 To lotGroups.Count - 1
                            Dim grp As Dictionary(Of String, String) = lotGroups(gIdx)
                            Dim gLot As String = grp("Lot_No")
                            Dim gTiHi As String = grp("TiHi")
                            Dim gComment As String = grp("Comment")
                            Dim gQtyStr As String = grp("Qty")
                            Dim gSource As String = grp("Source")
                            Dim gQty As Double = 0
                            Double.TryParse(gQtyStr, gQty)
                            ' Only the first group adds the sheet's Expected value to the total,
                            ' so splitting one item into several rows does not count it twice.
                            If gIdx = 0 Then
                                Dim expVal As Double = 0
                                If Double.TryParse(excelExpected, expVal) Then totalExpectedPcs += expVal
                            End If

                            Dim heightStr As String = ""
                            Dim tierStr As String = ""
                            ' Splits TiHi on x in either case; for example, "5X6" gives tier "5"
                            ' and height "6". Without an x, both parts stay empty.
                            If gTiHi.Contains("x") OrElse gTiHi.Contains("X") Then
                                Dim tihiParts() As String = gTiHi.ToLower().Split("x"c)
                                tierStr = tihiParts(0).Trim()
                                If tihiParts.Length > 1 Then heightStr = tihiParts(1).Trim()
                            End If

                            ' By default one skid holds the whole group quantity; CInt rounds any
                            ' fraction to the nearest whole number.
                            Dim piecesPerSkid As Integer = CInt(gQty)
                            Dim skidCount As Integer = 1

                            ' Database groups already know their skid count, so received pieces
                            ' are the quantity per record times the number of records.
                            If grp.ContainsKey("Skids") Then
                                skidCount = CInt(grp("Skids"))
                                Dim totalQty As Double = gQty * skidCount
                                totalReceivedPcs += totalQty
                            Else
                                Dim heightSum As Integer = 0
                                Dim tierSum As Integer = 0

                                ' Parts joined with + are added up; for example, a tier of "5+3"
                                ' with height 6 gives 8 x 6 = 48 pieces per pallet. Parts that do
                                ' not parse count as 0.
                                If heightStr.Contains("+") Then
                                    For Each part As String In heightStr.Split("+"c)
                                        Dim partVal As Integer = 0
                                        If Integer.TryParse(part.Trim(), partVal) Then heightSum += partVal
                                    Next
                                Else
                                    Integer.TryParse(heightStr, heightSum)
                                End If

                                If tierStr.Contains("+") Then
                                    For Each tierPart As String In tierStr.Split("+"c)
                                        Dim tierVal As Integer = 0
                                        If Integer.TryParse(tierPart.Trim(), tierVal) Then tierSum += tierVal
                                    Next
                                Else
                                    Integer.TryParse(tierStr, tierSum)
                                End If

                                Dim perPallet As Integer = 0
                                If heightSum > 0 AndAlso tierSum > 0 Then perPallet = heightSum * tierSum

                                ' Splits the quantity into full pallets and a remainder. For
                                ' example, 100 pieces at 5x6 (30 per pallet) gives 3 skids of 30
                                ' and a remainder of 10, while 90 pieces gives 3 skids and no
                                ' remainder.
                                If perPallet > 0 AndAlso gQty > 0 Then
                                    piecesPerSkid = perPallet
                                    skidCount = CInt(Math.Floor(gQty / perPallet))
                                    Dim remainder As Integer = CInt(gQty Mod perPallet)
                                    totalReceivedPcs += gQty

                                    ' With both full skids and a remainder, the item takes two
                                    ' sheet rows, and the code skips the shared single-row write
                                    ' below.
                                    If remainder > 0 AndAlso skidCount > 0 Then
                                        ' Full skids row
                                        If gIdx > 0 Then
                                            ws.Rows(sourceRow).Copy()
                                            ' Shift -4121 is Excel's shift-down constant, so the
                                            ' copied row is placed here and the rows under it move
                                            ' down. Turning off CutCopyMode clears the copy
                                            ' marquee.
                                            ws.Rows(writeRow).Insert(Shift:=-4121)
                                            xlApp.CutCopyMode = False
                                            shiftedRows += 1
                                        End If
                                        If colLot > 0 Then ws.Cells(writeRow, colLot).Value = gLot
                                        If colTotalCPS > 0 Then ws.Cells(writeRow, colTotalCPS).Value = piecesPerSkid.ToString()
                                        If colSKID > 0 Then ws.Cells(writeRow, colSKID).Value = skidCount.ToString()
                                        If colQtyReceived > 0 Then ws.Cells(writeRow, colQtyReceived).Value = (skidCount * piecesPerSkid).ToString()
                                        If gIdx = 0 Then
                                            ws.Cells(writeRow, colExpected).Value = excelExpected
                                            ' The height part goes into the column found as Tier
                                            ' and the tier part into Height. The headers are
                                            ' renamed to match after the loop.
                                            If colTier > 0 Then ws.Cells(writeRow, colTier).Value = heightStr
                                            If colHeight > 0 Then ws.Cells(writeRow, colHeight).Value = tierStr
                                        Else
                                            ws.Cells(writeRow, colExpected).Value = ""
                                            ws.Cells(writeRow, colTier).Value = ""
                                            ws.Cells(writeRow, colHeight).Value = ""
                                        End If
                                        ' The group comment is written into the ED/PD column.
                                        If colDateModified > 0 Then ws.Cells(writeRow, colDateModified).Value = gComment
                                        writeRow += 1

                                        ' Remainder skid row
                                        ws.Rows(sourceRow).Copy()
                                        ws.Rows(writeRow).Insert(Shift:=-4121)
                                        xlApp.CutCopyMode = False
                                        shiftedRows += 1
                                        If colTotalCPS > 0 Then ws.Cells(writeRow, colTotalCPS).Value = remainder.ToString()
                                        If colSKID > 0 Then ws.Cells(writeRow, colSKID).Value = "1"
                                        If colQtyReceived > 0 Then ws.Cells(writeRow, colQtyReceived).Value = remainder.ToString()
                                        ws.Cells(writeRow, colExpected).Value = ""
                                        ws.Cells(writeRow, colTier).Value = ""
                                        ws.Cells(writeRow, colHeight).Value = ""
                                        If colDateModified > 0 Then ws.Cells(writeRow, colDateModified).Value = ""
                                        writeRow += 1

                                        ' Both sheet rows get a single check-list entry, and the
                                        ' mapping points at the remainder row, which is writeRow -
                                        ' 1.
                                        dtCheckList.Rows.Add(displayPro, gLot, itemCodeExcel, excelItemName, gQty, gTiHi, gSource)
                                        dtExcelMapping.Rows.Add(originalFileName, writeRow - 1, itemCodeExcel, Date.Now.ToString("MM/dd/yyyy"), gQtyStr, "", "")
                                        Continue For
                                    End If

                                    ' A quantity smaller than one pallet, for example 20 at 30 per
                                    ' pallet, gives zero full skids, so it is written as one skid
                                    ' of 20.
                                    If remainder > 0 Then
                                        piecesPerSkid = CInt(gQty)
                                        skidCount = 1
                                    End If
                                Else
                                    ' Without a usable TiHi or quantity, the whole quantity counts
                                    ' as received and is written as a single skid.
                                    totalReceivedPcs += gQty
                                End If
                            End If

                            If gIdx > 0 Then
                                ws.Rows(sourceRow).Copy()
                                ws.Rows(writeRow).Insert(Shift:=-4121)
                                xlApp.CutCopyMode = False
                                shiftedRows += 1
                            End If

                            If colLot > 0 Then ws.Cells(writeRow, colLot).Value = gLot
                            ' The pieces-per-skid cell is left unchanged when the value is zero or
                            ' less.
                            If piecesPerSkid > 0 AndAlso colTotalCPS > 0 Then ws.Cells(writeRow, colTotalCPS).Value = piecesPerSkid.ToString()
                            If colSKID > 0 Then ws.Cells(writeRow, colSKID).Value = skidCount.ToString()
                            If colQtyReceived > 0 Then ws.Cells(writeRow, colQtyReceived).Value = (piecesPerSkid * skidCount).ToString()
                            If gIdx = 0 Then
                                ws.Cells(writeRow, colExpected).Value = excelExpected
                                If colTier > 0 Then ws.Cells(writeRow, colTier).Value = heightStr
                                If colHeight > 0 Then ws.Cells(writeRow, colHeight).Value = tierStr
                            Else
                                ws.Cells(writeRow, colExpected).Value = ""
                                ws.Cells(writeRow, colTier).Value = ""
                                ws.Cells(writeRow, colHeight).Value = ""
                            End If
                            If colDateModified > 0 Then ws.Cells(writeRow, colDateModified).Value = gComment
                            writeRow += 1

                            dtCheckList.Rows.Add(displayPro, gLot, itemCodeExcel, excelItemName, gQty, gTiHi, gSource)
                            ' Mapping rows store the run date and the group quantity as text; the
                            ' Tier and Height fields are left blank.
                            dtExcelMapping.Rows.Add(originalFileName, writeRow - 1, itemCodeExcel, Date.Now.ToString("MM/dd/yyyy"), gQtyStr, "", "")
                        Next
                    Next

                    ' Swaps the two header labels to match the swapped values written above.
                    ws.Cells(4, colTier).Value = "Height"
                    ws.Cells(4, colHeight).Value = "Tier"
                    newWb.Save()
                Finally
                    If newWb IsNot Nothing Then
                        newWb.Close(False)
                        If Marshal.IsComObject(newWb) Then Marshal.ReleaseComObject(newWb)
                    End If
                End Try

                generatedFiles.Add(tempFilePath)
                simulatedPro += 1
            Next

            xlApp.Quit()
            If Marshal.IsComObject(xlApp) Then Marshal.ReleaseComObject(xlApp)
            lblStatus.Text = "Status: Simulation completed successfully!"
        Catch ex As Exception
            MsgBox("Simulation failed: " & ex.Message, MsgBoxStyle.Critical)
            lblStatus.Text = "Status: Simulation failed. See error popup."
        Finally
            DBClose()
            Me.Cursor = Cursors.Default
        End Try

        Return generatedFiles
    End Function

    ''' <summary>
    ''' Opens the schedule workbook in place and reads it without changing it. Each line from row 2
    ''' until the first blank cell in column A becomes a simulated inbound row and a "Waiting
    ''' Details..." check-list row, and no sheet is written. simulatedPro is ByRef, so the caller's
    ''' counter moves past every line used here.
    ''' </summary>
    Private Sub SimulateMasterSchedule(ByVal filePath As String, ByVal xlApp As Object, ByRef simulatedPro As Integer, ByVal actualOwner As String)
        Dim wb As Object = Nothing
        Dim ws As Object = Nothing
        Try
            wb = xlApp.Workbooks.Open(filePath)
            ws = wb.Sheets(1)

            Dim r As Integer = 2 ' Data starts at row 2
            While ws.Cells(r, 1).Value IsNot Nothing AndAlso ws.Cells(r, 1).Value.ToString().Trim() <> ""
                Dim excelPO As String = ws.Cells(r, 1).Value.ToString().Trim()
                Dim cleanPO As String = System.Text.RegularExpressions.Regex.Replace(excelPO, "[^\d]", "")
                ' Drops a trailing "00" when more digits come before it; for example, "12345600"
                ' becomes "123456", while "00" stays as it is.
                If cleanPO.EndsWith("00") AndAlso cleanPO.Length > 2 Then
                    cleanPO = cleanPO.Substring(0, cleanPO.Length - 2)
                End If

                Dim carrierNo As String = ""
                ' Column 7 holds the carrier number and column 3 the temperature.
                If ws.Cells(r, 7).Value IsNot Nothing Then
                    carrierNo = ws.Cells(r, 7).Value.ToString().Trim()
                End If

                Dim tempCol As String = ""
                If ws.Cells(r, 3).Value IsNot Nothing Then
                    tempCol = ws.Cells(r, 3).Value.ToString().Trim()
                End If

                Dim statusTempNum As String = tempCol
                ' Uses the same temperature normalisation as RunSimulation, so both kinds of row
                ' show matching status text.
                If tempCol <> "" Then
                    Dim v As String = tempCol.Trim().ToUpper()
                    If v = "FZ" OrElse v = "FROZEN" OrElse v.Contains("FZ") OrElse v.Contains("FROZEN") Then
                        statusTempNum = "FROZEN -18C ~ -20C"
                    ElseIf IsNumeric(tempCol) Then
                        Dim valNum As Double = Val(tempCol)
                        If valNum > 0 Then
                            statusTempNum = "+" & valNum.ToString("0.0") & " C"
                        ElseIf valNum < 0 Then
                            statusTempNum = valNum.ToString("0.0") & " C"
                        Else
                            statusTempNum = "0.0 C"
                        End If
                    End If
                End If

                Dim currendYear As String = Date.Now.Year.ToString()
                Dim savedFileName As String = cleanPO & ".xlsm"
                Dim blobPath As String = $"{actualOwner.Trim()}/{currendYear}/Inbound/{cleanPO}/{cleanPO}.xlsm"

                Dim tempFilePath As String = Path.Combine(Path.GetTempPath(), cleanPO & "_simulated.xlsm")

                ' Local_SimPath is left empty because no simulated copy is written for schedule
                ' lines.
                dtInbound.Rows.Add(
                    simulatedPro.ToString() & " (Simulated)",
                    actualOwner,
                    cleanPO,
                    carrierNo,
                    tempCol,
                    statusTempNum,
                    savedFileName,
                    blobPath,
                    ""
                )

                dtCheckList.Rows.Add(
                    simulatedPro.ToString() & " (Simulated)",
                    "Waiting Details...",
                    "-",
                    "-",
                    0.0,
                    "-",
                    "From Master Schedule"
                )

                r += 1
                simulatedPro += 1
            End While
        Finally
            If ws IsNot Nothing AndAlso Marshal.IsComObject(ws) Then Marshal.ReleaseComObject(ws)
            If wb IsNot Nothing Then
                wb.Close(False)
                If Marshal.IsComObject(wb) Then Marshal.ReleaseComObject(wb)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Keeps every digit character in order and converts the result to a number; for example, a
    ''' value ending in 0041 gives 41. A string with no digits returns 0.
    ''' </summary>
    Private Function GetNumberFromString(ByVal theString As String) As Long
        Dim digitsOnly As String = ""
        For Each x As Char In theString
            If IsNumeric(x) Then
                digitsOnly += x
            End If
        Next
        If digitsOnly = "" Then
            Return 0
        Else
            Return digitsOnly
        End If
    End Function

    ''' <summary>
    ''' If cells are selected but no full row is, the handler goes straight to opening. With no
    ''' selection at all, it only goes ahead when the current cell is on an existing row.
    ''' </summary>
    Private Async Sub btnOpenExcel_Click(sender As Object, e As EventArgs) Handles btnOpenExcel.Click
        If dgvInbound.SelectedRows.Count = 0 AndAlso dgvInbound.SelectedCells.Count > 0 Then
        ElseIf dgvInbound.SelectedRows.Count = 0 Then
            Dim rowIdx As Integer = -1
            If dgvInbound.CurrentCell IsNot Nothing Then
                rowIdx = dgvInbound.CurrentCell.RowIndex
            End If
            If rowIdx < 0 OrElse rowIdx >= dgvInbound.Rows.Count Then
                Exit Sub
            End If
        End If

        ' The database stays open while the awaited open call runs and is closed after it
        ' finishes.
        DBopen()
        Await Module1.OpenSimulatedExcelFromGrid(dgvInbound, dtInbound)
        DBClose()
    End Sub

    ''' <summary>
    ''' Header clicks have RowIndex -1 and are ignored; any data row opens the grid's current
    ''' selection.
    ''' </summary>
    Private Async Sub dgvInbound_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvInbound.CellDoubleClick
        If e.RowIndex >= 0 Then
            DBopen()
            Await Module1.OpenSimulatedExcelFromGrid(dgvInbound, dtInbound)
            DBClose()
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
