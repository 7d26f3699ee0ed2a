' Stand-in for the Microsoft sign-in service (client-credentials token) and the Azure management
' API's sync-group read that AzureDataSyncChecker calls. It keeps one last sync time (UTC).
' Usage: SyncService --port 5082 [--client-id <client-id>] [--client-secret <client-secret>]
'        [--last-sync 2025-06-01T12:00:00]   (default: the time it started)
Module Program
    Private ReadOnly tokens As New HashSet(Of String)

    Sub Main(args As String())
        Dim port = "5082", clientId = "<client-id>", clientSecret = "<client-secret>"
        Dim lastSync = DateTime.UtcNow
        For i = 0 To args.Length - 2
            Select Case args(i)
                Case "--port" : port = args(i + 1)
                Case "--client-id" : clientId = args(i + 1)
                Case "--client-secret" : clientSecret = args(i + 1)
                Case "--last-sync" : lastSync = DateTime.Parse(args(i + 1), Nothing, Globalization.DateTimeStyles.AdjustToUniversal Or Globalization.DateTimeStyles.AssumeUniversal)
            End Select
        Next
        Dim listener As New HttpListener()
        listener.Prefixes.Add($"http://127.0.0.1:{port}/")
        listener.Start()
        Console.WriteLine($"SyncService listening on 127.0.0.1:{port}, last sync {lastSync:s} UTC")
        Do
            Dim ctx = listener.GetContext(), req = ctx.Request
            Dim status = 200, body As String
            Dim path = req.Url.AbsolutePath
            If req.HttpMethod = "POST" AndAlso path.EndsWith("/oauth2/v2.0/token") Then
                Dim form = Web.HttpUtility.ParseQueryString(New IO.StreamReader(req.InputStream).ReadToEnd())
                If form("grant_type") <> "client_credentials" OrElse String.IsNullOrEmpty(form("scope")) Then
                    status = 400 : body = "{""error"":""invalid_request""}"
                ElseIf form("client_id") <> clientId OrElse form("client_secret") <> clientSecret Then
                    status = 401 : body = "{""error"":""invalid_client""}"
                Else
                    Dim token = Guid.NewGuid().ToString("N")
                    tokens.Add(token)
                    body = $"{{""token_type"":""Bearer"",""expires_in"":3599,""access_token"":""{token}""}}"
                End If
            ElseIf req.HttpMethod = "GET" AndAlso path.Contains("/syncGroups/") Then
                Dim auth = If(req.Headers("Authorization"), "")
                If Not auth.StartsWith("Bearer ") OrElse Not tokens.Contains(auth.Substring(7)) Then
                    status = 401 : body = "{""error"":{""code"":""InvalidAuthenticationToken""}}"
                ElseIf String.IsNullOrEmpty(req.QueryString("api-version")) Then
                    status = 400 : body = "{""error"":{""code"":""MissingApiVersionParameter""}}"
                Else
                    ' The caller appends "Z" itself, so the UTC time goes out without a zone marker.
                    Dim name = path.Substring(path.LastIndexOf("/"c) + 1)
                    body = $"{{""id"":""{path}"",""name"":""{name}"",""type"":""Microsoft.Sql/servers/databases/syncGroups"",""properties"":{{""lastSyncTime"":""{lastSync:yyyy-MM-ddTHH:mm:ss}"",""syncState"":""Good""}}}}"
                End If
            Else
                status = 404 : body = "{""error"":""not found""}"
            End If
            Dim bytes = Text.Encoding.UTF8.GetBytes(body)
            ctx.Response.StatusCode = status
            ctx.Response.ContentType = "application/json"
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        Loop
    End Sub
End Module
