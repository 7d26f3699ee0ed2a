Imports System.Data.SqlClient

''' <summary>
''' CHECK INVENTORY of frmLocation: lists the Inventory rows of the lot last right-clicked there
''' (Selected_Lot), one row a pallet, with where each is stocked.
''' </summary>
Public Class frmMLocation
    Private Sub frmMLocation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "INVENTORY - " & Selected_Lot
        Try
            DBopen(False)
            Dim dt As New DataTable()
            Using da As New SqlDataAdapter("SELECT Lot_No, Lot_Ext, Item_Code, Item_Name, Qty, Current_Qty, Reserve_Qty, Location, Building, " &
                                           "Aisle, Bay, Barcode, Diff_Ext, Received_Date, Ship_Date FROM Inventory WHERE Lot_No = @LotNo ORDER BY Lot_Ext", CONN)
                da.SelectCommand.Parameters.AddWithValue("@LotNo", Selected_Lot)
                da.Fill(dt)
            End Using
            DataGridView1.DataSource = dt
        Catch ex As Exception
            MsgBox("Check Inventory Error: " & ex.Message)
        End Try
    End Sub
End Class
