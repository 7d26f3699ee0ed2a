''' <summary>
''' Builds a self-contained HTML month-end revenue report from a list of dashboard rows and a date
''' range, and returns it as one string. The single shared function first sums the rows' charge
''' columns, then appends to one StringBuilder, in document order, the embedded stylesheet, a
''' toolbar with a print button, a header with a logo or a text fallback, two rows of summary cards
''' and one table row per input row. Apart from its arguments, it reads only the logo from the
''' InvoiceConfig instance.
''' </summary>
Public Class EOMHtmlGenerator

    ''' <summary>
    ''' Rows are written in the order given, with no sorting or filtering. An empty list still
    ''' yields a full page, with zero totals, a customer count of 0 and an empty table body.
    ''' dashboardData must not be Nothing, because its Count is read before any output is built.
    ''' </summary>
    Public Shared Function GenerateEOMSummary(dashboardData As List(Of frmEOMDashboard.DashboardRow), startDate As Date, endDate As Date) As String
        Dim sb As New System.Text.StringBuilder()
        Dim config = InvoiceConfig.GetInstance()

        ' This counts rows, not distinct customers, so two rows for the same customer code add 2
        ' to the ACTIVE CUSTOMERS card.
        Dim grandTotalVal = dashboardData.Count
        Dim totalRev As Decimal = dashboardData.Sum(Function(x) x.GrandTotal)
        Dim totalGST As Decimal = dashboardData.Sum(Function(x) x.GST)
        Dim totalSubtotal As Decimal = dashboardData.Sum(Function(x) x.SubTotal)
        Dim totalStorage As Decimal = dashboardData.Sum(Function(x) x.Storage)
        ' Receiving, unloading, shipping and other are lumped together, while storage is kept
        ' apart, so the two lower cards together cover all five charge columns. For example, 10 +
        ' 5 + 20 + 2 in one row adds 37 here.
        Dim totalOther As Decimal = dashboardData.Sum(Function(x) x.Receiving + x.Unloading + x.Shipping + x.Other)

        sb.AppendLine("<!DOCTYPE html>")
        sb.AppendLine("<html><head>")
        sb.AppendLine("<meta charset='utf-8'>")
        ' Only startDate names the month in the title and toolbar. The "MMM yyyy" pattern uses the
        ' current culture's month abbreviations.
        sb.AppendLine("<title>EOM Summary - " & startDate.ToString("MMM yyyy") & "</title>")
        sb.AppendLine("<style>")
        sb.AppendLine("* { box-sizing: border-box; margin: 0; padding: 0; }")
        sb.AppendLine("body { font-family: 'Segoe UI', Arial, sans-serif; font-size: 9pt; color: #222; background: #525659; margin: 0; padding: 20px; }")
        sb.AppendLine(".page { background: white; width: 21.59cm; min-height: 27.94cm; margin: 0 auto; padding: 1.2cm 1cm; box-shadow: 0 0 10px rgba(0,0,0,0.4); position: relative; }")

        ' The print rules strip the grey backdrop and page shadow, hide the toolbar, and let the
        ' page fill a letter sheet, so the printout shows only the report body.
        sb.AppendLine("@media print {")
        sb.AppendLine("  body { background: white; padding: 0; margin: 0; }")
        sb.AppendLine("  .page { box-shadow: none; margin: 0; width: 100%; min-height: auto; padding: 0.5cm 0.8cm; }")
        sb.AppendLine("  .toolbar { display: none !important; }")
        sb.AppendLine("  @page { size: letter; margin: 8mm 5mm; }")
        sb.AppendLine("}")

        ' On screen the toolbar is fixed over the top of the page and stays visible while
        ' scrolling. It is only hidden by the print rules above.
        sb.AppendLine(".toolbar { position: fixed; top: 0; left: 0; right: 0; z-index: 9999; background: linear-gradient(135deg, #0f2027, #203a43); padding: 10px 24px; display: flex; align-items: center; gap: 12px; box-shadow: 0 2px 12px rgba(0,0,0,0.4); }")
        sb.AppendLine(".toolbar .t-title { color: #fff; font-size: 11pt; margin-right: auto; }")
        sb.AppendLine(".toolbar button { padding: 8px 20px; border: none; border-radius: 6px; font-size: 10pt; font-weight: 700; cursor: pointer; transition: all 0.2s; }")
        sb.AppendLine(".btn-print { background: #3b82f6; color: white; }")

        sb.AppendLine(".hdr-row { display: flex; justify-content: space-between; align-items: flex-end; border-bottom: 3px solid #000; padding-bottom: 10px; margin-bottom: 20px; }")
        sb.AppendLine(".logo-block { font-size:24pt; font-weight:900; color:#003366; }")
        sb.AppendLine(".doc-title { font-size: 20pt; font-weight: 800; text-align: right; letter-spacing:-1px; }")

        sb.AppendLine(".summary-cards { display: flex; gap: 15px; margin-bottom: 25px; }")
        sb.AppendLine(".card { flex: 1; background: #f8fafc; border: 1px solid #e2e8f0; border-radius: 8px; padding: 15px; text-align: center; }")
        sb.AppendLine(".card-title { font-size: 9pt; color: #64748b; font-weight: 700; text-transform: uppercase; margin-bottom: 8px; }")
        sb.AppendLine(".card-val { font-size: 18pt; font-weight: 800; color: #0f172a; }")
        sb.AppendLine(".card-val.blue { color: #2563eb; }")
        sb.AppendLine(".card-val.green { color: #16a34a; }")

        sb.AppendLine(".dtbl { width: 100%; border-collapse: collapse; font-size: 8.5pt; }")
        sb.AppendLine(".dtbl th { background: #1e293b; color: white; padding: 8px 5px; font-weight: 700; text-align: right; }")
        sb.AppendLine(".dtbl th.l { text-align: left; }")
        sb.AppendLine(".dtbl td { padding: 6px 5px; border-bottom: 1px solid #ddd; text-align: right; }")
        sb.AppendLine(".dtbl td.l { text-align: left; font-weight: 600; }")
        sb.AppendLine(".dtbl tr:nth-child(even) { background: #f1f5f9; }")
        sb.AppendLine(".dtbl .g-tot { font-weight: 800; color: #0f172a; }")

        sb.AppendLine("</style></head><body>")

        sb.AppendLine("<div class='toolbar'>")
        sb.AppendLine("<div class='t-title'>EOM Summary: <b>" & startDate.ToString("MMM yyyy") & "</b></div>")
        ' The button only opens the browser's print dialog. Whether a PDF is produced depends on
        ' the printer the user picks there.
        sb.AppendLine("<button class='btn-print' onclick='window.print()'>&#128424; Print PDF</button>")
        sb.AppendLine("</div>")

        sb.AppendLine("<div class='page'>")

        ' Header
        sb.AppendLine("<div class='hdr-row'>")
        sb.AppendLine("<div class='logo-block'>")
        ' Whatever GetLogoBase64 returns is placed directly as the img src. Nothing or an empty
        ' string falls back to the plain-text name.
        Dim logoB64 = config.GetLogoBase64()
        If Not String.IsNullOrEmpty(logoB64) Then
            sb.AppendLine("<img src='" & logoB64 & "' style='height:80px; width:auto; border:none;' alt='POLAR ★ DEPOT' />")
        Else
            sb.AppendLine("POLAR ★ DEPOT")
        End If
        sb.AppendLine("<div style='font-size:10pt; color:#666;'>EXECUTIVE SUMMARY</div></div>")

        ' Both ends of the range appear only here, as yyyy-MM-dd. endDate is used nowhere else in
        ' the report.
        sb.AppendLine("<div class='doc-title'>MONTH END REVENUE<br><span style='font-size:12pt; color:#444;'>" & startDate.ToString("yyyy-MM-dd") & " to " & endDate.ToString("yyyy-MM-dd") & "</span></div>")
        sb.AppendLine("</div>")

        ' Summary Cards Top
        sb.AppendLine("<div class='summary-cards'>")
        ' The "#,##0.00" pattern groups thousands and keeps two decimals, so 1234567.5 shows as
        ' 1,234,567.50. The separators follow the current culture.
        sb.AppendLine("<div class='card'><div class='card-title'>TOTAL REVENUE</div><div class='card-val blue'>$" & totalRev.ToString("#,##0.00") & "</div></div>")
        sb.AppendLine("<div class='card'><div class='card-title'>SUBTOTAL (BEFORE GST)</div><div class='card-val'>$" & totalSubtotal.ToString("#,##0.00") & "</div></div>")
        sb.AppendLine("<div class='card'><div class='card-title'>TOTAL GST</div><div class='card-val'>$" & totalGST.ToString("#,##0.00") & "</div></div>")
        sb.AppendLine("</div>")

        ' Summary Cards Bottom
        sb.AppendLine("<div class='summary-cards'>")
        ' These two cards use "#,##0", which rounds to whole dollars, so 1234.56 shows as $1,235.
        ' The cells in the table below keep cents.
        sb.AppendLine("<div class='card'><div class='card-title'>STORAGE RATIO</div><div class='card-val green'>$" & totalStorage.ToString("#,##0") & "</div></div>")
        sb.AppendLine("<div class='card'><div class='card-title'>HANDLING/OTHER RATIO</div><div class='card-val green'>$" & totalOther.ToString("#,##0") & "</div></div>")
        sb.AppendLine("<div class='card'><div class='card-title'>ACTIVE CUSTOMERS</div><div class='card-val'>" & grandTotalVal.ToString() & "</div></div>")
        sb.AppendLine("</div>")


        sb.AppendLine("<table class='dtbl'>")
        sb.AppendLine("<thead><tr>")
        sb.AppendLine("<th class='l'>CUSTOMER</th>")
        sb.AppendLine("<th>RECEIVING</th>")
        sb.AppendLine("<th>UNLOADING</th>")
        sb.AppendLine("<th>STORAGE</th>")
        sb.AppendLine("<th>SHIPPING</th>")
        sb.AppendLine("<th>OTHER</th>")
        sb.AppendLine("<th>SUBTOTAL</th>")
        sb.AppendLine("<th>GST</th>")
        sb.AppendLine("<th>GRAND TOTAL</th>")
        sb.AppendLine("</tr></thead><tbody>")

        ' Each value is concatenated into its cell as it stands. The customer cell joins CCode and
        ' CustomerName with " - ".
        For Each row In dashboardData
            sb.AppendLine("<tr>")
            sb.AppendLine("<td class='l'>" & row.CCode & " - " & row.CustomerName & "</td>")
            sb.AppendLine("<td>" & row.Receiving.ToString("#,##0.00") & "</td>")
            sb.AppendLine("<td>" & row.Unloading.ToString("#,##0.00") & "</td>")
            sb.AppendLine("<td>" & row.Storage.ToString("#,##0.00") & "</td>")
            sb.AppendLine("<td>" & row.Shipping.ToString("#,##0.00") & "</td>")
            sb.AppendLine("<td>" & row.Other.ToString("#,##0.00") & "</td>")
            sb.AppendLine("<td>" & row.SubTotal.ToString("#,##0.00") & "</td>")
            sb.AppendLine("<td>" & row.GST.ToString("#,##0.00") & "</td>")
            ' Only the grand total cell carries a dollar sign and the bold g-tot style. The other
            ' money columns show bare numbers.
            sb.AppendLine("<td class='g-tot'>$" & row.GrandTotal.ToString("#,##0.00") & "</td>")
            sb.AppendLine("</tr>")
        Next

        ' The closing tags mirror the opening order: the table first, then the page div, then the
        ' body and html.
        sb.AppendLine("</tbody></table>")
        sb.AppendLine("</div>")
        sb.AppendLine("</body></html>")

        Return sb.ToString()
    End Function

End Class
