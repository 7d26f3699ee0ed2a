' Stand-in for Excel automation: CreateObject("Excel.Application") finds the class below by its ProgId (there is
' no COM here), and the late-bound calls TelroTro makes on it are worked through ClosedXML on the .xlsx/.xlsm files.
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel

Namespace ExcelStandIn
    <ProgId("Excel.Application"), ComVisible(True)>
    Public Class Application
        Friend CopiedRow As Range
        Public ReadOnly Property Workbooks As Workbooks
        Public Property DisplayAlerts As Boolean = True
        Private _visible As Boolean

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        ' Showing Excel: each open workbook is saved (a new one to the temp folder) and opened in the desktop's
        ' spreadsheet program, if there is one.
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If Not value Then Return
                For Each wb In Workbooks.Open_
                    If wb.FullName = "" Then wb.FullName = IO.Path.Combine(IO.Path.GetTempPath(), "Book" & Date.Now.ToString("yyyyMMddHHmmss") & ".xlsx")
                    wb.Save()
                    Try
                        Process.Start(wb.FullName)
                    Catch ex As Exception
                        Trace.WriteLine("Excel stand-in: cannot open " & wb.FullName & ": " & ex.Message)
                    End Try
                Next
            End Set
        End Property

        ' False clears the copied row.
        Public Property CutCopyMode As Object
            Get
                Return CopiedRow IsNot Nothing
            End Get
            Set(value As Object)
                If Not CBool(value) Then CopiedRow = Nothing
            End Set
        End Property

        ' Closes every workbook without saving.
        Public Sub Quit()
            For Each wb In Workbooks.Open_.ToList()
                wb.Close(False)
            Next
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Open_ As New List(Of Workbook)
        Private ReadOnly _app As Application
        Friend Sub New(app As Application)
            _app = app
        End Sub

        Public Function Add() As Workbook
            Dim x As New XLWorkbook()
            x.AddWorksheet("Sheet1")
            Dim wb As New Workbook(_app, x, "")
            Open_.Add(wb)
            Return wb
        End Function

        Public Function Open(Filename As String) As Workbook
            Dim wb As New Workbook(_app, New XLWorkbook(Filename), IO.Path.GetFullPath(Filename))
            Open_.Add(wb)
            Return wb
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly App As Application
        Friend X As XLWorkbook
        Friend Property FullName As String
        Friend Sub New(app As Application, x As XLWorkbook, path As String)
            Me.App = app : Me.X = x : FullName = path
        End Sub

        ' A sheet by 1-based number or by name.
        Public ReadOnly Property Sheets(Index As Object) As Worksheet
            Get
                Dim ws = If(TypeOf Index Is String, X.Worksheet(CStr(Index)), X.Worksheet(CInt(Index)))
                Return New Worksheet(Me, ws)
            End Get
        End Property

        Public Sub Save()
            If FullName = "" Then Throw New InvalidOperationException("The new workbook has no file name yet.")
            X.SaveAs(FullName)
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then Save()
            X.Dispose()
            App.Workbooks.Open_.Remove(Me)
        End Sub
    End Class

    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        Friend ReadOnly X As IXLWorksheet
        Friend Sub New(book As Workbook, x As IXLWorksheet)
            Me.Book = book : Me.X = x
        End Sub

        ' Cells(r, c).Value reads or writes a cell; Cells(r, c) = v writes it too.
        Public Property Cells(RowIndex As Integer, ColumnIndex As Integer) As Object
            Get
                Return New Range(Me, X.Cell(RowIndex, ColumnIndex).AsRange())
            End Get
            Set(value As Object)
                ExcelStandIn.Range.SetCell(X.Cell(RowIndex, ColumnIndex), value)
            End Set
        End Property

        Public ReadOnly Property Range(Address As String) As Range
            Get
                Return New Range(Me, X.Range(Address))
            End Get
        End Property

        Public ReadOnly Property Rows(RowIndex As Integer) As Range
            Get
                Return New Range(Me, X.Row(RowIndex).AsRange(), RowIndex)
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly _sheet As Worksheet
        Private ReadOnly _x As IXLRange
        Private ReadOnly _row As Integer
        Friend Sub New(sheet As Worksheet, x As IXLRange, Optional row As Integer = 0)
            _sheet = sheet : _x = x : _row = row
        End Sub

        ' Like Excel: an empty cell reads as Nothing, a number as Double, text as String, a date as Date.
        Public Property Value As Object
            Get
                Dim c = _x.FirstCell()
                Dim v As XLCellValue
                Try
                    v = c.Value
                Catch ex As Exception
                    v = c.CachedValue
                End Try
                If v.IsBlank Then Return Nothing
                If v.IsNumber Then Return v.GetNumber()
                If v.IsBoolean Then Return v.GetBoolean()
                If v.IsDateTime Then Return v.GetDateTime()
                If v.IsTimeSpan Then Return v.GetTimeSpan().TotalDays
                Return v.ToString()
            End Get
            Set(value As Object)
                For Each c In _x.Cells()
                    SetCell(c, value)
                Next
            End Set
        End Property

        ' Like Excel: "" empties the cell and text that reads as a number is stored as a number.
        Friend Shared Sub SetCell(c As IXLCell, value As Object)
            Dim d As Double
            If value Is Nothing OrElse IsDBNull(value) OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                c.Value = Blank.Value
            ElseIf TypeOf value Is String Then
                If Double.TryParse(CStr(value), Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, d) Then c.Value = d Else c.Value = CStr(value)
            ElseIf TypeOf value Is Date Then
                c.Value = CDate(value)
            ElseIf TypeOf value Is Boolean Then
                c.Value = CBool(value)
            Else
                c.Value = Convert.ToDouble(value)
            End If
        End Sub

        Public Sub ClearContents()
            _x.Clear(XLClearOptions.Contents)
        End Sub

        ' Copy remembers a row; Insert on a row puts a new row above it, a copy of the remembered row if any.
        Public Sub Copy()
            _sheet.Book.App.CopiedRow = Me
        End Sub

        Public Sub Insert(Optional Shift As Object = Nothing, Optional CopyOrigin As Object = Nothing)
            If _row = 0 Then Throw New NotSupportedException("The Excel stand-in inserts whole rows only.")
            Dim src = _sheet.Book.App.CopiedRow
            _sheet.X.Row(_row).InsertRowsAbove(1)
            If src Is Nothing Then Return
            Dim srcRow = If(src._sheet.X Is _sheet.X AndAlso src._row >= _row, src._row + 1, src._row)
            src._sheet.X.Row(srcRow).CopyTo(_sheet.X.Row(_row))
        End Sub
    End Class
End Namespace
