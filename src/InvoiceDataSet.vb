''' <summary>
''' The data InvoiceReport.rdlc is bound to: one InvoiceHeader row and the invoice's InvoiceDetails
''' lines (frmRDLCViewer hands both tables to the report under these names).
''' </summary>
Public Class InvoiceDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "InvoiceDataSet"
        Dim h = Tables.Add("InvoiceHeader")
        For Each c In {"InvoiceNumber", "CustomerID", "CustomerName", "CustomerAddress", "CustomerCity", "CustomerProv", "CustomerPostal", "Branch"}
            h.Columns.Add(c, GetType(String))
        Next
        For Each c In {"InvoiceDate", "BillingPeriodStart", "BillingPeriodEnd"}
            h.Columns.Add(c, GetType(Date))
        Next
        h.Columns.Add("TotalAmount", GetType(Decimal))
        Dim d = Tables.Add("InvoiceDetails")
        For Each c In {"FeeCategory", "FeeType", "ReferenceNumber", "PoNumber", "Description", "Unit"}
            d.Columns.Add(c, GetType(String))
        Next
        d.Columns.Add("TransactionDate", GetType(Date))
        For Each c In {"Quantity", "Rate", "Amount"}
            d.Columns.Add(c, GetType(Decimal))
        Next
    End Sub
End Class
