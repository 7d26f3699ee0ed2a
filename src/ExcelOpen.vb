''' <summary>Opens a table in a new Excel workbook (CreateObject("Excel.Application")).</summary>
Public Module ExcelOpenModule
    ''' <summary>Writes the table's column names and rows to sheet 1 and shows Excel.</summary>
    Public Sub ExcelOpen(dt As DataTable)
        Dim xlApp As Object = Nothing
        Try
            xlApp = CreateObject("Excel.Application")
            Dim xlSheet As Object = xlApp.Workbooks.Add.Sheets(1)
            For c As Integer = 0 To dt.Columns.Count - 1
                xlSheet.Cells(1, c + 1) = dt.Columns(c).ColumnName
                For r As Integer = 0 To dt.Rows.Count - 1
                    xlSheet.Cells(r + 2, c + 1) = dt.Rows(r)(c).ToString()
                Next
            Next
            xlApp.Visible = True
        Catch ex As Exception
            MessageBox.Show("Excel Error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If xlApp IsNot Nothing Then xlApp.Quit()
        End Try
    End Sub
End Module
