' Lists online orders fetched as JSON through ApiClient and lets the user import selected ones
' into the local Shipping and Ship_Item tables, remove them, view completed ones, or export the
' grid to Excel. Load styles the grid, creates the client and fills the grid with the "1" list;
' Import, Delete and Completed all end by calling the same refresh. Import copies the selected
' cells into parallel arrays, opens CONN, and then works through one order at a time. For each
' order it confirms the order is active, inserts a Shipping row, copies its items and deactivates
' the order. The fields strSQL, cmd and sqladapter are shared scratch objects that each SQL step
' overwrites before use.
Imports Newtonsoft.Json
Imports System.Data.SqlClient

Public Class frmEOrder
    Dim strSQL As String
    Dim sqladapter As SqlDataAdapter
    Dim cmd As SqlCommand
    Dim inRowNUM As Integer
    ''' <summary>
    ''' Guards the body of frmEOrder_Load so grid setup, client creation and the first fetch run
    ''' only on the first Load event.
    ''' </summary>
    Dim loaded As Boolean = False

    ' API 백엔드 연동을 위한 ApiClient
    Private apiClient As ApiClient

    ''' <summary>
    ''' If ApiClient cannot be built, apiClient stays Nothing. Every later call through it then
    ''' throws NullReferenceException, which RefreshGrid reports and Import treats as an API
    ''' failure.
    ''' </summary>
    Private Sub frmEOrder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If loaded = False Then
            ConfigureDataGridView()
            ' API 클라이언트 초기화
            Try
                apiClient = New ApiClient()
            Catch ex As Exception
                ErrorLog("EORDER apiClient init", ex.ToString())
                MessageBox.Show("서버 연결에 실패했습니다: " & ex.Message, "연결 오류", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            ' The refresh is started without Await, so loaded becomes True and Load returns while
            ' the fetch may still be running.
            RefreshGRID()
            loaded = True
        End If
    End Sub

    Private Sub ConfigureDataGridView()
        With DataGridView1
            .BackgroundColor = Color.White
            .BorderStyle = BorderStyle.Fixed3D
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.SelectionForeColor = Color.White
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(0, 0, 128)
            .DefaultCellStyle.Font = New System.Drawing.Font(
                "Microsoft Sans Serif", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(
                "Microsoft Sans Serif", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            .EnableHeadersVisualStyles = True
            .ColumnHeadersDefaultCellStyle.BackColor = Color.LightGray
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.SelectionBackColor = Color.White
            .ColumnHeadersDefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(
                "Microsoft Sans Serif", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True
        End With
    End Sub

    ''' <summary>
    ''' VB names are case-insensitive, so this overload and RefreshGrid(newable) share one name. The
    ''' parameterless form always asks for the "1" list.
    ''' </summary>
    Private Async Function RefreshGRID() As Task
        Await RefreshGRID("1")
    End Function

    ''' <summary>
    ''' The newable string goes to GetOnOrderDataAsync unchanged. Load, Import and Delete pass "1"
    ''' and the Completed button passes "0".
    ''' </summary>
    Private Async Function RefreshGrid(newable As String) As Task
        Try
            If lblStatus IsNot Nothing Then
                lblStatus.Text = "Loading data from API..."
                lblStatus.ForeColor = Color.DarkBlue
                ' Update repaints the label at once so the loading text shows before the Await
                ' hands control back to the UI loop.
                lblStatus.Update() ' Refresh UI to show status
            End If

            ' 1. API에서 데이터 가져오기
            Dim jsonResponse As String = Await apiClient.GetOnOrderDataAsync(newable)

            ' On an empty or null response the method returns early, so the grid keeps whatever
            ' DataSource it had before.
            If String.IsNullOrEmpty(jsonResponse) Then
                If lblStatus IsNot Nothing Then
                    lblStatus.Text = "Error: Failed to retrieve data from API (empty response)."
                    lblStatus.ForeColor = Color.Red
                End If
                MessageBox.Show("API에서 데이터를 가져오는 데 실패했습니다. (응답 없음)", "API 오류", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            ' 2. JSON 문자열을 DataTable로 변환
            Dim dtOrders As DataTable = JsonConvert.DeserializeObject(Of DataTable)(jsonResponse)
            ' 3. DataGridView에 데이터 바인딩
            DataGridView1.DataSource = dtOrders

            If lblStatus IsNot Nothing Then
                ' For example, a response holding 12 objects gives the text "Successfully loaded
                ' 12 orders from API."
                lblStatus.Text = $"Successfully loaded {dtOrders.Rows.Count} orders from API."
                lblStatus.ForeColor = Color.DarkGreen
            End If

        Catch ex As Exception
            If lblStatus IsNot Nothing Then
                lblStatus.Text = "Error: " & ex.Message
                lblStatus.ForeColor = Color.Red
            End If
            ErrorLog("EORDER RefreshGrid (API) -", ex.ToString())
            MessageBox.Show("데이터를 로드하는 중 오류가 발생했습니다: " & ex.Message, "오류", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Each selected order goes through three steps: an active check with a local fallback, a
    ''' Shipping insert that returns its identity, and an item copy followed by deactivation. The
    ''' counter i indexes the parallel arrays, so every path through the loop must advance it
    ''' exactly once.
    ''' </summary>
    Private Async Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            MessageBox.Show("선택된 주문이 없습니다.", "알림", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' ⚠️ [최적화 1] SelectedRows를 먼저 배열로 복사 (Row 객체 재액세스 방지)
        Dim selectedRowsCount As Integer = DataGridView1.SelectedRows.Count
        ' The bound is count minus one, so 3 selected rows give slots 0 to 2, one slot per row in
        ' SelectedRows enumeration order.
        Dim arrOrderID(selectedRowsCount - 1) As Object
        Dim arrOWNER(selectedRowsCount - 1) As Object
        Dim arrPONum(selectedRowsCount - 1) As Object
        Dim arrShipDate(selectedRowsCount - 1) As Object
        Dim arrCarrierNo(selectedRowsCount - 1) As Object
        Dim arrShipperNo(selectedRowsCount - 1) As Object
        Dim arrCR(selectedRowsCount - 1) As Object
        Dim arrDest(selectedRowsCount - 1) As Object
        Dim arrC_NAME(selectedRowsCount - 1) As Object
        Dim arrC_ADDR(selectedRowsCount - 1) As Object
        Dim arrC_CITY(selectedRowsCount - 1) As Object
        Dim arrC_STATE(selectedRowsCount - 1) As Object
        Dim arrC_PHONE(selectedRowsCount - 1) As Object
        Dim arrC_EMAIL(selectedRowsCount - 1) As Object
        Dim arrCOMMENT(selectedRowsCount - 1) As Object
        Dim arrINSERTEDAT(selectedRowsCount - 1) As Object

        ' ⚠️ [최적화 2] For Each 루프 전에 모든 값을 미리 복사
        Dim i As Integer = 0
        For Each DR As DataGridViewRow In DataGridView1.SelectedRows
            arrOrderID(i) = DR.Cells("OrderID").Value
            arrOWNER(i) = DR.Cells("Owner").Value
            arrPONum(i) = DR.Cells("PONumber").Value
            arrShipDate(i) = DR.Cells("Ship_Date").Value
            arrCarrierNo(i) = DR.Cells("Carrier_No").Value
            arrShipperNo(i) = DR.Cells("Shipper_No").Value
            arrCR(i) = DR.Cells("Carrier").Value
            arrDest(i) = DR.Cells("Destination").Value
            arrC_NAME(i) = DR.Cells("C_Name").Value
            arrC_ADDR(i) = DR.Cells("C_Address").Value
            arrC_CITY(i) = DR.Cells("C_City").Value
            arrC_STATE(i) = DR.Cells("C_State").Value
            arrC_PHONE(i) = DR.Cells("C_Phone").Value
            arrC_EMAIL(i) = DR.Cells("C_Email").Value
            arrCOMMENT(i) = DR.Cells("Comment").Value
            arrINSERTEDAT(i) = DR.Cells("InsertedAt").Value
            i += 1
        Next
        ' DB 연결
        DBopen(False)

        i = 0
        For Each OrderID As String In arrOrderID
            ' The same index i reads the order ID, so arrOrderID(i) and the loop's current element
            ' refer to the same order.
            Dim intOrderID As Integer = arrOrderID(i)
            Dim isActive As Boolean = False

            ' 1. API를 통해 활성 상태인지 확인
            Dim usedApi As Boolean = False
            Try
                isActive = Await apiClient.GetOnOrderStatusAsync(intOrderID)

                ' A False answer from the API is not final. The local OnOrder row can still mark
                ' the order active, and in that case the rest of the order is processed from local
                ' data.
                If Not isActive Then
                    ' API가 비활성이라 했지만 로컬 DB엔 활성일 수 있음 (Sync 문제 해결용)
                    strSQL = "SELECT Active FROM OnOrder WHERE OrderID = " & intOrderID
                    cmd = New SqlCommand(strSQL, CONN)
                    Dim res = cmd.ExecuteScalar()
                    ' ExecuteScalar returns Nothing when no OnOrder row has this ID, and that case
                    ' leaves isActive False.
                    If res IsNot Nothing AndAlso Convert.ToBoolean(res) Then
                        isActive = True
                        usedApi = True
                    End If
                End If

            Catch ex As Exception
                ' API 실패 시 로컬 DB 확인
                ErrorLog("EORDER IMPORT - API Check Failed, Trying Local", ex.Message)

                ' Any API exception, including a missing client, falls back to this same local
                ' lookup.
                strSQL = "SELECT Active FROM OnOrder WHERE OrderID = " & intOrderID
                cmd = New SqlCommand(strSQL, CONN)
                Dim res = cmd.ExecuteScalar()
                If res IsNot Nothing AndAlso Convert.ToBoolean(res) Then
                    isActive = True
                    usedApi = True
                End If
            End Try

            If Not isActive Then
                MessageBox.Show($"OrderID: {intOrderID} is not active (checked API & Local). Skipping.", "Import Skipped", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Skipped orders must still advance i, or every later order would read the
                ' previous order's array values.
                i += 1
                Continue For
            End If

            ' 2. Shipping 테이블 Insert (로컬 DB)
            strSql = "INSERT INTO Shipping (Owner, Consignee, Ship_Date, Carrier, Payor, Destination, Release_Num, Order_Date, PONumber, Cross_Dock, Enter_by, "
            strSql += "C_Name, C_Address, C_City, C_State, C_Phone, C_Email, "
            strSql += "Status, Carrier_No, Owner_No, Sales_No, Payment, Pickdate, Comments, Temperature, Last_Modby, Last_Mod, NofRpallet, NofCpallet)  "
            strSql += "VALUES (@Owner, @Consignee, @Ship_Date, @Carrier, @Payor, @Destination, @Release_Num, @Order_Date, @PONumber, @Cross_Dock, @Enter_by, "
            strSql += "@C_Name, @C_Address, @C_City, @C_State, @C_Phone, @C_Email, "
            strSql += "@Status, @Carrier_No, @Owner_No, @Sales_No, @Payment, @Pickdate, @Comments, @Temperature, @Last_Modby, @Last_Mod, @NofRpallet, @NofCpallet)"
            strSql += "; SELECT SCOPE_IDENTITY()" ' 생성된 Pronumber 반환

            cmd = New SqlCommand(strSql, CONN)
            cmd.CommandType = CommandType.Text

            ' 파라미터 설정 (로컬 INSERT)
            cmd.Parameters.Add("@Owner", SqlDbType.NVarChar, 50).Value = arrOWNER(i)
            ' The Consignee, Carrier and Payor parameters all take the same Owner cell value as
            ' @Owner.
            cmd.Parameters.Add("@Consignee", SqlDbType.NVarChar, 50).Value = arrOWNER(i)
            cmd.Parameters.Add("@Ship_Date", SqlDbType.SmallDateTime).Value = arrShipDate(i)
            cmd.Parameters.Add("@Carrier", SqlDbType.NVarChar, 50).Value = arrOWNER(i)
            cmd.Parameters.Add("@Payor", SqlDbType.NVarChar, 50).Value = arrOWNER(i)
            cmd.Parameters.Add("@Destination", SqlDbType.NVarChar, 50).Value = arrDest(i).ToString
            ' The Release_Num is the grid's OrderID with a prefix, so order 1234 becomes
            ' "ONLINE-1234".
            cmd.Parameters.Add("@Release_Num", SqlDbType.NVarChar, 50).Value = "ONLINE-" & arrOrderID(i)
            cmd.Parameters.Add("@Order_Date", SqlDbType.SmallDateTime).Value = arrINSERTEDAT(i)
            cmd.Parameters.Add("@PONumber", SqlDbType.NVarChar, 50).Value = arrPONum(i).ToString
            cmd.Parameters.Add("@Cross_Dock", SqlDbType.Bit).Value = 0
            cmd.Parameters.Add("@Enter_by", SqlDbType.NVarChar, 50).Value = Username
            cmd.Parameters.Add("@C_Name", SqlDbType.NVarChar, 50).Value = arrC_NAME(i).ToString
            cmd.Parameters.Add("@C_Address", SqlDbType.NVarChar, 50).Value = arrC_ADDR(i).ToString
            cmd.Parameters.Add("@C_City", SqlDbType.NVarChar, 50).Value = arrC_CITY(i).ToString
            cmd.Parameters.Add("@C_State", SqlDbType.NVarChar, 50).Value = arrC_STATE(i).ToString
            cmd.Parameters.Add("@C_Phone", SqlDbType.NVarChar, 50).Value = arrC_PHONE(i).ToString
            cmd.Parameters.Add("@C_Email", SqlDbType.NVarChar, 50).Value = arrC_EMAIL(i).ToString
            cmd.Parameters.Add("@Status", SqlDbType.NVarChar, 50).Value = "E-Order"
            cmd.Parameters.Add("@Carrier_No", SqlDbType.NVarChar, 50).Value = arrCarrierNo(i).ToString
            cmd.Parameters.Add("@Owner_No", SqlDbType.NVarChar, 50).Value = arrShipperNo(i).ToString
            cmd.Parameters.Add("@Sales_No", SqlDbType.NVarChar, 50).Value = ""
            cmd.Parameters.Add("@Payment", SqlDbType.NVarChar, 50).Value = ""
            ' Pickdate is filled from the same Ship_Date cell as @Ship_Date.
            cmd.Parameters.Add("@Pickdate", SqlDbType.SmallDateTime).Value = arrShipDate(i)
            cmd.Parameters.Add("@Temperature", SqlDbType.NVarChar, 50).Value = ""
            cmd.Parameters.Add("@Comments", SqlDbType.NVarChar, 500).Value = arrCOMMENT(i).ToString
            cmd.Parameters.Add("@Last_Modby", SqlDbType.NVarChar, 50).Value = Username
            cmd.Parameters.Add("@Last_Mod", SqlDbType.SmallDateTime).Value = Now()
            cmd.Parameters.Add("@NofRpallet", SqlDbType.Int).Value = 0
            cmd.Parameters.Add("@NofCpallet", SqlDbType.Int).Value = 0

            ' ⚠️ [최적화 3] SCOPE_IDENTITY()로 직접 생성된 Pronumber 반환받기
            Dim pronumber As Integer = CInt(cmd.ExecuteScalar())

            ' 로그 남기기
            Call User_History(0, "EOrder", "OUTBOUND INSERT Local/Hybrid", 0, pronumber)

            ' 3. 아이템 정보 전송
            ' EOrderItem 조회 -> shipping_item 입력
            Dim dtItemsImport As New DataTable

            ' 아이템 데이터 가져오기 (API 우선, 실패 시 로컬)
            Try
                Dim jsonItems As String = ""
                ' Items come from the API when the API confirmed the order (usedApi not set); an
                ' order confirmed by the local OnOrder row, or an empty answer, reads the local table.
                If Not usedApi Then
                    ' jsonItems starts as "", so when the API call is skipped the empty-string
                    ' test below sends control to the local table.
                    jsonItems = Await apiClient.GetOnOrderItemDataAsync(intOrderID)
                End If

                If Not String.IsNullOrEmpty(jsonItems) Then
                    dtItemsImport = JsonConvert.DeserializeObject(Of DataTable)(jsonItems)
                Else
                    ' API 실패 시 로컬 DB 폴백
                    strSql = "SELECT QTY AS Qty_Order, Item_Code AS Item_Number, Lot_Num AS Lot_Number FROM OnOrder_Item WHERE OrderID = " & intOrderID
                    sqladapter = New SqlDataAdapter(strSql, CONN)
                    sqladapter.Fill(dtItemsImport)
                End If
            Catch ex As Exception
                ' A failure here is only logged. dtItemsImport stays empty, and the warning below
                ' fires while the Shipping row already exists.
                ErrorLog("EORDER IMPORT - Item Fetch Failed", ex.ToString())
            End Try

            ' Each item row becomes one Ship_Item row with QTY 0 and Pallets 1, keyed to the new
            ' pronumber and owned by this order's Owner value.
            If dtItemsImport.Rows.Count > 0 Then
                For Each itemRow As DataRow In dtItemsImport.Rows
                    strSql = "INSERT INTO Ship_Item (Pronumber, Inventory_ID, Owner, QTY_ORDER, QTY, Item_Code, Lot_Num, Lot_Ext, Pallets, Enter_By, TimeStamp, Last_ModBy, Last_Mod)"
                    strSql += "VALUES (@Pronumber, @Inventory_ID, @Owner, @QTY_ORDER, @QTY, @Item_Code, @Lot_Num, @Lot_Ext, @Pallets, @Enter_By, @TimeStamp, @Last_ModBy, @Last_Mod)"

                    ' strSQL here is the same variable that was just assigned as strSql.
                    cmd = New SqlCommand(strSQL, CONN)
                    cmd.CommandType = CommandType.Text

                    cmd.Parameters.Add("@Pronumber", SqlDbType.Int).Value = pronumber
                    cmd.Parameters.Add("@Inventory_ID", SqlDbType.Int).Value = 0
                    cmd.Parameters.Add("@Owner", SqlDbType.NVarChar, 50).Value = arrOWNER(i)
                    cmd.Parameters.Add("@Qty_Order", SqlDbType.Float).Value = itemRow.Item("Qty_Order")
                    cmd.Parameters.Add("@Qty", SqlDbType.Float).Value = 0
                    cmd.Parameters.Add("@Item_Code", SqlDbType.NVarChar, 50).Value = itemRow.Item("Item_Number")
                    cmd.Parameters.Add("@Lot_Num", SqlDbType.NVarChar, 50).Value = itemRow.Item("Lot_Number")
                    cmd.Parameters.Add("@Lot_Ext", SqlDbType.NVarChar, 50).Value = ""
                    cmd.Parameters.Add("@Pallets", SqlDbType.Float).Value = 1
                    cmd.Parameters.Add("@Enter_By", SqlDbType.NVarChar, 50).Value = Username
                    cmd.Parameters.Add("@TimeStamp", SqlDbType.SmallDateTime).Value = Now()
                    cmd.Parameters.Add("@Last_ModBy", SqlDbType.NVarChar, 50).Value = Username
                    cmd.Parameters.Add("@Last_Mod", SqlDbType.SmallDateTime).Value = Now()
                    cmd.ExecuteNonQuery()
                Next
            Else
                ' The order still goes on to be deactivated below even though no items were
                ' copied.
                MessageBox.Show("아이템 정보를 불러오지 못했습니다. (OrderID: " & intOrderID & ")", "경고", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' 4. OnOrder 상태 업데이트
            Dim idList As New List(Of Integer)
            idList.Add(intOrderID)
            Dim appliedToOnlineServer As Boolean = False

            ' --- 온라인 서버(API) 업데이트 시도 ---
            If Not usedApi Then
                ' This is the same status call btnDelete_Click makes, but here the second argument
                ' is False and the list holds only this one order.
                appliedToOnlineServer = Await apiClient.UpdateOnOrderStatusAsync(idList, False)
            End If

            ' --- 온라인 업데이트가 되지 않은 경우에만 로컬 DB 작업 수행 (폴백) ---
            If appliedToOnlineServer = False Then
                Try
                    strSQL = "UPDATE OnOrder SET Active = 0 WHERE OrderID = " & intOrderID
                    cmd = New SqlCommand(strSQL, CONN)
                    cmd.ExecuteNonQuery()
                    appliedToOnlineServer = True
                    ' The history text records which path deactivated the order, LOCAL here and
                    ' API in the Else branch.
                    Call User_History(0, "EORDER", "IMPORT (LOCAL)-" & arrOrderID(i), 0, 0)
                Catch ex As Exception
                    ErrorLog("EORDER IMPORT - Status Update Failed", ex.Message)
                End Try
            Else
                Call User_History(0, "EORDER", "IMPORT (API)-" & arrOrderID(i), 0, 0)
            End If
            i += 1
        Next

        ' Refreshes with the "1" list so the grid shows the state after the imports.
        Await RefreshGRID("1") ' DB 변경 후 UI 갱신
        MessageBox.Show("Import Complete.")
    End Sub

    ''' <summary>
    ''' Only the status call with True is made for every selected ID at once. There is no local
    ''' fallback, and the grid is refreshed whether or not the call succeeds.
    ''' </summary>
    Private Async Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Button2 makes No the default answer, so pressing Enter does not delete anything.
        Dim resMsg As DialogResult = MessageBox.Show(
            "ARE YOU SURE YOU WANT TO REMOVE " & DataGridView1.Rows.GetRowCount(DataGridViewElementStates.Selected) & " DATA?",
            "MULTI DELETE",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Exclamation,
            MessageBoxDefaultButton.Button2)

        If resMsg = DialogResult.Yes Then
            ' ⚠️ [최적화 2] SelectedRows 수집 최적화
            Dim idsToUpdate As New List(Of Integer)
            Dim selectedCount As Integer = 0

            ' SelectedRows 객체를 메모리에 복사 (Row 객체 재액세스 방지)
            For Each DR As DataGridViewRow In DataGridView1.SelectedRows
                ' CInt throws if an OrderID cell is empty or not numeric, and that happens before
                ' any API call is made.
                idsToUpdate.Add(CInt(DR.Cells("OrderID").Value))
                selectedCount += 1
            Next

            If idsToUpdate.Count = 0 Then
                Exit Sub
            End If

            ' 1. API 업데이트
            Dim isApiUpdateSuccess As Boolean = Await apiClient.UpdateOnOrderStatusAsync(idsToUpdate, True)

            ' 2. 로그 기록 (API 성공 시)
            If isApiUpdateSuccess Then
                ' One history entry is written for each removed ID, for example "DELETE
                ' (API)-1234".
                For Each id In idsToUpdate
                    Call User_History(0, "EORDER", "DELETE (API)-" & id, 0, 0)
                Next
            Else
                ErrorLog("EORDER DELETE - API Update Failed", "Failed to update OrderIDs.")
                MessageBox.Show("Failed to delete orders via API. Please check logs.", "API Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            ' 3. UI 갱신
            Await RefreshGRID("1")
        End If
    End Sub

    Private Async Sub btnCompleted_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompleted.Click
        ' Fills the grid with the "0" list, which stays shown until another action refreshes with
        ' "1".
        Await RefreshGRID("0")
    End Sub

    Private Sub btnCreateExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCreateExcel.Click
        ' ExcelBuilder is only called when the grid has at least one row.
        If DataGridView1.RowCount = 0 Then Exit Sub Else ExcelBuilder(0, DataGridView1)
    End Sub

    Private Sub btnHybridTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHybridTest.Click
        ' The splash screen stays visible while ExcelOpen fills a new, empty DataTable, and it is
        ' hidden once the call returns.
        SplashScreen.Show()
        Dim dt As New System.Data.DataTable
        ExcelOpen(dt)
        SplashScreen.Hide()
    End Sub

End Class
