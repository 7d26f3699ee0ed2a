' On load, fetches the ten owners holding the most pallets in building FZ on the newest inventory
' date and shows them as a labelled horizontal bar chart of owner against pallet count.
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Data.SQLite

Public Class frmChart
    Private Sub frmChart_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Call DBopen(False)

        Dim varSQL As String
        ' The subquery takes the newest date across all buildings, so FZ shows no bars if it has
        ' no rows on that date.
        varSQL = "SELECT TOP(10) PALLETS, OWNER  FROM HISTORY_INVENTORY " &
            "WHERE BUILDING = 'FZ' AND DATE = " &
            "(SELECT TOP(1) DATE FROM HISTORY_INVENTORY AS A ORDER BY DATE DESC) "
        varSQL = varSQL + "ORDER BY PALLETS DESC"

        Dim DA As New SqlDataAdapter(varSQL, CONN)
        Dim DS As New Data.DataSet

        DA.Fill(DS)

        Chart1.Series.Clear()
        Chart1.Titles.Add("Current Inventory")
        Chart1.ChartAreas("ChartArea1").AxisX.IntervalAutoMode = IntervalAutoMode.VariableCount
        Chart1.ChartAreas("ChartArea1").AxisY.Title = "NUMBER OF COUNT"
        Chart1.ChartAreas("ChartArea1").AxisX.Title = "Company"

        Dim varSeries As New Series
        varSeries.Name = "COUNT"
        varSeries.ChartArea = "ChartArea1"

        varSeries.ChartType = SeriesChartType.Bar

        varSeries.IsValueShownAsLabel = True


        Chart1.Series.Add(varSeries)


        ' The series reads OWNER for the category labels and PALLETS for the bar lengths from the
        ' table assigned below.
        Chart1.Series("COUNT").XValueMember = "OWNER"
        Chart1.Series("COUNT").YValueMembers = "PALLETS"
        Chart1.DataSource = DS.Tables(0)

    End Sub
End Class
