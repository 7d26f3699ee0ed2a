Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' Reads a sync group's last sync time through the Azure management REST API, fetching a fresh
''' client-credentials token on every call.
''' </summary>
Public Class AzureDataSyncChecker
    ' Azure AD app registration details.
    Private Const tenantId As String = "YOUR_TENANT_ID"
    Private Const clientId As String = "YOUR_CLIENT_ID"
    Private Const clientSecret As String = "YOUR_CLIENT_SECRET"

    ' Sync Group details – update these with your actual resources.
    Private Const subscriptionId As String = "YOUR_SUBSCRIPTION_ID"
    Private Const resourceGroupName As String = "Default-ApplicationInsights-EastUS"
    Private Const serverName As String = "example-sql-server"
    Private Const databaseName As String = "HC_Storage"
    Private Const syncGroupName As String = "Sync_Group"

    ''' <summary>
    ''' This client has no base address or default headers, so each request carries a full URL and
    ''' its own headers.
    ''' </summary>
    Private Shared ReadOnly client As New HttpClient()
    Public Async Function GetLastSyncTimeAsync() As Task(Of String)
        ' Retrieve an Azure AD token.
        Dim token As String = Await GetAccessTokenAsync()

        ' Build the REST API URL for retrieving the Sync Group.
        Dim url As String = $"https://management.azure.com/subscriptions/{subscriptionId}/resourceGroups/{resourceGroupName}/providers/Microsoft.Sql/servers/{serverName}/databases/{databaseName}/syncGroups/{syncGroupName}?api-version=2021-11-01-preview"

        ' Create the GET request with the required headers.
        Dim request As New HttpRequestMessage(HttpMethod.Get, url)
        request.Headers.Authorization = New AuthenticationHeaderValue("Bearer", token)
        request.Headers.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))

        ' Send the request.
        Dim response As HttpResponseMessage = Await client.SendAsync(request)

        Dim jsonString As String = Await response.Content.ReadAsStringAsync()


        ' The body is read first, but an error status still throws here before any parsing.
        response.EnsureSuccessStatusCode()

        ' Parse the response into our model.
        Dim syncGroupInfo As SyncGroupInfo = JsonConvert.DeserializeObject(Of SyncGroupInfo)(jsonString)

        ' Convert the LastSyncTime to CST time. Append "Z" to indicate UTC.
        Dim utcTime As DateTime = DateTime.Parse(syncGroupInfo.properties.LastSyncTime & "Z").ToUniversalTime()
        ' This Windows zone id includes daylight time, so 12:00 UTC becomes 6:00 in winter and
        ' 7:00 in summer.
        Dim cstTimeZone As TimeZoneInfo = TimeZoneInfo.FindSystemTimeZoneById("Central Standard Time")
        Dim cstTime As DateTime = TimeZoneInfo.ConvertTimeFromUtc(utcTime, cstTimeZone)
        Return cstTime
    End Function

    Private Async Function GetAccessTokenAsync() As Task(Of String)
        Dim tokenUrl As String = $"https://login.microsoftonline.com/{tenantId}/oauth2/v2.0/token"

        ' Prepare the form data for the token request.
        Dim formData As New Dictionary(Of String, String) From {
            {"grant_type", "client_credentials"},
            {"client_id", clientId},
            {"client_secret", clientSecret},
            {"scope", "https://management.azure.com/.default"}
        }

        ' Create the request with URL-encoded content.
        Dim tokenRequest As New HttpRequestMessage(HttpMethod.Post, tokenUrl)
        tokenRequest.Content = New FormUrlEncodedContent(formData)

        Dim tokenResponse As HttpResponseMessage = Await client.SendAsync(tokenRequest)
        tokenResponse.EnsureSuccessStatusCode()
        ' Read and parse the JSON response as a string.
        Dim tokenJson As String = Await tokenResponse.Content.ReadAsStringAsync()
        Dim tokenResult As JObject = JObject.Parse(tokenJson)
        ' A response without "access_token" yields Nothing, and ToString then throws
        ' NullReferenceException.
        Return tokenResult("access_token").ToString()
    End Function
End Class
