Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Starts the stand-ins (stubs/start-services.sh) on free 127.0.0.1 ports with a fresh database,
''' and points the program's settings at them. Shared by every test class of the "StandIns" collection.
''' </summary>
Public Class StandIns
    Implements IDisposable

    Public ReadOnly Root As String
    Public ReadOnly DataDir As String
    Public ReadOnly Ports As New Dictionary(Of String, Integer)

    Public Sub New()
        Root = Path.GetFullPath(GetType(StandIns).Assembly.GetCustomAttributes(GetType(Reflection.AssemblyMetadataAttribute), False).
            Cast(Of Reflection.AssemblyMetadataAttribute)().First(Function(a) a.Key = "RepoRoot").Value)
        DataDir = Path.Combine(Path.GetTempPath(), "telrotro-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(DataDir)
        For Each name In {"SQL_PORT", "AZURITE_PORT", "SMTP_PORT", "SMTP_WEB_PORT", "INVENTORY_PORT", "SYNC_PORT"}
            Ports(name) = FreePort()
        Next
        RunScript("start")
        ' The program loads its reports from beside the entry program, which is the test host here.
        Dim hostDir = Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location)
        Dim binDir = Path.GetDirectoryName(GetType(StandIns).Assembly.Location)
        Directory.CreateDirectory(Path.Combine(hostDir, "Report"))
        For Each f In Directory.GetFiles(Path.Combine(binDir, "Report")).Concat({Path.Combine(binDir, "InvoiceReport.rdlc")})
            File.Copy(f, f.Replace(binDir, hostDir), True)
        Next
        Dim settings = TelroTro.My.MySettings.Default
        settings("TORTEVANConnectionString") = $"Data Source=127.0.0.1,{Ports("SQL_PORT")};Initial Catalog=TORTEVAN;User ID=sa;Password=stand-in;Pooling=false"
        settings("AzureStorageConnectionString") = $"DefaultEndpointsProtocol=http;AccountName=devstoreaccount1;AccountKey=Eby8vdM02xNOcqFlqUwJPLlmEtlCDXJ1OUzFT50uSRZ6IFsuFq2UVErCz4I6tq/K1SZFPTOtr/KBHBeksoGMGw==;BlobEndpoint=http://127.0.0.1:{Ports("AZURITE_PORT")}/devstoreaccount1;"
        settings("SmtpPort") = Ports("SMTP_PORT")
        settings("InventoryApiUrl") = $"http://127.0.0.1:{Ports("INVENTORY_PORT")}/API"
        settings("SyncLoginUrl") = $"http://127.0.0.1:{Ports("SYNC_PORT")}"
        settings("SyncManagementUrl") = $"http://127.0.0.1:{Ports("SYNC_PORT")}"
        Module1.CONN.ConnectionString = settings.TORTEVANConnectionString
        Module1.CONN_A.ConnectionString = settings.TORTEVANConnectionString
    End Sub

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    Private Sub RunScript(action As String)
        Dim psi As New ProcessStartInfo("bash", $"""{Path.Combine(Root, "stubs", "start-services.sh")}"" {action}") With {
            .UseShellExecute = False, .WorkingDirectory = Root}
        psi.EnvironmentVariables("RUN_DIR") = DataDir
        For Each kv In Ports
            psi.EnvironmentVariables(kv.Key) = kv.Value.ToString()
        Next
        Using p = Process.Start(psi)
            p.WaitForExit()
            If p.ExitCode <> 0 AndAlso action = "start" Then Throw New Exception("stubs/start-services.sh failed: " & p.ExitCode)
        End Using
    End Sub

    ''' <summary>Runs SQL on the stand-in with parameters @p0, @p1 … and returns the first column of the first row.</summary>
    Public Function Scalar(sql As String, ParamArray values() As Object) As Object
        Using c As New SqlConnection(TelroTro.My.MySettings.Default.TORTEVANConnectionString)
            c.Open()
            Using cmd As New SqlCommand(sql, c)
                For i = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        RunScript("stop")
    End Sub
End Class

<CollectionDefinition("StandIns")>
Public Class StandInsCollection
    Implements ICollectionFixture(Of StandIns)
End Class
