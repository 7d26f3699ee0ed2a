Imports System.Data.SqlClient

Public Module OutboundDataCache
    Public dtTemp As DataTable
    Public dtOwner As DataTable
    Public dtConsign As DataTable
    Public dtPayor As DataTable
    Public dtCarrier As DataTable
    Public IsCacheLoaded As Boolean = False
    Private _loadingTask As Task = Nothing

    Public Sub StartPrefetch()
        ' Skips when loading is done or still running. A finished task that left IsCacheLoaded
        ' False lets a new load start.
        If IsCacheLoaded OrElse (_loadingTask IsNot Nothing AndAlso Not _loadingTask.IsCompleted) Then Return
        _loadingTask = LoadDataAsync()
    End Sub

    Public Async Function EnsureCacheLoaded() As Task
        If _loadingTask Is Nothing Then
            StartPrefetch()
        End If
        ' If loading was already started, this awaits that task; a completed task returns at once.
        Await _loadingTask
    End Function

    ''' <summary>
    ''' The lookups frmOutboundSub binds (Temperature; CCode/CName by CType), from the same tables as
    ''' its own fallback: LSTemperature and TSCustomer, the two queries running in parallel.
    ''' </summary>
    Private Async Function LoadDataAsync() As Task
        Dim tskTemp = GetDataInternalAsync("SELECT Temperature from LSTemperature")
        Dim tskCustomers = GetDataInternalAsync("SELECT CCode, CName, CType FROM TSCustomer ORDER BY CCode")
        Await Task.WhenAll(tskTemp, tskCustomers)

        ' Every task has completed here, so Result does not block.
        dtTemp = tskTemp.Result
        dtOwner = FilterCustomerData(tskCustomers.Result, "O")
        dtConsign = FilterCustomerData(tskCustomers.Result, "R")
        dtPayor = FilterCustomerData(tskCustomers.Result, "P")
        dtCarrier = FilterCustomerData(tskCustomers.Result, "C")

        ' Set only after every table is assigned, so True means all five tables are in place.
        IsCacheLoaded = True
    End Function

    Private Function FilterCustomerData(sourceDt As DataTable, typeChar As String) As DataTable
        Try
            Dim dv As New DataView(sourceDt)
            ' Matches typeChar anywhere in CType, so "RP" counts as both consignee and payor.
            dv.RowFilter = "CType LIKE '%" & typeChar & "%'"
            ' Keeps only CCode and CName; duplicate rows stay because distinct is False.
            Return dv.ToTable(False, "CCode", "CName")
        Catch ex As Exception
            ' Also reached when the query failed, since that table has no CType column to filter
            ' on.
            Return New DataTable()
        End Try
    End Function

    ' Internal query method very similar to the existing GetDataInternal
    Private Function GetDataInternalAsync(ByVal query As String) As Task(Of DataTable)
        ' Each query opens its own connection on a thread-pool thread, which lets the queries run
        ' in parallel.
        Return Task.Run(Function()
                            Dim ds As New DataTable
                            Try
                                Using sqlConn = New SqlConnection(Module1.CONN.ConnectionString)
                                    sqlConn.Open()
                                    Using cmd As New SqlCommand(query, sqlConn)
                                        Using dr As SqlDataReader = cmd.ExecuteReader
                                            ds.Load(dr)
                                        End Using
                                    End Using
                                End Using
                            Catch ex As Exception
                                ' The error is only logged, so the task still succeeds and returns
                                ' an empty or partly loaded table.
                                Debug.WriteLine("Error in GetDataInternalAsync: " & ex.Message)
                            End Try
                            Return ds
                        End Function)
    End Function
End Module
