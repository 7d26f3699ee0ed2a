' Windows Forms screen for listing, searching, editing, saving and deleting TSCustomer rows.
' ApplyFilters fills the form-level DataSet from the search boxes and binds it to the grid. A grid
' click or a matching code in cmbOwner runs Load_Detail, which copies that row into the edit
' fields. Save and Delete build parameterized commands on Module1's shared CONN, then call
' RefreshList and btnNew_Click to reload the grid and clear the form. strSQL, sqladapter and ds
' are shared form state, and every query after Load goes through ApplyFilters, whose Finally
' closes the connection.
Imports System.Data.SqlClient

Public Class frmCustomer

    ''' <summary>
    ''' Replaced by a new adapter on each ApplyFilters run.
    ''' </summary>
    Dim sqladapter As SqlDataAdapter
    ''' <summary>
    ''' The grid's data source: ApplyFilters clears and refills it, then binds its first table to
    ''' DataGridView1.
    ''' </summary>
    Dim ds As New DataSet 'Create an instance of the DataSet
    ''' <summary>
    ''' Holds the statement text last built by Save or Delete.
    ''' </summary>
    Dim strSQL As String

    Private Sub frmCustomer_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        CheckAndAddColumns() '체크 버튼 읽어라

        ApplyCustomFormatToAllDatePickers(Me, "yyyy-MM-dd")

        ' 추가 데이터 로딩 (콤보박스) 
        Dim sqladapter As SqlDataAdapter = New SqlDataAdapter("SELECT CCode, CName FROM TSCustomer WHERE CType LIKE '%O%' ORDER BY CCode", Module1.CONN)
        Dim ds As DataSet = New DataSet
        sqladapter.Fill(ds, "CCode")

        ' 검색 콤보박스 DataSource 설정
        cmbOwner.DisplayMember = "CCode" ' 왼쪽 보이는 값
        cmbOwner.ValueMember = "CCode"  ' 오른쪽 값
        ' Binding happens before ApplyFilters fills the grid, so a TextChanged raised by the
        ' binding has no grid rows to search.
        cmbOwner.DataSource = ds.Tables(0)
        ' All search boxes are empty at load, so this loads every customer.
        ApplyFilters()
        LoadBranchList()

        '이메일 최대 글자 255
        txtEmail.MaxLength = 255
        txtEmailIn.MaxLength = 255
        txtEmailOut.MaxLength = 255

    End Sub
    Private Sub CheckAndAddColumns()
    End Sub

    ''' <summary>
    ''' Raises cmbOwner_TextChanged when it uppercases the text. It then finds the first grid row
    ''' whose first column equals the code exactly, case included, and loads that row into the
    ''' fields, replacing any unsaved edits.
    ''' </summary>
    Private Sub cmbOwner_Leave(sender As Object, e As EventArgs) Handles cmbOwner.Leave
        If cmbOwner.Text <> "" Then 'cmbOwner 공백 아니면, 
            cmbOwner.Text = UCase(cmbOwner.Text) 'cmbOwner를 대문자 변환해라. 
            Dim rcount As Integer
            For rcount = 0 To DataGridView1.RowCount - 1 Step 1
                ' The Nothing check skips cells with no value. A DBNull cell gives "" from
                ' ToString, so it never matches the non-empty code.
                If Not DataGridView1.Rows(rcount).Cells(0).Value Is Nothing AndAlso
                   DataGridView1.Rows(rcount).Cells(0).Value.ToString = cmbOwner.Text Then
                    DataGridView1.CurrentCell = DataGridView1.Rows(rcount).Cells(0)
                    Call Load_Detail(rcount)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills the txtBranch dropdown with each distinct BranchInfo location. Any error is ignored.
    ''' </summary>
    Private Sub LoadBranchList()
        Try
            ' Fill opens CONN if it is closed and returns it to its previous state, so no DBopen
            ' call is made here.
            Dim da As New SqlDataAdapter("SELECT DISTINCT Location FROM BranchInfo ORDER BY Location", CONN)
            Dim dt As New DataTable
            da.Fill(dt)

            ' Cleared only after the query succeeds, so a failed query keeps the previous items.
            txtBranch.Items.Clear()

            For Each r As DataRow In dt.Rows
                txtBranch.Items.Add(r("Location").ToString())
            Next

        Catch ex As Exception
            ' 에러 무시
        End Try
    End Sub

    ''' <summary>
    ''' Runs after a successful save or delete so the grid and the branch list show the change.
    ''' </summary>
    Private Sub RefreshList()
        ApplyFilters() ' 현재 필터 적용하여 리스트 다시 로드
        LoadBranchList()

    End Sub

    '-----------------------------
    ' 2. ApplyFilters: 입력된 조건을 쌓아 WHERE 구문 생성
    '-----------------------------
    Private Sub ApplyFilters()
        Try
            Call Module1.DBopen(False)


            Dim sql As String
            ' Each non-blank box adds one clause and one parameter, and the clauses are joined
            ' with AND. Example: CCode "AB" and City "LA" give "SELECT * FROM TSCustomer WHERE
            ' CCode LIKE @CCode AND CCity LIKE @City ORDER BY CName, CCode", with @CCode = "%AB%".
            Dim conditions As New List(Of String)
            Dim cmd As New SqlCommand()

            sql = "SELECT * FROM TSCustomer"

            ' 각 검색 필드에 값이 있을 경우 조건에 추가
            If Not String.IsNullOrWhiteSpace(txtSearchCCode.Text) Then
                conditions.Add("CCode LIKE @CCode")
                ' The percent signs on both sides make this a substring match. Any % or _ the user
                ' types also acts as a wildcard inside the value.
                cmd.Parameters.AddWithValue("@CCode", "%" & txtSearchCCode.Text & "%")
            End If

            If Not String.IsNullOrWhiteSpace(txtSearchCName.Text) Then
                conditions.Add("CName LIKE @CName")
                cmd.Parameters.AddWithValue("@CName", "%" & txtSearchCName.Text & "%")
            End If

            If Not String.IsNullOrWhiteSpace(txtSearchCType.Text) Then
                conditions.Add("CType LIKE @CType")
                cmd.Parameters.AddWithValue("@CType", "%" & txtSearchCType.Text & "%")
            End If

            If Not String.IsNullOrWhiteSpace(txtSearchAddress.Text) Then
                conditions.Add("CAddress LIKE @Address")
                cmd.Parameters.AddWithValue("@Address", "%" & txtSearchAddress.Text & "%")
            End If

            If Not String.IsNullOrWhiteSpace(txtSearchCity.Text) Then
                conditions.Add("CCity LIKE @City")
                cmd.Parameters.AddWithValue("@City", "%" & txtSearchCity.Text & "%")
            End If

            If Not String.IsNullOrWhiteSpace(txtSearchState.Text) Then
                conditions.Add("CState LIKE @State")
                cmd.Parameters.AddWithValue("@State", "%" & txtSearchState.Text & "%")
            End If

            If Not String.IsNullOrWhiteSpace(txtSearchPhone.Text) Then
                conditions.Add("CPhone LIKE @Phone")
                cmd.Parameters.AddWithValue("@Phone", "%" & txtSearchPhone.Text & "%")
            End If
            If Not String.IsNullOrWhiteSpace(txtSearchBranch.Text) Then
                conditions.Add("Branch LIKE @Branch")
                cmd.Parameters.AddWithValue("@Branch", "%" & txtSearchBranch.Text & "%")
            End If
            ' 조건이 있으면 WHERE 구문 추가
            If conditions.Count > 0 Then
                ' Runs only when at least one box has text, so no clause is left dangling.
                sql &= " WHERE " & String.Join(" AND ", conditions)
            End If

            ' ORDER BY
            sql &= " ORDER BY CName, CCode"
            cmd.CommandText = sql
            cmd.Connection = CONN

            ' 데이터 채우기
            ds.Clear()
            ' The ds.Clear above removes earlier rows so that Fill does not add to them. Fill with
            ' no table name reloads the default table, which is Tables(0).
            sqladapter = New SqlDataAdapter(cmd)
            sqladapter.Fill(ds)
            DataGridView1.DataSource = ds.Tables(0)

        Catch ex As Exception
            ' On error the grid keeps whatever rows it had. The Finally closes the connection on
            ' every path.
            MessageBox.Show("필터링 중 오류 발생: " & ex.Message)
        Finally
            Call Module1.DBClose()
        End Try
    End Sub

    '-----------------------------
    ' 3. SearchTextBox_TextChanged: 조건 변경 시 필터 재적용
    '-----------------------------
    Private Sub SearchTextBox_TextChanged(sender As Object, e As EventArgs) _
        Handles txtSearchCCode.TextChanged,
            txtSearchCName.TextChanged,
            txtSearchCType.TextChanged,
            txtSearchAddress.TextChanged,
            txtSearchCity.TextChanged,
            txtSearchState.TextChanged,
            txtSearchPhone.TextChanged,
            txtSearchBranch.TextChanged
        ' One handler serves all eight search boxes, and each keystroke runs a full query.
        ApplyFilters()
    End Sub


    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        ' RowIndex -1 is the column header, so header clicks and right-clicks load nothing.
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso e.RowIndex > -1 Then
            Load_Detail(e.RowIndex)
            ' Moves the caret to the end of the address before focusing it, so typing appends
            ' instead of replacing.
            txtAddress.Select(txtAddress.Text.Length, 0)
            txtAddress.Select()
        End If
    End Sub

    Private Sub Load_Detail(ByVal RNumber As Integer)

        ' An index outside the grid's rows, or the empty new row, leaves every field as it was.
        If RNumber >= 0 AndAlso RNumber < DataGridView1.Rows.Count AndAlso Not DataGridView1.Rows(RNumber).IsNewRow Then
            Dim row = DataGridView1.Rows(RNumber)

            ' Cells are looked up by column name outside any Try, so a missing column throws to
            ' the caller. Setting cmbOwner.Text raises cmbOwner_TextChanged, which moves the
            ' grid's current cell to the matching row.
            cmbOwner.Text = If(row.Cells("CCode").Value IsNot DBNull.Value, row.Cells("CCode").Value.ToString(), "")
            txtOwnerN.Text = If(row.Cells("CName").Value IsNot DBNull.Value, row.Cells("CName").Value.ToString(), "")
            txtAddress.Text = If(row.Cells("CAddress").Value IsNot DBNull.Value, row.Cells("CAddress").Value.ToString(), "")
            txtAddress2.Text = If(row.Cells("CAddress2").Value IsNot DBNull.Value, row.Cells("CAddress2").Value.ToString(), "")
            txtCity.Text = If(row.Cells("CCity").Value IsNot DBNull.Value, row.Cells("CCity").Value.ToString(), "")
            txtState.Text = If(row.Cells("CState").Value IsNot DBNull.Value, row.Cells("CState").Value.ToString(), "")
            txtZip.Text = If(row.Cells("CZip").Value IsNot DBNull.Value, row.Cells("CZip").Value.ToString(), "")
            txtCountry.Text = If(row.Cells("Country").Value IsNot DBNull.Value, row.Cells("Country").Value.ToString(), "")
            txtPhone.Text = If(row.Cells("CPhone").Value IsNot DBNull.Value, row.Cells("CPhone").Value.ToString(), "")
            txtPhone2.Text = If(row.Cells("CPhone2").Value IsNot DBNull.Value, row.Cells("CPhone2").Value.ToString(), "")
            txtFax.Text = If(row.Cells("CFax").Value IsNot DBNull.Value, row.Cells("CFax").Value.ToString(), "")
            txtContact.Text = If(row.Cells("CContact").Value IsNot DBNull.Value, row.Cells("CContact").Value.ToString(), "")
            txtEmail.Text = If(row.Cells("Email").Value IsNot DBNull.Value, row.Cells("Email").Value.ToString(), "")
            txtCLotCode.Text = If(row.Cells("Lot_Code").Value IsNot DBNull.Value, row.Cells("Lot_Code").Value.ToString(), "")
            txtBranch.Text = If(row.Cells("Branch").Value IsNot DBNull.Value, row.Cells("Branch").Value.ToString(), "")

            ' 이메일 미리보기 템플릿 로드
            Try
                ' If any of these six columns is missing, the Catch blanks all six, including
                ' those already set.
                txtTemplateIn.Text = If(row.Cells("EmailTemplate_In").Value IsNot DBNull.Value, row.Cells("EmailTemplate_In").Value.ToString(), "")
                txtTemplateOut.Text = If(row.Cells("EmailTemplate_Out").Value IsNot DBNull.Value, row.Cells("EmailTemplate_Out").Value.ToString(), "")
                txtSubjectIn.Text = If(row.Cells("EmailSubject_In").Value IsNot DBNull.Value, row.Cells("EmailSubject_In").Value.ToString(), "")
                txtSubjectOut.Text = If(row.Cells("EmailSubject_Out").Value IsNot DBNull.Value, row.Cells("EmailSubject_Out").Value.ToString(), "")
                txtEmailIn.Text = If(row.Cells("Email_In").Value IsNot DBNull.Value, row.Cells("Email_In").Value.ToString(), "")
                txtEmailOut.Text = If(row.Cells("Email_Out").Value IsNot DBNull.Value, row.Cells("Email_Out").Value.ToString(), "")
            Catch
                ' 이메일 템플릿 로드 실패 시 빈 문자열로 설정
                txtTemplateIn.Text = ""
                txtTemplateOut.Text = ""
                txtSubjectIn.Text = ""
                txtSubjectOut.Text = ""
                txtEmailIn.Text = ""
                txtEmailOut.Text = ""
            End Try


            ' CType으로부터 체크박스 설정
            Dim [cType] = If(row.Cells("CType").Value IsNot DBNull.Value, row.Cells("CType").Value.ToString(), "")

            ' Contains ignores letter order. Example: "OPS" checks Owner, Payor and Shipper and
            ' clears Carrier and Receiver.
            chkCarrier.Checked = [cType].Contains("C")
            chkOwner.Checked = [cType].Contains("O")
            chkPayor.Checked = [cType].Contains("P")
            chkReceiver.Checked = [cType].Contains("R")
            chkShipper.Checked = [cType].Contains("S")
            ' A NULL EOMReport unchecks the box.
            chkEOM.Checked = If(row.Cells("EOMReport").Value IsNot DBNull.Value, row.Cells("EOMReport").Value, False)
        End If


    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
        ' On success the connection stays open until RefreshList's ApplyFilters closes it. On
        ' failure the Catch closes it.
        DBopen(False)

        ' Build type string from checkboxes
        Dim [cType] As String = ""
        ' The first letter uses = and the rest use +=, so the string always rebuilds in C, O, P,
        ' R, S order. Example: Owner plus Shipper gives "OS", and no boxes gives "".
        If chkCarrier.Checked Then [cType] = "C"
        If chkOwner.Checked Then [cType] += "O"
        If chkPayor.Checked Then [cType] += "P"
        If chkReceiver.Checked Then [cType] += "R"
        If chkShipper.Checked Then [cType] += "S"

        ' Check if customer exists
        Dim checkCmd As New SqlCommand("SELECT Count(CCode) FROM TSCustomer WHERE CCode = @CCode", CONN)
        checkCmd.Parameters.AddWithValue("@CCode", cmbOwner.Text)

        ' A count above 0 means the code is present, so the row is updated. Otherwise a new row is
        ' inserted with this code.
        Dim exists As Boolean = CInt(checkCmd.ExecuteScalar()) > 0

        If exists Then
            ' Every column is rewritten from the form, so a blank field saves "" over the stored
            ' value.
            strSQL = "UPDATE TSCustomer SET CType = @CType, CName = @CName, CAddress = @CAddress, " &
                     "CAddress2 = @CAddress2, CCity=@CCity, CState = @CState, CZip = @CZip, Country = @Country, " &
                     "CPhone = @CPhone, CPhone2 = @CPhone2, CFax = @CFax, CContact = @CContact, " &
                     "Email = @Email, Lot_Code = @Lot_Code, EOMReport = @EOMReport, " &
                     "EmailTemplate_In = @TemplateIn, EmailTemplate_Out = @TemplateOut, " &
                     "EmailSubject_In = @SubjectIn, EmailSubject_Out = @SubjectOut, " &
                     "Email_In = @EmailIn, Email_Out = @EmailOut, Branch = @Branch" &
                     " WHERE CCode = @CCode"
        Else
            strSQL = "INSERT INTO TSCustomer (CCode, CType, CName, CAddress, CAddress2, CCity, CState, CZip, " &
                     "Country, CPhone, CPhone2, CFax, CContact, Email, Lot_Code, EOMReport, " &
                     "EmailTemplate_In, EmailTemplate_Out, EmailSubject_In, EmailSubject_Out, Email_In, Email_Out, Branch) " &
                     " VALUES (@CCode, @CType, @CName, @CAddress, @CAddress2, @CCity, @CState, @CZip, " &
                     "@Country, @CPhone, @CPhone2, @CFax, @CContact, @Email, @Lot_Code, @EOMReport, " &
                     "@TemplateIn, @TemplateOut, @SubjectIn, @SubjectOut, @EmailIn, @EmailOut, @Branch)"
        End If

        ' The same parameters serve both statements. In the UPDATE, @CCode is used only in the
        ' WHERE clause.
        Dim sqlcom As New SqlCommand(strSQL, CONN)

        ' Common parameters
        sqlcom.Parameters.AddWithValue("@CCode", cmbOwner.Text)
        sqlcom.Parameters.AddWithValue("@CType", [cType])
        sqlcom.Parameters.AddWithValue("@CName", txtOwnerN.Text)
        sqlcom.Parameters.AddWithValue("@CAddress", txtAddress.Text)
        sqlcom.Parameters.AddWithValue("@CAddress2", txtAddress2.Text)
        sqlcom.Parameters.AddWithValue("@CCity", txtCity.Text)
        sqlcom.Parameters.AddWithValue("@CState", txtState.Text)
        sqlcom.Parameters.AddWithValue("@CZip", txtZip.Text)
        sqlcom.Parameters.AddWithValue("@Country", txtCountry.Text)
        sqlcom.Parameters.AddWithValue("@CPhone", txtPhone.Text)
        sqlcom.Parameters.AddWithValue("@CPhone2", txtPhone2.Text)
        sqlcom.Parameters.AddWithValue("@CFax", txtFax.Text)
        sqlcom.Parameters.AddWithValue("@CContact", txtContact.Text)
        sqlcom.Parameters.AddWithValue("@Email", txtEmail.Text)
        sqlcom.Parameters.AddWithValue("@Lot_Code", txtCLotCode.Text)
        ' The checkbox is stored as 1 or 0.
        sqlcom.Parameters.AddWithValue("@EOMReport", If(chkEOM.Checked, 1, 0))
        sqlcom.Parameters.AddWithValue("@TemplateIn", txtTemplateIn.Text)
        sqlcom.Parameters.AddWithValue("@TemplateOut", txtTemplateOut.Text)
        sqlcom.Parameters.AddWithValue("@SubjectIn", txtSubjectIn.Text)
        sqlcom.Parameters.AddWithValue("@SubjectOut", txtSubjectOut.Text)
        sqlcom.Parameters.AddWithValue("@EmailIn", txtEmailIn.Text)
        sqlcom.Parameters.AddWithValue("@EmailOut", txtEmailOut.Text)
        sqlcom.Parameters.AddWithValue("@Branch", txtBranch.Text)

        sqlcom.ExecuteNonQuery()
        Catch ex As Exception
            ' The fields are kept so the user can correct them and retry. RefreshList is skipped,
            ' so the connection is closed here.
            MessageBox.Show("저장 중 오류 발생: " & ex.Message)
            Call Module1.DBClose()
            Exit Sub
        End Try
        ' Reloads the grid and branch list, which also closes the connection, then clears the form
        ' for the next entry.
        RefreshList()   '목록 새로고침

        Call btnNew_Click(sender, e)

    End Sub

    ''' <summary>
    ''' On every change to the code, scans all grid rows and makes each exact match the current cell
    ''' in turn. With duplicates, the last one stays selected. The detail fields are not loaded
    ''' here.
    ''' </summary>
    Private Sub cmbOwner_TextChanged(sender As Object, e As EventArgs) Handles cmbOwner.TextChanged
        Dim rcount As Integer
        Dim st As Integer = 0

        For rcount = 0 To DataGridView1.RowCount - 1 Step 1
            If Not DataGridView1.Rows(rcount).Cells(0).Value Is Nothing AndAlso _
                DataGridView1.Rows(rcount).Cells(0).Value.ToString = cmbOwner.Text Then
                DataGridView1.CurrentCell = DataGridView1.Rows(rcount).Cells(0)
                st = 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns every edit field and checkbox to empty, so the next Save inserts unless the new code
    ''' already exists.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        ' 텍스트 박스 초기화
        cmbOwner.Text = ""
        txtOwnerN.Text = ""
        txtAddress.Text = ""
        txtAddress2.Text = ""
        txtCity.Text = ""
        txtState.Text = ""
        txtZip.Text = ""
        txtCountry.Text = ""
        txtPhone.Text = ""
        txtPhone2.Text = ""
        txtFax.Text = ""
        txtContact.Text = ""
        txtEmail.Text = ""
        txtCLotCode.Text = ""
        txtBranch.Text = ""

        ' 이메일 미리보기 템플릿 텍스트박스 초기화
        txtTemplateIn.Text = ""
        txtTemplateOut.Text = ""
        txtSubjectIn.Text = ""
        txtSubjectOut.Text = ""
        txtEmailIn.Text = ""
        txtEmailOut.Text = ""

        ' 체크박스 모두 해제
        chkCarrier.Checked = False
        chkOwner.Checked = False
        chkPayor.Checked = False
        chkReceiver.Checked = False
        chkShipper.Checked = False
        chkEOM.Checked = False
        ' 입력 포커스 설정 (첫 입력란에 커서 위치)
        cmbOwner.Select()
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        ' Button2 makes No the default, so pressing Enter cancels.
        Dim Reply As DialogResult = MessageBox.Show("ARE YOU SURE YOU WANT TO DELETE DATA? " & cmbOwner.Text, "CUSTOMER DELETE", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        If Reply = Windows.Forms.DialogResult.Yes Then

            Try
            Call Module1.DBopen(False)

            strSQL = "DELETE FROM TSCustomer WHERE CCode = @CCode"

            Dim sqlcom As New SqlCommand(strSQL, CONN)

            ' Deletes by the combo's current text. A code with no row affects nothing and raises
            ' no error.
            sqlcom.Parameters.AddWithValue("@CCode", cmbOwner.Text)

            sqlcom.ExecuteNonQuery()
            Catch ex As Exception
                ' On failure the connection is closed here, because RefreshList is skipped.
                MessageBox.Show("삭제 중 오류 발생: " & ex.Message)
                Call Module1.DBClose()
                Exit Sub
            End Try
            ' Reloads the list, which closes the connection, then blanks the form.
            RefreshList()   '목록 새로고침
            Call btnNew_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' With MaxLength set to 255 at load, the text turns red only when the field is full. Example:
    ''' 254 characters stay black and 255 turn red.
    ''' </summary>
    Private Sub EmailFields_TextChanged(sender As Object, e As EventArgs) Handles txtEmail.TextChanged, txtEmailIn.TextChanged, txtEmailOut.TextChanged
        Dim txt As TextBox = DirectCast(sender, TextBox)
        If txt.Text.Length >= 255 Then
            txt.ForeColor = Color.Red
        Else
            txt.ForeColor = Color.Black
        End If
    End Sub

End Class
