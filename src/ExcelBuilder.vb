''' <summary>Builds a new Excel workbook from a grid (CreateObject("Excel.Application")) and shows it.</summary>
Public Module ExcelBuilderModule
    ''' <summary>Writes the grid's headers and rows, from column firstColumn on, to sheet 1.</summary>
    Public Sub ExcelBuilder(firstColumn As Integer, dgv As DataGridView)
        Dim xlApp As Object = Nothing
        Try
            xlApp = CreateObject("Excel.Application")
            Dim xlSheet As Object = xlApp.Workbooks.Add.Sheets(1)
            For c As Integer = firstColumn To dgv.Columns.Count - 1
                xlSheet.Cells(1, c - firstColumn + 1) = dgv.Columns(c).HeaderText
                For r As Integer = 0 To dgv.Rows.Count - 1
                    xlSheet.Cells(r + 2, c - firstColumn + 1) = If(dgv.Rows(r).Cells(c).Value, "").ToString()
                Next
            Next
            xlApp.Visible = True
        Catch ex As Exception
            MessageBox.Show("Export Error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If xlApp IsNot Nothing Then xlApp.Quit()
        End Try
    End Sub
End Module
