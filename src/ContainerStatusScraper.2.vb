Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Scrapes a terminal's import status page for one container. Results and all failures come back as
''' strings.
''' </summary>
Partial Public Class ContainerStatusScraper

    ''' <summary>
    ''' 컨테이너 번호를 받아 상태를 조회하고, 결과를 깔끔한 문자열로 반환합니다.
    ''' </summary>
    ''' <param name="containerNumber">조회할 컨테이너 번호</param>
    ''' <returns>형식화된 컨테이너 상태 정보 또는 오류 메시지</returns>
    Public Shared Async Function FetchStatusAsync(containerNumber As String) As Task(Of String)

        ' 1. 컨테이너 번호 유효성 검사
        If String.IsNullOrWhiteSpace(containerNumber) Then Return "컨테이너 번호를 입력해주세요."

        Try
            ' 2. 조회 URL 및 Post 데이터 설정
            Dim url As String = "https://webservices.globalterminals.com/tsiWebServiceClient/importContainerStatus.jsp"
            Dim request As HttpWebRequest = WebRequest.Create(url)
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            ' The number is trimmed and escaped so spaces, & or = in the input cannot break the
            ' form body. The terminal and op fields are fixed.
            Dim postData As String = $"terminal=ALL&container={Uri.EscapeDataString(containerNumber.Trim())}&op=Submit"
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postData)
            ' ContentLength is the UTF-8 byte count, not the character count, and must be set
            ' before the request stream is opened.
            request.ContentLength = byteArray.Length

            ' 3. Post 데이터 전송 및 응답 수신
            Using dataStream As Stream = Await request.GetRequestStreamAsync()
                Await dataStream.WriteAsync(byteArray, 0, byteArray.Length)
            End Using

            Dim responseHtml As String = ""
            Using response As HttpWebResponse = CType(Await request.GetResponseAsync(), HttpWebResponse)
                Using reader As StreamReader = New StreamReader(response.GetResponseStream())
                    responseHtml = Await reader.ReadToEndAsync()
                End Using
            End Using

            ' 4. 결과 데이터 없음 처리
            If responseHtml.Contains("0 results returned") OrElse responseHtml.Contains("No Results returned") Then
                ' This runs before table parsing so an empty result is not reported as a parse
                ' failure.
                Return "조회된 데이터가 없습니다. (유효하지 않은 컨테이너 번호)"
            End If

            ' 5. 메인 테이블의 tbody 내용 추출
            Dim tbodyMatch = Regex.Match(responseHtml, "<tbody.*?>(.*?)</tbody>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            ' The lazy match keeps only the first tbody on the page.
            If Not tbodyMatch.Success Then Return "정보를 찾을 수 없습니다. (HTML 구조 파싱 실패)"

            ' 6. tbody 내의 첫 번째 데이터 행(tr) 내용 추출
            Dim trMatch = Regex.Match(tbodyMatch.Groups(1).Value, "<TR>(.*?)</TR>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            ' Only the first row is read, and only a bare <TR> or <tr> tag matches. A row tag with
            ' attributes is skipped, and the same holds for <TD> cells below.
            If Not trMatch.Success Then Return "정보를 찾을 수 없습니다. (데이터 행 파싱 실패)"

            ' 7. 행(tr) 내의 모든 데이터 셀(td) 내용을 순서대로 추출
            Dim tdMatches = Regex.Matches(trMatch.Groups(1).Value, "<TD>(.*?)</TD>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

            ' 8. 추출된 셀 개수가 13개 이상인지 확인하여 안정성 확보
            If tdMatches.Count >= 13 Then

                ' &nbsp;를 제거하고 앞뒤 공백을 정리하는 로컬 함수 정의
                Dim cleanCell = Function(s As String) s.Replace("&nbsp;", "").Trim()

                ' Cells map by fixed position 0 to 12. Any cells past 12 are ignored.
                Dim sb As New StringBuilder()
                sb.AppendLine("===================================")
                sb.AppendLine($" [{cleanCell(tdMatches(2).Groups(1).Value)}] - {cleanCell(tdMatches(0).Groups(1).Value)}")
                sb.AppendLine("===================================")

                ' 순서대로 값을 매칭
                sb.AppendLine($"• Status: {cleanCell(tdMatches(1).Groups(1).Value)}")
                sb.AppendLine($"• Vessel/Line: {cleanCell(tdMatches(3).Groups(1).Value)} / {cleanCell(tdMatches(4).Groups(1).Value)}")
                sb.AppendLine($"• Time In: {cleanCell(tdMatches(5).Groups(1).Value)}")
                sb.AppendLine($"• Time Out: {cleanCell(tdMatches(6).Groups(1).Value)}")
                sb.AppendLine($"• Location: {cleanCell(tdMatches(7).Groups(1).Value)}")
                sb.AppendLine($"• Customs Release: {cleanCell(tdMatches(8).Groups(1).Value)}")
                sb.AppendLine($"• Line Release: {cleanCell(tdMatches(9).Groups(1).Value)}")
                sb.AppendLine($"• Holds: {cleanCell(tdMatches(10).Groups(1).Value)}")
                sb.AppendLine($"• Outbound Carrier: {cleanCell(tdMatches(11).Groups(1).Value)}")
                sb.AppendLine($"• Last Free Day: {cleanCell(tdMatches(12).Groups(1).Value)}")

                Return sb.ToString()
            Else
                Return "HTML 파싱 실패: 예상된 컬럼 수와 다릅니다."
            End If

        Catch ex As Exception
            ' Error HTTP statuses also land here, because GetResponseAsync throws WebException for
            ' them.
            Return "통신 중 오류가 발생했습니다: " & ex.Message
        End Try

    End Function

End Class
