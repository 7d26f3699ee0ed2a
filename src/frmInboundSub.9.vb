' Builds a per-shipment Excel workbook by copying a template to "<pro number>.xlsm" in the
' template's folder and driving Excel through late-bound COM. Values the template already holds in
' its item rows are read first and kept by item code, then those rows are cleared and rewritten
' from SQL Server. The rows come from Inventory if any row there carries the pro number, and
' otherwise from Inbound_ChkList. Each database row becomes one or two sheet rows, followed by a
' total row. The workbook is then saved, and the Excel objects are closed and released on every
' path after the workbook opens.
Imports System.Data.SqlClient
Imports Microsoft.Reporting.WinForms
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Partial Public Class frmInboundSub
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows a message box and returns early if the copy, the open or the formatting fails; the
    ''' success message only appears when all three steps finish.
    ''' </summary>
    Private Sub ExportInboundToExcel(ByVal templatePath As String, ByVal proNum As String)
        Dim filePath As String = IO.Path.GetDirectoryName(templatePath)
        ' The output sits next to the template, so a template at C:\T\in.xlsm and pro number P100
        ' give C:\T\P100.xlsm; the overwrite flag on the copy replaces any earlier export for the
        ' same pro number.
        Dim savePath As String = IO.Path.Combine(filePath, proNum & ".xlsm")

        Try
            IO.File.Copy(templatePath, savePath, True)
        Catch ex As Exception
            MsgBox("Failed to copy Excel template: " & ex.Message)
            Exit Sub
        End Try

        ' Excel must be installed for CreateObject to succeed; turning alerts off keeps Save and
        ' Close from stopping on prompts.
        Dim xlAx As Object = CreateObject("Excel.Application")
        xlAx.DisplayAlerts = False


        Dim xlWb As Object = Nothing
        Dim xlWs As Object = Nothing
        Try
            xlWb = xlAx.Workbooks.Open(savePath)
            xlWs = xlWb.Sheets(1)
        Catch ex As Exception
            MsgBox("Failed to open Excel workbook: " & ex.Message)
            ' Opening failed, so the workbook and the Excel instance are closed and released here,
            ' because the Finally block further down is never reached on this path.
            If xlWb IsNot Nothing Then
                xlWb.Close(False)
                If System.Runtime.InteropServices.Marshal.IsComObject(xlWb) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWb)
                xlWb = Nothing
            End If
            xlAx.Quit()
            If System.Runtime.InteropServices.Marshal.IsComObject(xlAx) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlAx)
            xlAx = Nothing
            Exit Sub
        End Try

        Try
            ' Maps each item code to {column D, column E, expected value} taken from the template;
            ' only the first template row for a code is kept, because of the ContainsKey check
            ' below.
            Dim itemDict As New Dictionary(Of String, Object())
            Dim row As Integer = 5
            ' Reads from row 5 downward and stops at the first blank column A or at a "TOTAL"
            ' marker, matched without regard to case.
            While CStr(xlWs.Cells(row, 1).Value) <> "" AndAlso CStr(xlWs.Cells(row, 1).Value).ToUpper() <> "TOTAL"
                Dim readCode As String = xlWs.Cells(row, 1).Value
                Dim readQty As String = xlWs.Cells(row, 4).Value
                Dim readTotalQty As String = xlWs.Cells(row, 5).Value
                Dim readExpected As String = ""
                For col As Integer = 1 To 15
                    ' Looks for the expected column by a row-4 header containing "EXPECTED" in
                    ' columns 1 to 15, and falls back to column 10 when no header matches or the
                    ' found cell is blank.
                    If CStr(xlWs.Cells(4, col).Value) <> "" AndAlso CStr(xlWs.Cells(4, col).Value).ToUpper().Contains("EXPECTED") Then
                        readExpected = xlWs.Cells(row, col).Value
                        Exit For
                    End If
                Next
                If readExpected = "" Then
                    readExpected = xlWs.Cells(row, 10).Value
                End If
                If Not itemDict.ContainsKey(readCode) Then
                    itemDict.Add(readCode, {readQty, readTotalQty, readExpected})
                End If
                row += 1
            End While
            ' Only columns A to M of rows 5 to 100 are cleared before the sheet is rewritten from
            ' row 5.
            xlWs.Range("A5:M100").ClearContents()

            ' These headers label columns J to M, which receive paintWho, the expected value, the
            ' layer text and the ti text below.
            xlWs.Cells(4, 10).Value = "Date"
            xlWs.Cells(4, 11).Value = "QTY Expected"
            xlWs.Cells(4, 12).Value = "Tier"
            xlWs.Cells(4, 13).Value = "Height"


            '2. Get data from Inventory grouped by Item_Code and Lot_No
            Dim inventoryData As New DataTable()
            ' Selects both the shape of the query result and which quantity and layer arithmetic
            ' applies to each row.
            Dim HasBeenReceived As Boolean = False
            ' Holds item codes already written, so later rows for the same code leave the
            ' expected, layer and ti cells blank.
            Dim pendingUpdateCodes As New HashSet(Of String)
            Using sqlConn As New SqlConnection(CONN.ConnectionString)
                sqlConn.Open()

                Dim isReceived As Boolean = False
                Using checkCmd As New SqlCommand("SELECT COUNT(*) FROM Inventory WHERE Receive_ID = @Pro", sqlConn)
                    checkCmd.Parameters.AddWithValue("@Pro", proNum)
                    ' Any Inventory row whose Receive_ID equals the pro number counts as received.
                    isReceived = CInt(checkCmd.ExecuteScalar()) > 0
                End Using

                'Check if PO number existed in inventoty or not, if not then get data from Inbound_ChkList 
                If isReceived Then
                    'PO Number found in inventory
                    Dim inventoryCmd As New SqlCommand("SELECT inv.Item_Code, inv.Lot_No, inv.Item_Name, inv.Qty, COUNT(*) AS SkidCount, COALESCE(chk.TiHi, '') AS TiHi, inv.Comment FROM Inventory inv LEFT JOIN Inbound_ChkList chk ON inv.Receive_ID = chk.Pronumber AND inv.Lot_No = chk.Lot_No AND inv.Item_Code = chk.Item_Code WHERE inv.Receive_ID = @Pro GROUP BY inv.Item_Code, inv.Lot_No, inv.Item_Name, inv.Qty, chk.TiHi, inv.Comment ORDER BY MIN(inv.ID)", sqlConn)
                    ' Inventory rows that are identical in item, lot, name, qty, TiHi and comment
                    ' collapse into one row, with SkidCount as the number of rows. The left join
                    ' leaves TiHi blank when there is no checklist match, and the order follows
                    ' the first inserted ID.
                    inventoryCmd.Parameters.AddWithValue("@Pro", proNum)
                    Dim inventoryAdapter As New SqlDataAdapter(inventoryCmd)
                    inventoryAdapter.Fill(inventoryData)
                    HasBeenReceived = True
                Else
                    'PO Number not found in inventory
                    Dim chkListCmd As New SqlCommand("SELECT Item_Code, Lot_No, Item_Name, Qty, TiHi, Comment FROM Inbound_ChkList WHERE Pronumber = @Pro ORDER BY ID", sqlConn)
                    ' This result has no SkidCount column, so SkidCount is only read when
                    ' HasBeenReceived is True.
                    chkListCmd.Parameters.AddWithValue("@Pro", proNum)
                    Dim chkListAdapter As New SqlDataAdapter(chkListCmd)
                    chkListAdapter.Fill(inventoryData)
                End If
            End Using
            row = 5
            Dim totalSkids As Double = 0
            Dim TotalQty As Double = 0

            For Each dr As DataRow In inventoryData.Rows
                Dim itemCode As String = dr("Item_Code").ToString()
                Dim lotNo As String = dr("Lot_No").ToString()
                Dim itemName As String = dr("Item_Name").ToString()
                ' Val reads the leading number, so blank or non-numeric text becomes 0.
                Dim qty As Double = Val(dr("Qty").ToString())
                Dim tiHi As String = dr("TiHi").ToString()
                Dim rawComment As String = dr("Comment").ToString().Trim()
                Dim paintState As String = ""
                Dim paintWho As String = ""

                'Check paint state at the beginning of comment
                If rawComment.Length >= 2 AndAlso rawComment.Contains(":") Then
                    ' A comment such as "ED: dock 3" gives paintState "ED" and paintWho "dock 3";
                    ' any other prefix, such as "XY: note", leaves paintState empty.
                    Dim ps1 As Integer = rawComment.IndexOf(":")
                    Dim psCode As String = rawComment.Substring(0, ps1).Trim().ToUpper()
                    If psCode = "ED" OrElse psCode = "PD" Then
                        paintState = psCode
                        paintWho = rawComment.Substring(ps1 + 1).Trim()
                    End If
                End If

                ' A comment without an ED or PD prefix goes whole into the paintWho column.
                If paintState = "" AndAlso rawComment <> "" Then
                    paintWho = rawComment
                End If

                Dim layer As String = ""
                Dim ti As String = ""
                Dim hi As Double = 0


                ' Parses TiHi such as "10x5" into ti "10", layer "5" and hi 50. With an adder,
                ' "10x5+3" gives hi 10*5+3 = 53 and layer "5(+3)". Without an x, hi stays 0 and
                ' layer and ti stay blank.
                If tiHi.Contains("x") Or tiHi.Contains("X") Then
                    Dim parts() As String = tiHi.Split({"x"c, "X"c}, 2)
                    If parts.Length >= 2 Then
                        Dim tiPart As String = parts(0).Trim()
                        Dim rawHiPart As String = parts(1).Trim()

                        Dim tiVal As Double = Val(tiPart)
                        If rawHiPart.Contains("+") Then
                            Dim adderSplit As String() = rawHiPart.Split("+"c)
                            Dim hiVal As Double = Val(adderSplit(0).Trim())
                            Dim addVal As Double = Val(adderSplit(1).Trim())
                            hi = (tiVal * hiVal) + addVal
                            rawHiPart = adderSplit(0).Trim() & "(+" & adderSplit(1).Trim() & ")"
                        Else
                            hi = tiVal * Val(rawHiPart)
                        End If
                        layer = rawHiPart
                        ti = tiPart
                    End If
                End If

                Dim qtyExpr As String = ""
                Dim totalQtyExpr As String = ""
                Dim aisleExpr As String = ""

                If itemDict.ContainsKey(itemCode) Then
                    qtyExpr = itemDict(itemCode)(0)
                    totalQtyExpr = itemDict(itemCode)(1)
                    aisleExpr = itemDict(itemCode)(2)
                End If

                ' A repeated item code keeps its quantities but drops the expected, layer and ti
                ' values shown on its first row.
                If pendingUpdateCodes.Contains(itemCode) Then
                    aisleExpr = ""
                    layer = ""
                    ti = ""
                End If

                ' Received rows multiply qty per group by the group count, so qty 40 with 3 skids
                ' gives 120; checklist rows use qty as is.
                Dim rowSkids As Double = 0
                If HasBeenReceived Then
                    rowSkids = qty * Val(dr("SkidCount").ToString())
                Else
                    rowSkids = qty
                End If

                totalSkids += rowSkids

                ' Each code's expected value is added at most once, because it is blanked both for
                ' repeats and after its first row.
                If Val(aisleExpr) > 0 Then
                    TotalQty += Val(aisleExpr)
                End If

                ' Only checklist rows that exceed a full pallet and are not an exact multiple are
                ' split. For example, qty 125 with hi 50 gives a row of 50 x 2 = 100 and a
                ' remainder row of 25 x 1 = 25. A qty of 100 or 30 goes to the single-row branch
                ' instead.
                If Not HasBeenReceived AndAlso hi > 0 AndAlso qty > hi AndAlso (qty Mod hi) <> 0 Then
                    Dim wholeLayers As Integer = Math.Floor(qty / hi)
                    Dim wholeQty As Double = wholeLayers * hi ' total qty full pallet
                    Dim remaining As Double = qty - wholeQty  ' qty after full pallet

                    If wholeLayers > 0 Then
                        xlWs.Cells(row, 1).Value = itemCode
                        xlWs.Cells(row, 2).Value = lotNo
                        xlWs.Cells(row, 3).Value = itemName
                        xlWs.Cells(row, 4).Value = qtyExpr
                        xlWs.Cells(row, 5).Value = totalQtyExpr
                        xlWs.Cells(row, 6).Value = hi
                        xlWs.Cells(row, 7).Value = wholeLayers
                        xlWs.Cells(row, 8).Value = wholeQty
                        xlWs.Cells(row, 9).Value = paintState
                        xlWs.Cells(row, 10).Value = paintWho
                        xlWs.Cells(row, 11).Value = aisleExpr
                        If layer <> "" Then
                            xlWs.Cells(row, 12).Value = layer
                        End If
                        If ti <> "" Then
                            xlWs.Cells(row, 13).Value = ti
                        End If

                        'Add a remaining row
                        row += 1
                        ' Blanking here keeps the expected value only on the full-pallet row; the
                        ' remainder row also leaves columns 12 and 13 empty.
                        aisleExpr = ""
                    End If

                    xlWs.Cells(row, 1).Value = itemCode
                    xlWs.Cells(row, 2).Value = lotNo
                    xlWs.Cells(row, 3).Value = itemName
                    xlWs.Cells(row, 4).Value = qtyExpr
                    xlWs.Cells(row, 5).Value = totalQtyExpr
                    xlWs.Cells(row, 6).Value = remaining
                    xlWs.Cells(row, 7).Value = 1
                    xlWs.Cells(row, 8).Value = remaining
                    xlWs.Cells(row, 9).Value = paintState
                    xlWs.Cells(row, 10).Value = paintWho
                    xlWs.Cells(row, 11).Value = If(aisleExpr <> "", aisleExpr, "")

                    row += 1
                Else
                    Dim nooflayer As Double = 0
                    ' For received rows, column F shows the per-group qty and column G shows the
                    ' group count, replacing the TiHi-derived hi.
                    If HasBeenReceived Then
                        nooflayer = Val(dr("SkidCount").ToString())
                        hi = qty
                    Else
                        If hi > 0 Then
                            ' For example, qty 30 with hi 50 floors to 0, so column G stays empty.
                            nooflayer = CInt(Math.Floor(qty / hi))
                        End If
                    End If

                    xlWs.Cells(row, 1).Value = itemCode
                    xlWs.Cells(row, 2).Value = lotNo
                    xlWs.Cells(row, 3).Value = itemName
                    xlWs.Cells(row, 4).Value = qtyExpr
                    xlWs.Cells(row, 5).Value = totalQtyExpr
                    If hi > 0 Then
                        xlWs.Cells(row, 6).Value = hi
                    End If
                    If nooflayer > 0 Then
                        xlWs.Cells(row, 7).Value = nooflayer
                    End If

                    xlWs.Cells(row, 8).Value = rowSkids
                    xlWs.Cells(row, 9).Value = paintState
                    xlWs.Cells(row, 10).Value = paintWho
                    xlWs.Cells(row, 11).Value = aisleExpr
                    If layer <> "" Then
                        xlWs.Cells(row, 12).Value = layer
                    End If
                    If ti <> "" Then
                        xlWs.Cells(row, 13).Value = ti
                    End If

                    row += 1
                End If

                If itemDict.ContainsKey(itemCode) Then
                    ' Clear the expected value so it is only written once per item
                    itemDict(itemCode)(2) = ""
                End If

                ' Marks the code as written so later rows for it are blanked as described above.
                pendingUpdateCodes.Add(itemCode)

            Next
            'Add Total section
            xlWs.Cells(row, 7).Value = "Total"
            ' The total row is written directly under the last data row and sums column H and the
            ' expected values.
            xlWs.Cells(row, 8).Value = totalSkids
            xlWs.Cells(row, 11).Value = TotalQty
            ' The workbook is saved only when every row was written; Close(False) in Finally then
            ' discards nothing new.
            xlWb.Save()
        Catch ex As Exception
            MsgBox("Error formatting Excel output: " & ex.Message)
            ' Exit Sub inside Catch still runs Finally, so Excel is closed, but the success
            ' message is skipped.
            Exit Sub
        Finally
            ' This block runs on both success and error. It closes the workbook, quits Excel, and
            ' releases the sheet, workbook and application COM references in that order, so no
            ' Excel process is held open.
            xlWb.Close(False)
            xlAx.Quit()
            If System.Runtime.InteropServices.Marshal.IsComObject(xlWs) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWs)
            If System.Runtime.InteropServices.Marshal.IsComObject(xlWb) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWb)
            If System.Runtime.InteropServices.Marshal.IsComObject(xlAx) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlAx)
            xlWs = Nothing
            xlWb = Nothing
            xlAx = Nothing
        End Try

        ' This is reached only when formatting raised no exception.
        MsgBox("Excel Export Completed Successfully! Saved as: " & savePath, MsgBoxStyle.Information, "Export Success")
    End Sub
End Class
