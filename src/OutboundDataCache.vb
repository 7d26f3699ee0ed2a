' Loads lookup tables for the outbound screens from SQL Server into shared module-level DataTables
' once per process. StartPrefetch starts a single background load, and EnsureCacheLoaded starts
' one if needed and then awaits that same task, so concurrent callers share one load.
' LoadDataAsync reads the distinct Cusdet table first and then runs the other queries
' concurrently, each on a thread-pool task. The consignee and payor results are cut down to code
' and name before they are published. IsCacheLoaded is set last, so a failed query leaves it False
' and a later call retries.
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
        ' A faulted task also counts as completed, so after a failure, with IsCacheLoaded still
        ' False, the next call starts a fresh load instead of returning.
        If IsCacheLoaded OrElse (_loadingTask IsNot Nothing AndAlso Not _loadingTask.IsCompleted) Then Return
        _loadingTask = LoadDataAsync()
    End Sub

    Public Async Function EnsureCacheLoaded() As Task
        StartPrefetch()
        ' When the cache is already loaded, no new task is made and awaiting the earlier finished
        ' task returns at once; if that task faulted, its exception is rethrown to the caller
        ' here.
        Await _loadingTask
    End Function

    ''' <summary>
    ''' The distinct Cusdet query is awaited alone, so it finishes before any of the concurrent
    ''' queries below start.
    ''' </summary>
    Private Async Function LoadDataAsync() As Task
        ' Load distinct table
        dtTemp = Await GetDataInternalAsync("SELECT DISTINCT Cus_Id, PayorID, OwnerID, ConsignID, CarrierID from Cusdet where deleted != 1 and Cus_Inactive = 0")

        ' Load customer data from Cussitty table (master details) in parallel
        Dim tskCusDt = GetDataInternalAsync($"SELECT a.AutoNum AS Num, a.CCode, a.CName, a.CType, c.Description, a.CTel, a.CAdd FROM Cussitty a
                                            INNER JOIN Codedet c ON c.MainId = 14 AND c.SubId = 7 AND c.Status = 'Y' AND c.Code = a.CCode AND c.CType = a.CType and c.tag='CUSTOMER' and c.deleted <> 1
                                            WHERE a.CCode <> '' AND a.Deleted <> 1 ORDER BY CCode")

        ' Load only owners (ProjType = 'O') in parallel
        Dim tskOwners = GetDataInternalAsync("SELECT Id as Num, Code as CCode, NAME as CName, 'OWNER' as CType, Description, Tel as CTel, Address as CAdd FROM HRDTMSTRECORD WHERE ProjType = 'O'")

        ' Load Consignee
        Dim tskConsign = GetDataInternalAsync($"SELECT a.AutoNum AS Num, a.CCode, a.CName, a.CType, c.Description, a.CTel, a.CAdd FROM Cussitty a
                                            INNER JOIN Codedet c ON c.MainId = 14 AND c.SubId = 12 AND c.Status = 'Y' AND c.Code = a.CCode AND c.CType = a.CType and c.tag='CUSTOMER' and c.deleted <> 1
                                            WHERE a.CCode <> '' AND a.Deleted <> 1 ORDER BY CCode")

        ' Load Payor
        Dim tskPayor = GetDataInternalAsync($"SELECT a.AutoNum AS Num, a.CCode, a.CName, a.CType, c.Description, a.CTel, a.CAdd FROM Cussitty a
                                            INNER JOIN Codedet c ON c.MainId = 14 AND c.SubId = 13 AND c.Status = 'Y' AND c.Code = a.CCode AND c.CType = a.CType and c.tag='CUSTOMER' and c.deleted <> 1
                                            WHERE a.CCode <> '' AND a.Deleted <> 1 ORDER BY CCode")

        ' Load Carrier
        Dim tskCarrier = GetDataInternalAsync($"SELECT * from CodeDet a left join CodeMain b on a.MainId=b.Id where SubId=27 and a.Status='Y' and a.Deleted=0 order by a.Code")

        ' Await all tasks in parallel
        Await Task.WhenAll(tskCusDt, tskOwners, tskConsign, tskPayor, tskCarrier)

        ' Assign results to static public properties
        ' Every task has completed here, so Result does not block.
        dtOwner = tskOwners.Result
        ' For "C" the filter becomes "CType LIKE '%C%'", so a row whose CType is "CP" lands in
        ' both the consignee and payor tables.
        dtConsign = FilterCustomerData(tskConsign.Result, "C")
        dtPayor = FilterCustomerData(tskPayor.Result, "P")
        dtCarrier = tskCarrier.Result

        ' This is set only after every table is assigned, so readers that check this flag see
        ' complete data.
        IsCacheLoaded = True
    End Function

    Private Function FilterCustomerData(sourceDt As DataTable, typeChar As String) As DataTable
        Try
            Dim dv As New DataView(sourceDt)
            ' The character is spliced into the filter expression as it is, so it must not contain
            ' a quote.
            dv.RowFilter = "CType LIKE '%" & typeChar & "%'"
            Return dv.ToTable(False, "CCode", "CName")
        Catch ex As Exception
            ' Also reached when the table has no CType column to filter on.
            Return New DataTable()
        End Try
    End Function

    ' Internal query method very similar to the existing GetDataInternal
    Private Function GetDataInternalAsync(ByVal query As String) As Task(Of DataTable)
        ' Task.Run keeps the blocking ADO.NET calls off the caller's thread, and each call opens
        ' its own connection, so concurrent queries never share one.
        Return Task.Run(Function()
                            Dim ds As New DataTable
                            Try
                                Using sqlConn = New SqlConnection(Module1.CONN.ConnectionString)
                                    sqlConn.Open()
                                    Using cmd As New SqlCommand(query, sqlConn)
                                        Using dr As SqlDataReader = cmd.ExecuteReader
                                            ' Load builds the columns from the reader, so column
                                            ' names follow the aliases in each query.
                                            ds.Load(dr)
                                        End Using
                                    End Using
                                End Using
                            Catch ex As Exception
                                ' The error is logged and rethrown, so the task faults and the cache
                                ' is not marked as loaded.
                                Debug.WriteLine("Error in GetDataInternalAsync: " & ex.Message)
                                Throw
                            End Try
                            ' A query that returns no rows still yields a table with its columns.
                            Return ds
                        End Function)
    End Function
End Module
