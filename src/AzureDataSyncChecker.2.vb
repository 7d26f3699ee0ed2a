Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json.Linq

''' <summary>
''' Reads the last sync time of one fixed sync group through the Azure management API. Every
''' outcome, including exceptions, comes back as a display string, so callers never need to catch.
''' </summary>
Public Class AzureDataSyncChecker

    ' HttpClient 인스턴스는 재사용하는 것이 가장 좋습니다.
    Private Shared ReadOnly client As New HttpClient()

    Private Const tenantId As String = "<tenant-id>"
    Private Const clientId As String = "<client-id>"
    Private Const clientSecret As String = "<client-secret>"
    Private Const subscriptionId As String = "<subscription-id>"
    Private Const resourceGroupName As String = "zenmezo-dev"
    Private Const serverName As String = "zenmezo-dev"
    Private Const databaseName As String = "zenmezo-dev"
    Private Const syncGroupName As String = "calmevo_merge"

    ''' <summary>
    ''' 데이터 동기화 상태를 확인하고 결과를 반환합니다.
    ''' </summary>
    ''' <returns>확인 결과 메시지</returns>
    Public Async Function CheckSyncStatusAsync() As Task(Of String)
        Try
            ' 1. Azure에서 관리 API 호출을 위한 Access Token을 발급받습니다.
            Dim accessToken = Await GetAccessTokenAsync()

            ' 2. 토큰 발급 실패 시 즉시 종료
            If String.IsNullOrEmpty(accessToken) Then
                Return "인증 토큰을 가져오는 데 실패했습니다. (상세 내용은 출력/디버그 콘솔 확인)"
            End If

            ' 3. 가져온 토큰으로 동기화 그룹의 최신 상태를 조회합니다.
            Dim requestUri = $"{My.Settings.SyncManagementUrl}/subscriptions/{subscriptionId}/resourceGroups/{resourceGroupName}/providers/Microsoft.Sql/servers/{serverName}/databases/{databaseName}/syncGroups/{syncGroupName}?api-version=2021-11-01"

            Using request As New HttpRequestMessage(HttpMethod.Get, requestUri)
                ' The token goes on this request, not on the shared client's default headers, so
                ' concurrent calls cannot overwrite each other's authorization.
                request.Headers.Authorization = New AuthenticationHeaderValue("Bearer", accessToken)
                Dim response = Await client.SendAsync(request)

                If response.IsSuccessStatusCode Then
                    Dim content = Await response.Content.ReadAsStringAsync()
                    Dim jsonResponse = JObject.Parse(content)

                    ' lastSyncTime을 DateTime 객체로 변환 후 지역 시간으로 변환합니다.
                    Dim lastSyncTimeToken = jsonResponse("properties")("lastSyncTime")

                    ' If "properties" is missing, indexing it above throws and ends in the Catch.
                    ' Only a missing lastSyncTime reaches this check.
                    If lastSyncTimeToken Is Nothing Then
                        Return "응답 데이터에서 'lastSyncTime'을 찾을 수 없습니다."
                    End If

                    ' 1. 문자열을 UTC 기반의 DateTime 객체로 파싱합니다. (RoundtripKind 스타일이 Z(UTC)를 인식하는 핵심)
                    Dim lastSyncTimeUtc = DateTime.Parse(lastSyncTimeToken.ToString(), Nothing, System.Globalization.DateTimeStyles.RoundtripKind)

                    ' 2. UTC 시간을 컴퓨터의 지역 시간(KST)으로 변환합니다.
                    Dim lastSyncTimeLocal = lastSyncTimeUtc.ToLocalTime()

                    ' 3. 사용자가 읽기 편한 형식으로 포맷하여 최종 결과를 반환합니다.
                    Return $"마지막 동기화 시간: {lastSyncTimeLocal}"

                Else
                    Dim errorContent = Await response.Content.ReadAsStringAsync()
                    ' The body is appended because the status code and reason phrase alone do not
                    ' carry the service's error details.
                    Return $"API 호출 오류: ({response.StatusCode}) {response.ReasonPhrase}{vbCrLf}{errorContent}"
                End If
            End Using

        Catch ex As Exception
            ' 최상위 예외 처리
            Dim sb As New Text.StringBuilder()
            sb.AppendFormat("[Outer Exception] {0}", ex.Message)

            ' Only one inner level is reported. On .NET Framework, the network cause of an
            ' HttpRequestException is usually its inner WebException.
            If ex.InnerException IsNot Nothing Then
                sb.AppendFormat("{0}[Inner Exception] {1}", vbCrLf, ex.InnerException.Message)
            End If

            Return sb.ToString()
        End Try
    End Function
End Class
