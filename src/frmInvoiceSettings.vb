''' <summary>
''' Lets a user choose which invoice fields are shown for one customer, in four groups: General,
''' Receiving, Shipping and Unloading. On load, the four key arrays fill four checked lists. Each
''' item is then checked from the dictionary returned by dbMgr, or from built-in defaults when its
''' key is not stored. Save rebuilds a dictionary from every list item, keyed as group, underscore,
''' item text. It passes that to dbMgr and closes the form only if the call does not throw.
''' </summary>
Public Class frmInvoiceSettings

    Private _customerID As String
    Private _customerName As String
    Private dbMgr As New DatabaseManager()

    Private ReadOnly generalKeys As String() = {
        "ShowSection4",
        "ShowPO"
    }

    ''' <summary>
    ''' Receiving and Unloading list the same names, but their keys get different group prefixes, so
    ''' each group's choices are stored separately.
    ''' </summary>
    Private ReadOnly receiveKeys As String() = {
        "Pronumber", "Carrier", "Shipper", "Ship_no", "Carrier_No",
        "Comments", "ConSize", "UnloadingHR",
        "NofRpallet", "NofCPallet", "NofPicture"
    }

    Private ReadOnly unloadingKeys As String() = {
        "Pronumber", "Carrier", "Shipper", "Ship_no", "Carrier_No",
        "Comments", "ConSize", "UnloadingHR",
        "NofRpallet", "NofCPallet", "NofPicture"
    }

    Private ReadOnly shipKeys As String() = {
        "Pronumber", "C_Name", "Carrier", "Destination", "Release_Num",
        "Cross_Dock", "Carrier_No", "Sales_No", "Comments", "Temperature",
        "NofRpallet", "NofCpallet", "ISUrgent", "NofCase", "LabourHr"
    }

    ''' <summary>
    ''' custID keys both the load and the save calls; custName only feeds the title label.
    ''' </summary>
    Public Sub New(custID As String, custName As String)
        InitializeComponent()
        _customerID = custID
        _customerName = custName
    End Sub

    Private Sub frmInvoiceSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lblTitle.Text = "Invoice Display Settings for: " & _customerName

        ' 1. Populate Listboxes
        For Each item As String In generalKeys
            chkListGeneral.Items.Add(item)
        Next
        For Each item As String In receiveKeys
            chkListReceiving.Items.Add(item)
        Next
        For Each item As String In shipKeys
            chkListShipping.Items.Add(item)
        Next
        For Each item As String In unloadingKeys
            chkListUnloading.Items.Add(item)
        Next

        ' 2. Load Settings
        Dim currentSettings As Dictionary(Of String, Boolean) = dbMgr.GetCustomerInvoiceSettings(_customerID)

        ' 3. Check Items
        SetCheckedStatus(chkListGeneral, "General", currentSettings)
        ' These calls walk the items already added to each list, so they must run after the lists
        ' are filled.
        SetCheckedStatus(chkListReceiving, "Receiving", currentSettings)
        SetCheckedStatus(chkListShipping, "Shipping", currentSettings)
        SetCheckedStatus(chkListUnloading, "Unloading", currentSettings)

    End Sub

    ''' <summary>
    ''' Builds the same "group_key" string that CollectCheckedStatus saves. A stored value always
    ''' wins. For example, with nothing stored, "Shipping_Temperature" gives True,
    ''' "Receiving_Temperature" gives False, and any General key gives True.
    ''' </summary>
    Private Function IsColumnVisibleOrDefault(group As String, key As String, settings As Dictionary(Of String, Boolean)) As Boolean
        Dim fullKey As String = group & "_" & key

        If settings.ContainsKey(fullKey) Then
            Return settings(fullKey)
        End If

        ' Default Visibility Rules (If the key is NOT in the database yet, show these fields)
        If group = "General" Then Return True

        ' Receiving and Unloading share one default rule.
        If group = "Receiving" OrElse group = "Unloading" Then
            Return key = "Pronumber" OrElse key = "Carrier" OrElse
                   key = "Carrier_No"
        End If
        If group = "Shipping" Then Return key = "Pronumber" OrElse key = "Carrier" OrElse
                   key = "Temperature" OrElse key = "Carrier_No"

        ' Any group not named above defaults to hidden.
        Return False
    End Function

    ' Helper function to set initial checked state
    Private Sub SetCheckedStatus(chkList As CheckedListBox, group As String, settings As Dictionary(Of String, Boolean))
        For i As Integer = 0 To chkList.Items.Count - 1
            Dim key As String = chkList.Items(i).ToString()
            Dim isVisible As Boolean = IsColumnVisibleOrDefault(group, key, settings)
            chkList.SetItemChecked(i, isVisible)
        Next
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        ' Collect settings from all lists
        Dim newSettings As New Dictionary(Of String, Boolean)()

        ' Every item is written whether checked or not. After one save, each key has an explicit
        ' value, and later loads no longer fall back to defaults.
        CollectCheckedStatus(chkListGeneral, "General", newSettings)
        CollectCheckedStatus(chkListReceiving, "Receiving", newSettings)
        CollectCheckedStatus(chkListShipping, "Shipping", newSettings)
        CollectCheckedStatus(chkListUnloading, "Unloading", newSettings)

        ' Save to database
        Try
            ' Close sits inside Try so a failed save keeps the form open with the user's choices
            ' intact.
            dbMgr.SaveCustomerInvoiceSettings(_customerID, newSettings)
            MsgBox("Settings saved successfully.", vbInformation)
            Me.Close()
        Catch ex As Exception
            MsgBox("Error saving settings: " & ex.Message, vbCritical)
        End Try
    End Sub

    ' Helper function to gather checked status
    Private Sub CollectCheckedStatus(chkList As CheckedListBox, group As String, settings As Dictionary(Of String, Boolean))
        For i As Integer = 0 To chkList.Items.Count - 1
            Dim key As String = chkList.Items(i).ToString()
            Dim fullKey As String = group & "_" & key
            ' Indexer assignment overwrites an existing key instead of throwing on a duplicate.
            settings(fullKey) = chkList.GetItemChecked(i)
        Next
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without saving, so any checkbox changes are discarded.
        Me.Close()
    End Sub

End Class
