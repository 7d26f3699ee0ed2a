' Wraps calls to an inventory web API through one shared HttpClient whose base address comes from
' application settings. Each function sends one GET or POST and logs the status and body of a
' non-success response to the debug output. Every failure, thrown exceptions included, becomes a
' fallback value instead of an error: String.Empty for raw JSON reads, False for updates and
' status checks, and -1 for the order count. POST bodies are anonymous objects serialized with
' Json.NET into UTF-8 JSON. The functions share only the client and need no particular call order.
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json

Public Class ApiClient
    Shared ReadOnly client As New HttpClient With {
        .BaseAddress = New Uri(My.Settings.InventoryApiUrl),
        .Timeout = TimeSpan.FromMinutes(3)
    }

    Public Class InventoryCount
        Public Property total As Integer
    End Class

    Private Class OrderCountResponse
        Public Property count As Integer
    End Class

    ' OnOrder 데이터 조회 API 호출
    Public Shared Async Function GetOnOrderDataAsync(Optional active As String = "-1") As Task(Of String)
        Try
            ' The active value goes into the query without URL encoding, so the default gives
            ' /api/GetOnOrderData?active=-1. A successful but empty body returns the same
            ' String.Empty that marks failure.
            Using response = Await client.GetAsync($"/api/GetOnOrderData?active={active}")

                If response.IsSuccessStatusCode Then
                    Dim rawJson = Await response.Content.ReadAsStringAsync()
                    Return rawJson
                Else
                    Dim errorContent = Await response.Content.ReadAsStringAsync()
                    Debug.WriteLine($"API Error ({response.StatusCode}): {errorContent}")
                    Return String.Empty
                End If
            End Using
        Catch ex As Exception
            Debug.WriteLine($"API 호출 오류 (GetOnOrderDataAsync): {ex.Message}")
            Return String.Empty
        End Try
    End Function

    ' Order에 해당하는 OnOrderItem 데이터 조회 API 호출
    Public Shared Async Function GetOnOrderItemDataAsync(orderId As Integer) As Task(Of String)
        Try
            ' Same pattern as GetOnOrderDataAsync: raw JSON on success, String.Empty on an error
            ' status or exception.
            Using response = Await client.GetAsync($"/api/GetOnOrderItemData?orderId={orderId.ToString()}")

                If response.IsSuccessStatusCode Then
                    Dim rawJson = Await response.Content.ReadAsStringAsync()
                    Return rawJson
                Else
                    Dim errorContent = Await response.Content.ReadAsStringAsync()
                    Debug.WriteLine($"API Error ({response.StatusCode}): {errorContent}")
                    Return String.Empty
                End If
            End Using
        Catch ex As Exception
            Debug.WriteLine($"API 호출 오류 (GetOnOrderItemDataAsync): {ex.Message}")
            Return String.Empty
        End Try
    End Function

    ' OnOrder 상태 업데이트 API 호출
    Public Shared Async Function UpdateOnOrderStatusAsync(orderIds As List(Of Integer), isActive As Boolean) As Task(Of Boolean)
        Try
            ' The isActive argument is sent under the JSON key cancel, with the ids as an array,
            ' for example {"orderIds":[3,7],"cancel":true}.
            Dim requestObject = New With {
                .orderIds = orderIds,
                .cancel = isActive
            }
            Dim json As String = JsonConvert.SerializeObject(requestObject)

            Using content As New StringContent(json, Encoding.UTF8, "application/json")
                Using response = Await client.PostAsync("/api/UpdateOnOrderStatus", content)

                    ' Only the status code decides the result; the body of a success response is
                    ' never read.
                    If response.IsSuccessStatusCode Then
                        Return True
                    Else
                        Dim errorContent = Await response.Content.ReadAsStringAsync()
                        Debug.WriteLine($"API Error ({response.StatusCode}): {errorContent}")
                        Return False
                    End If
                End Using
            End Using
        Catch ex As Exception
            Debug.WriteLine($"API 호출 오류 (UpdateOnOrderStatusAsync): {ex.Message}")
            Return False
        End Try
    End Function

    ' OnOrder 주문건 신규 입고 API 호출
    Public Shared Async Function ImportOnOrderAsync(orderIds As List(Of Integer), username As String) As Task(Of Boolean)
        ' True only on a success status, False on an error status or exception.
        Try
            ' The ids go out as a JSON array next to the username, in the same shape as the status
            ' update body.
            Dim requestObject = New With {
                .orderIds = orderIds,
                .username = username
            }
            Dim json As String = JsonConvert.SerializeObject(requestObject)

            Using content As New StringContent(json, Encoding.UTF8, "application/json")
                Using response = Await client.PostAsync("/api/ImportOnOrder", content)

                    If response.IsSuccessStatusCode Then
                        Return True
                    Else
                        Dim errorContent = Await response.Content.ReadAsStringAsync()
                        Debug.WriteLine($"API Error ({response.StatusCode}): {errorContent}")
                        Return False
                    End If
                End Using
            End Using
        Catch ex As Exception
            Debug.WriteLine($"API 호출 오류 (ImportOnOrderAsync): {ex.Message}")
            Return False
        End Try
    End Function

    ' OnOrder Status 상태 확인 API 호출
    Public Shared Async Function GetOnOrderStatusAsync(orderId As Integer) As Task(Of Boolean)
        Try
            Using response = Await client.GetAsync($"/api/GetOnOrderStatus?orderId={orderId.ToString()}")

                If response.IsSuccessStatusCode Then
                    Dim json = Await response.Content.ReadAsStringAsync()
                    ' The anonymous template only gives the expected shape. A response without
                    ' isActive keeps the default False, so a missing field reads the same as an
                    ' inactive order or a failed call.
                    Dim result = JsonConvert.DeserializeAnonymousType(json, New With {
                        .isActive = False
                    })
                    Return result.isActive
                Else
                    Dim errorContent = Await response.Content.ReadAsStringAsync()
                    Debug.WriteLine($"API Error ({response.StatusCode}): {errorContent}")
                    Return False
                End If
            End Using
        Catch ex As Exception
            Debug.WriteLine($"API 호출 오류 (GetOnOrderStatusAsync): {ex.Message}")
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Returns the order count, or -1 when the request throws, the server answers with an error
    ''' status or the body is not a number.
    ''' </summary>
    Public Shared Async Function GetOrderCountAsync() As Task(Of Integer)
        Try
            Using response = Await client.GetAsync("/api/GetOrderCount")

                If response.IsSuccessStatusCode Then
                    Dim rawJson = Await response.Content.ReadAsStringAsync()
                    Debug.WriteLine($"API Response (countString): '{rawJson}'")

                    ' 서버에서 받은 값을 숫자로 직접 처리
                    Dim parsedCount As Integer = -1
                    ' A body that is not a bare integer, such as a quoted "5", returns -1 like an
                    ' error status, while surrounding whitespace still parses.
                    Dim parseSuccess = Integer.TryParse(rawJson, parsedCount)
                    Debug.WriteLine($"TryParse Success: {parseSuccess.ToString()}, Parsed Count: {parsedCount.ToString()}")

                    ' TryParse sets parsedCount to 0 when it fails, so this If is what turns a bad
                    ' body into -1. For example, "42" returns 42 and "abc" returns -1. A server
                    ' that itself answers -1 cannot be told apart from a failure.
                    Return If(parseSuccess, parsedCount, -1)
                Else
                    Dim errorContent = Await response.Content.ReadAsStringAsync()
                    Debug.WriteLine($"API Error ({response.StatusCode}): {errorContent}")
                    Return -1
                End If
            End Using
        Catch ex As Exception
            ' Timeouts and network faults end here, so callers get -1 rather than an exception.
            Debug.WriteLine($"API 호출 오류 (GetOrderCountAsync): {ex.Message}")
            Return -1
        End Try
    End Function
End Class
