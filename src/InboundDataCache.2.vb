Partial Public Module InboundDataCache
    ''' <summary>
    ''' Filters customer data by type (O=Owner, S=Shipper, C=Carrier)
    ''' </summary>
    Private Function FilterCustomerData(customerTable As DataTable, customerType As String) As DataTable
        ' Nothing gives a new table with no columns; an empty table gives an empty copy of its
        ' schema.
        If customerTable Is Nothing OrElse customerTable.Rows.Count = 0 Then
            Return If(customerTable?.Clone(), New DataTable())
        End If

        Dim filteredTable = customerTable.Clone()

        ' LIKE with % on both sides matches any CType containing the letter, so a customer typed
        ' "OS" lands in both the owner and the shipper table.
        For Each dr As DataRow In customerTable.Select($"CType LIKE '%{customerType}%'")
            ' A DataRow can belong to only one table, so its values are copied into a new row.
            filteredTable.Rows.Add(dr.ItemArray)
        Next

        Return filteredTable
    End Function
    ''' <summary>
    ''' Loads inbound data on startup. Waits up to 5 seconds for background prefetch to complete.
    ''' </summary>
    Public Async Function LoadInboundDataAsync() As Task
        ' If already loaded, return immediately
        If IsCacheLoaded Then Return

        ' Start prefetch if not already running
        StartPrefetch()

        ' Wait for background prefetch with timeout
        If _loadingTask IsNot Nothing Then
            ' On timeout the load keeps running in the background and this method returns with
            ' IsCacheLoaded still False.
            Dim tasks = New Task() {_loadingTask, Task.Delay(5000)}
            Dim completedTask = Await Task.WhenAny(tasks)

            If completedTask IsNot _loadingTask Then
                Console.WriteLine("Inbound Cache loading TIMED OUT")
            Else
                ' Ensure the task is awaited to propagate any exceptions
                Await _loadingTask
            End If
        End If
    End Function

    ''' <summary>
    ''' Prefetches inbound data in the background without blocking the UI thread.
    ''' </summary>
    Public Sub StartPrefetch()
        ' At most one load runs at a time; later calls while it is running start nothing new, and
        ' a load that failed is started again.
        If IsCacheLoaded OrElse (_loadingTask IsNot Nothing AndAlso Not _loadingTask.IsCompleted) Then Return
        _loadingTask = LoadCachesAsync()
    End Sub

    ''' <summary>
    ''' Internal method to load caches asynchronously
    ''' </summary>
    Private Async Function LoadCachesAsync() As Task
        Try
            ' Run all queries in parallel using Task.WhenAll
            Dim tasks = New List(Of Task(Of DataTable))()

            ' All four queries start before any await, so they run concurrently; results come back
            ' in the order they were added.
            tasks.Add(GetDataInternalAsync("SELECT Note FROM Note WHERE Type = 'Location'"))
            tasks.Add(GetDataInternalAsync("SELECT Note FROM Note WHERE Type = 'ConSize' ORDER BY Note"))
            tasks.Add(GetDataInternalAsync("SELECT CCode, CName, CType FROM TSCustomer ORDER BY CCode"))
            tasks.Add(GetDataInternalAsync("SELECT Location FROM BranchInfo"))

            ' Wait for all queries to complete
            Dim results = Await Task.WhenAll(tasks)

            ' Assign cache values
            dtLocation = results(0)
            dtConSize = results(1)

            Dim allCustomers = results(2)
            dtBranchLoc = results(3)

            ' Filter customer data into appropriate cache tables
            dtOwner = FilterCustomerData(allCustomers, "O")
            dtShipper = FilterCustomerData(allCustomers, "S")
            dtCarrier = FilterCustomerData(allCustomers, "C")

            ' Set only after every table is assigned, so a True value means the whole set is
            ' present.
            IsCacheLoaded = True
        Catch ex As Exception
            ' Every exception is caught here, so _loadingTask always completes without a fault and
            ' awaiting it never throws.
            Console.WriteLine("Inbound Prefetch failed: " & ex.Message)
            ' Reset so it can be retried if needed
            IsCacheLoaded = False
            ' Show message here in case of a synchronous call to LoadInboundDataAsync, this prevents a silent failure
            MessageBox.Show("Background Inbound Data Load Failed: " & ex.Message)
        Finally
        End Try
    End Function
End Module
