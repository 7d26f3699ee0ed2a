' Asks the order API for a pending-order count and shows it on the form. The order button turns
' red while orders are waiting, and the status label gives the check time with either the count or
' an error.
Imports System.Data.SqlClient
Imports System.Drawing.Text
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Newtonsoft.Json

Partial Public Class frmOutbound
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every failure, whether an unparseable reply or a thrown exception, sets the button back to
    ''' the default colour, so a failed check clears an earlier red state.
    ''' </summary>
    Private Async Function UpdateOrderButtonAsync() As Task
        Try
            ' The label may be absent, so each label update is guarded, while the button is used
            ' unguarded.
            If lblStatus IsNot Nothing Then
                lblStatus.Text = "Checking API..."
                lblStatus.ForeColor = Color.Blue
            End If

            Dim result As String = CStr(Await apiClient.GetOrderCountAsync())
            Dim count As Integer = -1
            ' -1 marks an error, so a reply of "abc", Nothing or a literal "-1" takes the error
            ' branch, whereas "3" turns the button red.
            If Not Integer.TryParse(result, count) Then count = -1

            If count = -1 Then
                btnEorder.BackColor = SystemColors.Control
                If lblStatus IsNot Nothing Then
                    lblStatus.Text = String.Format("Last check: {0:HH:mm:ss}. API Error (Check API Log).", DateTime.Now)
                    lblStatus.ForeColor = Color.Red
                End If
            Else
                ' Zero, and any negative count other than -1, leaves the default colour.
                If count > 0 Then
                    btnEorder.BackColor = Color.Red
                Else
                    btnEorder.BackColor = SystemColors.Control
                End If
                If lblStatus IsNot Nothing Then
                    lblStatus.Text = String.Format("Last check: {0:HH:mm:ss}. {1} pending orders.", DateTime.Now, count)
                    lblStatus.ForeColor = Color.DarkGreen
                End If
            End If
        Catch ex As Exception
            ' The exception message goes both to debug output and to the label.
            Debug.WriteLine("OrderButton API 호출 실패: " & ex.Message)
            btnEorder.BackColor = SystemColors.Control
            If lblStatus IsNot Nothing Then
                lblStatus.Text = String.Format("Last check: {0:HH:mm:ss}. Error: {1}", DateTime.Now, ex.Message)
                lblStatus.ForeColor = Color.Red
            End If
        End Try
    End Function

End Class
