Imports Microsoft.WindowsAzure.Storage.Blob
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Partial Public Class frmInvoiceNew
    Inherits System.Windows.Forms.Form

#Region "Helper Functions - Shipped Out Data"

    ''' <summary>
    ''' Gets shipped out data from Ship_Item table based on existing logic
    ''' Returns dictionary with building totals for orders marked as shipped out during the period
    ''' </summary>
    Private Function GetShippedOutDuringPeriod(ByVal customerID As String, ByVal periodStart As DateTime, ByVal periodEnd As DateTime) As Dictionary(Of String, Integer)
        ' All three building keys are seeded with zero so callers can index "Dry", "CL" and "FZ"
        ' directly. The zeros are returned unchanged when nothing shipped or the query fails.
        Dim shippedOutBuildings As New Dictionary(Of String, Integer)
        shippedOutBuildings.Add("Dry", 0)
        shippedOutBuildings.Add("CL", 0)
        shippedOutBuildings.Add("FZ", 0)

        ' Any failure (connection, timeout, conversion) is caught here and shown, since the zeros
        ' the caller then receives look the same as a period with no shipments.
        Try
            ' MUST filter by S.OWNER to match customer and EXCLUDE CrossD (IsCrossD=1)
            Dim query As String = " SELECT " &
                "   SUM(CASE WHEN I.Building = 'Dry' THEN ISNULL(I.Pallets, 0) ELSE 0 END) AS SDry, " &
                "   SUM(CASE WHEN I.Building = 'CL' THEN ISNULL(I.Pallets, 0) ELSE 0 END) AS SCL, " &
                "   SUM(CASE WHEN I.Building = 'FZ' THEN ISNULL(I.Pallets, 0) ELSE 0 END) AS SFZ " &
                " FROM ( " &
                "   SELECT DISTINCT SI.Inventory_ID " &
                "   FROM Ship_Item SI " &
                "   INNER JOIN Shipping S ON S.Pronumber = SI.Pronumber " &
                "   WHERE SI.Inventory_ID > 0 " &
                "   AND S.OWNER = @Owner " &
                "   AND ISNULL((SELECT IsCrossD FROM Inventory WHERE ID = SI.Inventory_ID), 0) = 0 " &
                "   AND S.Ship_Date >= @PeriodStart AND S.Ship_Date < @PeriodEnd " &
                " ) D " &
                " INNER JOIN Inventory I ON I.ID = D.Inventory_ID "

            ' The inner DISTINCT counts each inventory record once, even if it appears on several
            ' Ship_Item lines or shipments in the period. Its full Inventory.Pallets value is
            ' added, and buildings other than Dry, CL and FZ add nothing.
            Using dtaConnection As New SqlClient.SqlConnection(My.Settings.TORTEVANConnectionString)
                dtaConnection.Open()
                Using dtaCommand As New SqlClient.SqlCommand(query, dtaConnection)
                    ' A query running longer than 60 seconds throws, and the Catch below shows
                    ' that and returns zero totals.
                    dtaCommand.CommandTimeout = 60
                    ' A Nothing customer ID becomes an empty string, so only shipments whose OWNER
                    ' is empty would match.
                    dtaCommand.Parameters.Add("@Owner", SqlDbType.NVarChar).Value = If(customerID, String.Empty)
                    ' Both bounds are cut to midnight and the end is exclusive. A periodEnd of the
                    ' 1st at 10:00 includes all of the previous day but nothing shipped on the
                    ' 1st.
                    dtaCommand.Parameters.Add("@PeriodStart", SqlDbType.DateTime).Value = periodStart.Date
                    dtaCommand.Parameters.Add("@PeriodEnd", SqlDbType.DateTime).Value = periodEnd.Date
                    Using DataReader As SqlClient.SqlDataReader = dtaCommand.ExecuteReader
                        ' An aggregate with no GROUP BY always returns one row. Its SUMs are NULL
                        ' when no inventory matched, which is why each column is checked for
                        ' DBNull.
                        If DataReader.Read Then
                            shippedOutBuildings("Dry") = If(DataReader.IsDBNull(0), 0, CInt(DataReader("SDry")))
                            shippedOutBuildings("CL") = If(DataReader.IsDBNull(1), 0, CInt(DataReader("SCL")))
                            shippedOutBuildings("FZ") = If(DataReader.IsDBNull(2), 0, CInt(DataReader("SFZ")))
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Exception
            MsgBox("Shipped-out pallets could not be read: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try

        Return shippedOutBuildings
    End Function

#End Region

End Class
