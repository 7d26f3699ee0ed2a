Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' Reads a sync group's last sync time through the Azure management REST API, fetching a fresh
''' client-credentials token on every call.
''' </summary>
Partial Public Class AzureDataSyncChecker
    Public Async Function GetLastSyncTimeAsync() As Task(Of String)
        ' Retrieve an Azure AD token.
        Dim token As String = Await GetAccessTokenAsync()

        ' Build the REST API URL for retrieving the Sync Group.
        Dim url As String = $"{My.Settings.SyncManagementUrl}/subscriptions/{subscriptionId}/resourceGroups/{resourceGroupName}/providers/Microsoft.Sql/servers/{serverName}/databases/{databaseName}/syncGroups/{syncGroupName}?api-version=2021-11-01-preview"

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

End Class
