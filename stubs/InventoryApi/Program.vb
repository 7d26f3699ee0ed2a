' Stand-in for the inventory web API (ApiClient.2.vb, called from frmEOrder and frmOutbound):
' serves the online orders kept in a JSON file and changes their state on cancel and import.
' Usage: InventoryApi --port 5081 --data orders.json
Module Program
    Private orders As JsonArray
    Private dataPath As String

    Sub Main(args As String())
        Dim port = "5081"
        dataPath = "orders.json"
        For i = 0 To args.Length - 2
            If args(i) = "--port" Then port = args(i + 1)
            If args(i) = "--data" Then dataPath = args(i + 1)
        Next
        orders = JsonNode.Parse(IO.File.ReadAllText(dataPath)).AsArray()
        Dim listener As New HttpListener()
        listener.Prefixes.Add($"http://127.0.0.1:{port}/")
        listener.Start()
        Console.WriteLine($"InventoryApi listening on 127.0.0.1:{port}, data {dataPath}")
        Do
            Dim ctx = listener.GetContext()
            Dim status = 200, body As String
            Try
                body = Handle(ctx.Request, status)
            Catch ex As Exception
                status = 400 : body = ex.Message
            End Try
            Dim bytes = Text.Encoding.UTF8.GetBytes(body)
            ctx.Response.StatusCode = status
            ctx.Response.ContentType = If(status = 200, "application/json", "text/plain")
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        Loop
    End Sub

    Private Function FindOrder(id As Integer) As JsonObject
        Return orders.Select(Function(o) o.AsObject()).FirstOrDefault(Function(o) CInt(o("OrderID")) = id)
    End Function

    ' The client's paths start with "/", so they land at /api/<name> whatever the base path is.
    Private Function Handle(req As HttpListenerRequest, ByRef status As Integer) As String
        Dim name = req.Url.AbsolutePath.TrimEnd("/"c).Split("/"c).Last().ToLowerInvariant()
        Select Case name
            Case "getordercount"
                Return orders.Where(Function(o) CBool(o("Active"))).Count().ToString()
            Case "getonorderdata"
                Dim active = If(req.QueryString("active"), "-1")
                Dim rows As New JsonArray()
                For Each o In orders
                    If active = "-1" OrElse CBool(o("Active")) = (active = "1") Then
                        Dim row = o.DeepClone().AsObject()
                        row.Remove("Items")
                        rows.Add(row)
                    End If
                Next
                Return rows.ToJsonString()
            Case "getonorderitemdata", "getonorderstatus"
                Dim order = FindOrder(CInt(req.QueryString("orderId")))
                If order Is Nothing Then status = 404 : Return "order not found"
                If name = "getonorderstatus" Then Return New JsonObject From {{"isActive", CBool(order("Active"))}}.ToJsonString()
                Return If(order("Items"), New JsonArray()).ToJsonString()
            Case "updateonorderstatus", "importonorder"
                If req.HttpMethod <> "POST" Then status = 405 : Return "POST only"
                Dim request = JsonNode.Parse(New IO.StreamReader(req.InputStream).ReadToEnd())
                Dim found = request("orderIds").AsArray().Select(Function(id) FindOrder(CInt(id))).ToList()
                If found.Contains(Nothing) Then status = 404 : Return "order not found"
                For Each order In found
                    order("Active") = False
                    If name = "updateonorderstatus" Then
                        order("Cancelled") = CBool(request("cancel"))
                    Else
                        order("ImportedBy") = request("username")?.ToString()
                        order("ImportedAt") = DateTime.UtcNow.ToString("s")
                    End If
                Next
                IO.File.WriteAllText(dataPath, orders.ToJsonString(New Text.Json.JsonSerializerOptions With {.WriteIndented = True}))
                Return New JsonObject From {{"updated", found.Count}}.ToJsonString()
        End Select
        status = 404
        Return "no such route"
    End Function
End Module
