' Downloads a public search page for one container number and extracts a status text from its HTML
' with regular expressions. It returns an empty string whenever the marker table, its first row or
' enough cells are missing. A failed request raises from GetStringAsync rather than returning
' empty.
Imports System.Net.Http

Partial Public Class ContainerStatusScraper
    Public Shared Async Function GetStatusAsync(containerNo As String) As Task(Of String)
        Dim url = $"https://tq.turkald.com/search?keyword={containerNo}"
        Using client As New HttpClient()
            Dim html = Await client.GetStringAsync(url)

            Dim tableMatch = Text.RegularExpressions.Regex.Match(html, "(?s)<table[^>]*>.*?___NÃœKLEAR.*?</table>", System.Text.RegularExpressions.RegexOptions.Singleline)
            If Not tableMatch.Success Then Return ""

            Dim rowMatch = Text.RegularExpressions.Regex.Match(tableMatch.Value, "(?s)<tr>.*?</tr>")
            If Not rowMatch.Success Then Return ""

            Dim cellMatches = Text.RegularExpressions.Regex.Matches(rowMatch.Value, "<td>(.*?)</td>")
            ' The status comes from the fifth cell, so a row with fewer than five cells counts as
            ' not found. For example, cells A, B, C, D and "&nbsp;Discharged " give "Discharged".
            If cellMatches.Count < 5 Then Return ""

            Dim Clean = Function(input As String) As String
                            Return Net.WebUtility.HtmlDecode(input.Replace("&#8209;", "-").Replace("&nbsp;", " ")).Trim()
                        End Function

            Dim status = Clean(cellMatches(4).Groups(1).Value)


            Return status
        End Using
    End Function

End Class
