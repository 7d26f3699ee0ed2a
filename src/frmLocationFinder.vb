' Lets a user paste tab-separated rows into an input grid, then looks up each row's stock in the
' Inventory table and writes one summary row per input row into a result grid. Load builds both
' grids' columns and fills the owner combo from TSCustomer. The find button walks the pasted rows,
' querying by lot first and falling back to item code, optionally filtered by the owner combo's
' text. Both database handlers open the shared CONN with DBopen and close it in Finally.
Imports System.Data.SqlClient

Public Class frmLocationFinder
    ''' <summary>
    ''' Reassigned for every query in the location search, together with strSQL, so it keeps nothing
    ''' useful between rows.
    ''' </summary>
    Dim sqladapter As SqlDataAdapter
    Dim ds As New DataSet
    Dim cmd As SqlCommand
    Dim strSQL As String

    Private Sub frmLocationFinder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Grid 설정
        InitializeGrids()
        ' 오너 콤보박스 채우기
        FillOwnerCombo()
    End Sub

    ''' <summary>
    ''' Input columns follow the pasted spreadsheet's column order, because the paste handler maps
    ''' tab-separated values to cells by position.
    ''' </summary>
    Private Sub InitializeGrids()
        ' [Grid 1: 입력용]
        dgvInput.ColumnCount = 7
        dgvInput.Columns(0).Name = "ITEM NO"
        dgvInput.Columns(1).Name = "Lot #"
        dgvInput.Columns(2).Name = "Description"
        dgvInput.Columns(3).Name = "Chinese Desc."
        dgvInput.Columns(4).Name = "Unit"
        dgvInput.Columns(5).Name = "SKIP"
        dgvInput.Columns(6).Name = "Qty"
        
        dgvInput.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        
        ' [Grid 2: 결과용]
        dgvResult.ColumnCount = 9
        ' Result columns 0-5 are copied from input cells 0, 1, 2, 4, 5 and 6, so "Chinese Desc."
        ' is dropped; columns 6-8 hold the computed location, summed stock and match note.
        dgvResult.Columns(0).Name = "ITEM NO"
        dgvResult.Columns(1).Name = "Lot #"
        dgvResult.Columns(2).Name = "Description"
        dgvResult.Columns(3).Name = "Unit"
        dgvResult.Columns(4).Name = "SKIP"
        dgvResult.Columns(5).Name = "Qty"
        dgvResult.Columns(6).Name = "LOCATION"
        dgvResult.Columns(7).Name = "STOCK QTY"
        dgvResult.Columns(8).Name = "NOTE"
        
        dgvResult.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        
        ' 로케이션 컬럼 강조 (폰트 볼드, 파란색)
        dgvResult.Columns(6).DefaultCellStyle.Font = New Font("Tahoma", 9, FontStyle.Bold)
        dgvResult.Columns(6).DefaultCellStyle.ForeColor = Color.Blue
    End Sub

    Private Sub FillOwnerCombo()
        Try
            DBopen(False) ' DB 연결
            
            ' OWNER 목록 조회 (TSCustomer 테이블 사용)
            ' CType 필드에 'O'가 포함되면 소유주(Owner)
            Dim sql As String = "SELECT CCode FROM TSCustomer WHERE CType LIKE '%O%' ORDER BY CCode"
            Dim da As New SqlDataAdapter(sql, CONN)
            Dim dt As New DataTable
            da.Fill(dt)
            
            ' The combo's Text, not its SelectedValue, is what the search later uses as the owner
            ' filter.
            cmbOwner.DisplayMember = "CCode"
            cmbOwner.ValueMember = "CCode"
            cmbOwner.DataSource = dt
        Catch ex As Exception
            MsgBox("Error loading owners: " & ex.Message)
        Finally
            ' Runs on success and failure, so the connection is closed even when the owner query
            ' throws.
            DBClose()
        End Try
    End Sub

    ' [기능 1] 엑셀 붙여넣기 처리
    Private Sub dgvInput_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvInput.KeyDown
        ' Ctrl+V appends the pasted rows after any rows already in the grid.
        If e.Control AndAlso e.KeyCode = Keys.V Then
            Try
                ' 클립보드 데이터 가져오기
                Dim text As String = Clipboard.GetText()
                ' 줄바꿈 기준 분리
                Dim lines() As String = text.Replace(vbCr, "").Split(CChar(vbLf))

                For Each line As String In lines
                    If line.Trim() = "" Then Continue For
                    
                    ' 탭 문자로 컬럼 분리
                    Dim cols() As String = line.Split(CChar(vbTab))
                    
                    Dim row As New DataGridViewRow
                    row.CreateCells(dgvInput)
                    
                    ' 7개 컬럼 순서대로 매핑 (최대 7개까지)
                    For i As Integer = 0 To Math.Min(cols.Length - 1, 6)
                        row.Cells(i).Value = cols(i).Trim()
                    Next
                    
                    dgvInput.Rows.Add(row)
                Next

            Catch ex As Exception
                MsgBox("Paste Error: " & ex.Message)
            End Try
        End If
    End Sub

    ' [기능 2] 로케이션 검색
    Private Sub btnFindLocation_Click(sender As Object, e As EventArgs) Handles btnFindLocation.Click
        ' Each search replaces the previous results instead of adding to them.
        dgvResult.Rows.Clear()
        Try
        DBopen(False)

        For Each row As DataGridViewRow In dgvInput.Rows
            ' Skips the grid's blank placeholder row for new entries.
            If row.IsNewRow Then Continue For

            ' A Nothing cell becomes an empty string so the comparisons below never see Nothing.
            Dim itemNo As String = If(row.Cells(0).Value, "").ToString()
            Dim lotNo As String = If(row.Cells(1).Value, "").ToString()
            
            ' A row is skipped only when both keys are empty; if only the lot is empty, the lot
            ' query still runs and matches rows whose Lot_No is empty.
            If itemNo = "" And lotNo = "" Then Continue For

            Dim dt As New DataTable
            Dim strIdx As String = ""
            
            ' OWNER 조건 추가
            Dim ownerCondition As String = ""
            ' The filter is added only when the combo shows text, so an empty combo searches every
            ' customer.
            If cmbOwner.Text <> "" Then
                ownerCondition = " AND Customer_ID = @Owner "
            End If

            ' 1. LOT로 검색
            strSQL = "SELECT Item_Code, Lot_No, Location, Current_Qty FROM Inventory WHERE Current_Qty > 0 " & ownerCondition & "AND Lot_No = @LotNo"
            sqladapter = New SqlDataAdapter(strSQL, CONN)
            If ownerCondition <> "" Then sqladapter.SelectCommand.Parameters.AddWithValue("@Owner", cmbOwner.Text)
            sqladapter.SelectCommand.Parameters.AddWithValue("@LotNo", lotNo)
            sqladapter.Fill(dt)
            
            ' A lot match takes priority; the item-code query runs only when the lot query
            ' returned no rows.
            If dt.Rows.Count > 0 Then
                strIdx = "Matched by Lot"
            Else
                ' 2. ITEM으로 검색
                strSQL = "SELECT Item_Code, Lot_No, Location, Current_Qty FROM Inventory WHERE Current_Qty > 0 " & ownerCondition & "AND Item_Code = @ItemNo"
                sqladapter = New SqlDataAdapter(strSQL, CONN)
                If ownerCondition <> "" Then sqladapter.SelectCommand.Parameters.AddWithValue("@Owner", cmbOwner.Text)
                sqladapter.SelectCommand.Parameters.AddWithValue("@ItemNo", itemNo)
                sqladapter.Fill(dt)
                If dt.Rows.Count > 0 Then
                    strIdx = "Matched by Item Only"
                Else
                    strIdx = "NOT FOUND"
                End If
            End If

            ' 결과 처리 로직
            Dim foundLoc As String = ""
            Dim totalQty As Double = 0
            Dim locList As New List(Of String)
            
            ' The note "No Stock" overwrites the "NOT FOUND" note set above.
            If dt.Rows.Count = 0 Then
                foundLoc = "NOT FOUND"
                totalQty = 0
                strIdx = "No Stock"
            Else
                For Each r As DataRow In dt.Rows
                    ' Stock is summed across every matched row regardless of location.
                    totalQty += Convert.ToDouble(r("Current_Qty"))
                    Dim loc As String = r("Location").ToString().Trim()
                    If Not locList.Contains(loc) Then
                        locList.Add(loc)
                    End If
                Next

                ' Locations are de-duplicated after trimming, e.g. "A01", "A01 ", "B02" give two
                ' distinct values and so "Both", which is also shown for three or more locations.
                If locList.Count = 1 Then
                    foundLoc = locList(0)
                Else
                    foundLoc = "Both"
                End If
            End If
            
            ' 결과 그리드 추가
            Dim idx As Integer = dgvResult.Rows.Add(row.Cells(0).Value, row.Cells(1).Value, row.Cells(2).Value, _
                                          row.Cells(4).Value, row.Cells(5).Value, row.Cells(6).Value, _
                                          foundLoc, totalQty, strIdx)
            
            ' 색상 처리
            If foundLoc = "NOT FOUND" Then
                ' Rows with no stock are shaded pink.
                dgvResult.Rows(idx).DefaultCellStyle.BackColor = Color.MistyRose
            ElseIf foundLoc = "Both" Then
                ' Rows spread across several locations are shaded yellow, with the location text
                ' in red.
                dgvResult.Rows(idx).DefaultCellStyle.BackColor = Color.LightYellow
                dgvResult.Rows(idx).Cells(6).Style.ForeColor = Color.Red
            End If
        Next

        ' Shown once, after every input row has been processed.
        MsgBox("Search Complete!")
        Catch ex As Exception
            MsgBox("Search Error: " & ex.Message)
        Finally
            DBClose()
        End Try
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' Clears both grids without touching the database or the owner selection.
        dgvInput.Rows.Clear()
        dgvResult.Rows.Clear()
    End Sub
End Class
