''' <summary>
''' Loads lookup tables from SQL Server once and keeps them in shared module fields.
''' EnsureCacheLoaded returns at once when the cache is loaded; otherwise it starts LoadDataAsync
''' unless a load is still running, so concurrent callers await the same task. LoadDataAsync starts
''' seven queries together through GetDataInternalAsync, which runs each on a pool thread with its
''' own connection from CONN. After all queries finish, it fills the location, size and branch
''' tables and splits the customer rows into owner, shipper and carrier tables via
''' FilterCustomerData. A failed query is logged and leaves IsCacheLoaded false, so the next call
''' starts a fresh load.
''' </summary>
Public Module InboundDataCache
    ' Global Cache Variables
    Public dtLocation As DataTable
    Public dtConSize As DataTable
    Public dtOwner As DataTable
    Public dtShipper As DataTable
    Public dtCarrier As DataTable
    Public dtBranchLoc As DataTable

    Public IsCacheLoaded As Boolean = False
    Private _loadingTask As Task = Nothing

    Public Async Function EnsureCacheLoaded() As Task
        If IsCacheLoaded Then Return
        If _loadingTask Is Nothing OrElse _loadingTask.IsCompleted Then
            _loadingTask = LoadDataAsync()
        End If
        Await _loadingTask
    End Function

    Private Async Function LoadDataAsync() As Task
        Try
            ' Load all lookup data in parallel; the cache is shared by all tabs.
            Dim tDr = GetDataInternalAsync("SELECT rec_seq, code, description FROM dbo.inv_dr_pbf_code order by 2")
            Dim tLoc = GetDataInternalAsync("select INL_SEQ_NO as 'CCode', INL_LOC_NAME as 'CName' from dbo.inv_lookup_location where INL_STATUS = 'A'")
            Dim tOwn = GetDataInternalAsync("SELECT INL_SEQ_NO, INL_LOC_NAME FROM dbo.inv_lookup_location Where inl_type = 'O' AND INL_STATUS = 'A'")
            Dim tConSize = GetDataInternalAsync("SELECT INSC_SEQ, INSC_SIZE_CODE, ISNULL(INSC_FT_CBM,0) as INSC_FT_CBM, ISNULL(INSC_SIZE_DESC,'') as INSC_SIZE_DESC FROM dbo.inv_size_code Where inNSC_STA_ANA = 'A'")
            Dim tBranchLoc = GetDataInternalAsync("select DISTINCT(sp_cust_code) as 'CCode', BRANCH as 'CName' from inv_sp_cust_code ORDER BY 1")
            Dim tCustomer = GetDataInternalAsync("select DISTINCT(ADD_CUST_CODE) as 'CCode', ADD_CUST_NAME as 'CName', ADD_CODE, ADD_POL_PORT from INV_ADDRESS_CODE Where add_cust_name <> 'CURRENT_LOCATION' AND add_status = 'A' AND Right(add_cust_code,1) = '@' Order By 2")
            Dim tRefNo = GetDataInternalAsync("SELECT DISTINCT(left(INC_REF_NO, NULLIF(charindex('_',INC_REF_NO),0) -1)) as INC_REF_NO FROM inv_in_cont where (inc_in_status = 'O') and left(INC_REF_NO, NULLIF(charindex('_',INC_REF_NO),0) -1) is not null Order by 1")

            ' A failed query makes this wait throw, so the cache is not marked loaded; the
            ' awaits below take finished results.
            Await Task.WhenAll(tDr, tLoc, tOwn, tConSize, tBranchLoc, tCustomer, tRefNo)

            ' Assign Results
            dtLocation = Await tLoc
            dtConSize = Await tConSize

            Dim refNoDt = Await tRefNo

            ' Process Customer Data
            Dim customerDt = Await tCustomer
            dtOwner = FilterCustomerData(customerDt, "O")
            dtShipper = FilterCustomerData(customerDt, "S")
            dtCarrier = FilterCustomerData(customerDt, "T")

            dtBranchLoc = Await tBranchLoc

            Using binding As New BindingSource()
                binding.DataSource = refNoDt
                ' The column name in refNoDt is "INC_REF_NO".
            End Using

            IsCacheLoaded = True
        Catch ex As Exception
            Debug.WriteLine("Error loading Inbound cache: " & ex.Message)
        End Try
    End Function

    ' Shared Internal Helper
    Private Function GetDataInternalAsync(query As String) As Task(Of DataTable)
        Return Task.Run(Function()
                            Dim dt As New DataTable()
                            Try
                                Using connection As New SqlClient.SqlConnection(CONN.ConnectionString)
                                    connection.Open()
                                    Using cmd As New SqlClient.SqlCommand(query, connection)
                                        Using reader = cmd.ExecuteReader()
                                            dt.Load(reader)
                                        End Using
                                    End Using
                                End Using
                            Catch ex As Exception
                                Debug.WriteLine("Error in GetDataInternalAsync: " & ex.Message)
                                Throw
                            End Try
                            ' A failed query is rethrown to the caller rather than returned empty.
                            Return dt
                        End Function)
    End Function
End Module
