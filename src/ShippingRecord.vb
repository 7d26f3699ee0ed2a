''' <summary>One Shipping record (header and its status and users), read by frmOutboundSub before it loads the order.</summary>
Public Structure ShippingRecord
    Public Status As String
    Public EnterBy As String
    Public LastModBy As String
    Public Owner, Consignee, Payor, Carrier, PoNumber, Owner_No, Carrier_no, Temperature, Comments, Last_Modby, Release_Num As String
    Public Ship_Date, Pickdate As Date
    Public Cross_Dock, IsUrgent, IsCancel As Boolean
    Public NofRpallet, NofCpallet, NofCase As Integer
    Public LabourHr, CancelCharge As Decimal
End Structure
