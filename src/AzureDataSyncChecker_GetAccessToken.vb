' Obtains a management API bearer token through the OAuth2 client-credentials flow, reusing the
' class's shared HttpClient and tenant and client constants. An empty return means failure, which
' CheckSyncStatusAsync tests before it queries the sync group.
Imports System.Net.Http
Imports Newtonsoft.Json.Linq

Partial Class AzureDataSyncChecker

    ''' <summary>
    ''' 인증 토큰을 발급받습니다.
    ''' </summary>
    Private Async Function GetAccessTokenAsync() As Task(Of String)
        Dim tokenEndpoint = $"{My.Settings.SyncLoginUrl}/{tenantId}/oauth2/v2.0/token"

        Dim requestContent As New FormUrlEncodedContent(New Dictionary(Of String, String) From {
            {"grant_type", "client_credentials"},
            {"client_id", clientId},
            {"client_secret", clientSecret},
            {"scope", "https://management.azure.com/.default"}
        })

        Dim response = Await client.PostAsync(tokenEndpoint, requestContent)

        If response.IsSuccessStatusCode Then
            Dim content = Await response.Content.ReadAsStringAsync()
            ' A success body without access_token makes ToString throw on Nothing, and the error
            ' then surfaces through the caller's Catch.
            Dim accessToken = JObject.Parse(content)("access_token").ToString()
            Return accessToken
        Else
            Dim content = Await response.Content.ReadAsStringAsync()
            ' 디버그 콘솔에 상세 에러를 기록합니다.
            Debug.WriteLine("--- Access Token Error ---")
            Debug.WriteLine($"Status Code: {response.StatusCode}")
            Debug.WriteLine($"Error Content: {content}")
            Debug.WriteLine("--------------------------")
            ' Error details reach only the debug output; the caller shows a generic message.
            Return String.Empty
        End If
    End Function

End Class
