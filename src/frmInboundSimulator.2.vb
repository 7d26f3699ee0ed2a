Partial Class frmInboundSimulator
    ''' <summary>
    ''' Opens the row's local simulated file. An existing cloud copy is overwritten first, but a
    ''' missing blob is never created.
    ''' </summary>
    Private Async Sub btnOpenExcel_Click(sender As Object, e As EventArgs)
        ' Open the simulated Excel file for the selected row
        If Me.dgvInbound.CurrentRow IsNot Nothing Then
            Dim selectedRow As DataGridViewRow = Me.dgvInbound.CurrentRow
            Dim localFilePath As String = ""
            Dim simulatedPath As String = ""

            ' Try to get simulated file path from selected row
            ' Check if column exists before accessing it
            If Me.dgvInbound.Columns.Contains("Local_SimPath") AndAlso
               selectedRow.Cells("Local_SimPath").Value IsNot Nothing Then
                localFilePath = selectedRow.Cells("Local_SimPath").Value.ToString()
            End If

            If Me.dgvInbound.Columns.Contains("Simulated_BlobPath") AndAlso
               selectedRow.Cells("Simulated_BlobPath").Value IsNot Nothing Then
                simulatedPath = selectedRow.Cells("Simulated_BlobPath").Value.ToString()
            End If

            ' Check if file exists locally
            If Not String.IsNullOrEmpty(localFilePath) AndAlso IO.File.Exists(localFilePath) Then
                ' An upload failure skips opening the file, since both steps share this Try.
                Try
                    ' If the file exists in cloud, upload the local copy over it
                    If Not String.IsNullOrEmpty(simulatedPath) Then
                        Dim cloudExists = Await AzureBlobHelper.CheckBlobExistsAsync(simulatedPath)
                        If cloudExists Then
                            ' Upload local file to cloud
                            Await AzureBlobHelper.UploadFileAsync(localFilePath, simulatedPath)
                        End If
                    End If

                    ' Open the local simulated Excel file
                    System.Diagnostics.Process.Start(localFilePath)
                Catch ex As Exception
                    MsgBox("Failed to open simulated Excel file: " & ex.Message, MsgBoxStyle.Critical)
                End Try
            Else
                MsgBox("Simulated Excel file not found or simulation has not been run for this PO.", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Please select an inbound header record first.", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Same steps as btnOpenExcel_Click, but the row comes from the cell event instead of the
    ''' current row.
    ''' </summary>
    Private Async Sub btnSimulateExcel_Click(sender As Object, e As DataGridViewCellEventArgs)
        ' A header click gives a row index of -1 and is ignored without a message.
        If e.RowIndex >= 0 Then
            Dim selectedRow As DataGridViewRow = dgvInbound.Rows(e.RowIndex)
            Dim localFilePath As String = ""
            Dim simulatedPath As String = ""

            ' Get local file path from selected row
            If dgvInbound.Columns.Contains("Local_SimPath") AndAlso
               selectedRow.Cells("Local_SimPath").Value IsNot Nothing Then
                localFilePath = selectedRow.Cells("Local_SimPath").Value.ToString()
            End If

            ' Get simulated blob path from selected row
            If dgvInbound.Columns.Contains("Simulated_BlobPath") AndAlso
               selectedRow.Cells("Simulated_BlobPath").Value IsNot Nothing Then
                simulatedPath = selectedRow.Cells("Simulated_BlobPath").Value.ToString()
            End If

            ' Check if file exists locally
            If Not String.IsNullOrEmpty(localFilePath) AndAlso IO.File.Exists(localFilePath) Then
                Try
                    ' If the file exists in cloud, upload the local copy over it
                    If Not String.IsNullOrEmpty(simulatedPath) Then
                        Dim cloudExists = Await AzureBlobHelper.CheckBlobExistsAsync(simulatedPath)
                        If cloudExists Then
                            ' Upload local file to cloud
                            Await AzureBlobHelper.UploadFileAsync(localFilePath, simulatedPath)
                        End If
                    End If

                    ' Open the local simulated Excel file
                    System.Diagnostics.Process.Start(localFilePath)
                Catch ex As Exception
                    MsgBox("Failed to open simulated Excel file: " & ex.Message, MsgBoxStyle.Critical)
                End Try
            Else
                MsgBox("Simulated Excel file not found or simulation has not been run for this PO.", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub
End Class
