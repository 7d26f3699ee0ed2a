''' <summary>DatabaseManager and Module1's logging against the SQL stand-in, with data the tests write.</summary>
<Collection("StandIns")>
Public Class DatabaseTests
    Private ReadOnly S As StandIns

    Public Sub New(s As StandIns)
        Me.S = s
    End Sub

    <Fact>
    Public Sub InboundReceiptsDirect_SumsPalletsPerBuilding_SkipsCancelled_KeepsEndDay()
        Dim pro = CInt(S.Scalar("INSERT INTO Inbound (Owner, Recv_Date, IsCancel) VALUES ('DBI', '2025-03-31 17:30', 0); SELECT SCOPE_IDENTITY()"))
        S.Scalar("INSERT INTO Inbound (Owner, Recv_Date, IsCancel) VALUES ('DBI', '2025-03-10', 1), ('DBI', '2025-04-01', 0)")
        S.Scalar("INSERT INTO Inventory (Receive_ID, Building, Pallets, IsCrossD) VALUES (@p0, 'Dry', 2, 0), (@p0, 'Dry', 3, 1), (@p0, 'FZ', 4, 0), (@p0, 'X', 1, 0)", pro)
        Dim r = Assert.Single(New DatabaseManager().GetInboundReceiptsDirect("DBI", #2025-03-01 09:00#, #2025-03-31#))
        Assert.Equal(pro.ToString(), r.Pronumber)
        Assert.Equal({5D, 0D, 4D, 3D, 10D}, {r.QtyDry, r.QtyCL, r.QtyFZ, r.QtyCrossDockDry, r.QtyTotal})
    End Sub

    <Fact>
    Public Sub UserHistory_WritesItsRow()
        User_History("12", "DBTEST", "Moved", 34, Nothing)
        Assert.Equal(Username, S.Scalar("SELECT User_Name FROM User_History WHERE Module = 'DBTEST' AND Action = 'Moved' AND Inventory_ID = 12 AND Receive_ID = 34 AND Ship_ID = 0 AND Date IS NOT NULL"))
    End Sub

    <Fact>
    Public Sub BadStatement_RaisesSqlException_ToTheCaller()
        S.Scalar("ALTER TABLE Inbound RENAME TO Inbound_Off")
        Try
            Assert.Throws(Of SqlException)(Sub() Call New DatabaseManager().GetInboundReceiptsDirect("DBI", Today, Today))
        Finally
            S.Scalar("ALTER TABLE Inbound_Off RENAME TO Inbound")
        End Try
    End Sub
End Class
