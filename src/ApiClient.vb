' Wraps an inventory web API in async methods that each send a GET through one HttpClient shared
' by all instances. The shared constructor sets the base address, a JSON Accept header and a key
' header once, before any instance is used, so every call carries them. Each method builds a
' relative URL with query parameters and throws on a non-success status. It then returns either
' the raw body text or one field read from a JSON object.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json

Public Class ApiClient
    ''' <summary>
    ''' Shared rather than per instance, so the default headers set below apply to every request
    ''' from every ApiClient.
    ''' </summary>
    Private Shared ReadOnly client As New HttpClient()
    Private Const BaseUrl As String = "https://inventory-api.example"
    Private Const FunctionKey As String = "YOUR_FUNCTION_KEY"

    Shared Sub New()
        client.BaseAddress = New Uri(BaseUrl)
        client.DefaultRequestHeaders.Accept.Clear()
        client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
        client.DefaultRequestHeaders.Add("x-functions-key", FunctionKey)
    End Sub

    Public Async Function GetOrderCountAsync() As Task(Of Integer)
        Using response As HttpResponseMessage = Await client.GetAsync("/api/GetOrderCount")
        response.EnsureSuccessStatusCode()
        Dim content As String = Await response.Content.ReadAsStringAsync()
        ' Parse the JSON response.
        Dim result = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, Integer))(content)
        ' The Dictionary indexer throws KeyNotFoundException if the body has no order_count key.
        Return result("order_count")
        End Using
    End Function

    Public Async Function GetOnOrderDataAsync(Optional activeState As String = "1") As Task(Of String)
        ' Build URL with parameters.
        Dim url As String = $"/api/GetOnOrderData?active_state={activeState}"
        Using response As HttpResponseMessage = Await client.GetAsync(url)
        response.EnsureSuccessStatusCode()
        Return Await response.Content.ReadAsStringAsync()
        End Using
    End Function

    Public Async Function GetOnOrderItemDataAsync(orderId As Integer) As Task(Of String)
        Dim url As String = $"/api/GetOnOrderItemData?order_id={orderId}"
        Using response As HttpResponseMessage = Await client.GetAsync(url)
        response.EnsureSuccessStatusCode()
        Return Await response.Content.ReadAsStringAsync()
        End Using
    End Function

    Public Async Function UpdateOnOrderStatusAsync(orderIds As List(Of Integer), cancel As Boolean) As Task(Of Boolean)
        ' For ids {3, 7} and cancel True this builds order_ids=3,7&cancel=True. An empty list
        ' gives order_ids= with nothing after it.
        Dim url As String = $"/api/UpdateOnOrderStatus?order_ids={String.Join(",", orderIds)}&cancel={cancel}"
        Using response As HttpResponseMessage = Await client.GetAsync(url)
        response.EnsureSuccessStatusCode()
        Dim content As String = Await response.Content.ReadAsStringAsync()
        Dim result = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(content)
        ' Any status text other than exactly "changes made" returns False.
        Return result("status") = "changes made"
        End Using
    End Function

    Public Async Function GetOnOrderStatusAsync(orderId As Integer) As Task(Of Boolean)
        Dim url As String = $"/api/GetOnOrderStatus?order_id={orderId}"
        Using response As HttpResponseMessage = Await client.GetAsync(url)
        response.EnsureSuccessStatusCode()
        Dim content As String = Await response.Content.ReadAsStringAsync()
        Dim result = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(content)
        ' Any status text other than exactly "cancelled" returns False.
        Return result("status") = "cancelled"
        End Using
    End Function

    Public Async Function ImportOnOrderAsync(orderIds As List(Of Integer), username As String) As Task(Of Boolean)
        ' Only the username is escaped, so a space in it is sent as %20.
        Dim url As String = $"/api/ImportOnOrder?order_ids={String.Join(",", orderIds)}&username={Uri.EscapeDataString(username)}"
        Using response As HttpResponseMessage = Await client.GetAsync(url)
        response.EnsureSuccessStatusCode()
        ' A failed status has already thrown above, so this method never returns False.
        Return True
        End Using
    End Function


End Class
