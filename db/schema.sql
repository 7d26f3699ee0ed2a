-- TelroTro database schema (database TORTEVAN), T-SQL as on SQL Server.
-- Tables and columns are those the program in src/*.vb reads and writes; keys are IDENTITY where
-- the code reads SCOPE_IDENTITY or never sets them. The SQL Server stand-in (stubs/SqlServer)
-- loads this file into a new SQLite database through its T-SQL rewriter; batches end at GO.
-- Column types marked "?" are guesses (no write-side evidence in the code).

-- ============================ core warehouse tables ============================

CREATE TABLE Inbound (                      -- receipts; key Pronumber (INSERT ...; SELECT SCOPE_IDENTITY())
  Pronumber        INT IDENTITY(1,1) PRIMARY KEY,
  Owner            NVARCHAR(50),
  Shipper          NVARCHAR(50),
  Carrier          NVARCHAR(50),
  Ponumber         NVARCHAR(50),
  Ship_no          NVARCHAR(50),
  Carrier_no       NVARCHAR(50),
  Memo             NVARCHAR(50),
  Post_Date        SMALLDATETIME,
  Recv_Date        SMALLDATETIME,
  Temperature      NVARCHAR(50),   -- may hold a comma list e.g. 'DRY,FROZEN'
  Pallets          INT,
  Status           NVARCHAR(50),   -- 'In-Work' | 'Reserved' | 'Posted'
  Enter_By         NVARCHAR(50),
  Comments         NVARCHAR(500),
  Instruction      NVARCHAR(4000), -- ? size unknown
  Timestamp        SMALLDATETIME,
  Last_Modby       NVARCHAR(50),
  Last_Mod         SMALLDATETIME,
  ConSize          NVARCHAR(50),
  Stime            SMALLDATETIME,
  ETime            SMALLDATETIME,
  UnloadingHR      FLOAT DEFAULT 0,
  NofRPallet       INT DEFAULT 0,
  NofCPallet       INT DEFAULT 0,
  NofPicture       INT DEFAULT 0,
  SealNo           NVARCHAR(50),
  NofSample        INT DEFAULT 0,
  ISTempTale       BIT DEFAULT 0,
  Location         NVARCHAR(50),   -- branch (BranchInfo.Location)
  ISContainer      BIT DEFAULT 0,
  IsCancel         BIT DEFAULT 0,
  ISInvoice        BIT DEFAULT 0,                 -- read as Boolean; NULL would throw in frmInboundSub.5
  InvoiceNumber    VARCHAR(50),
  -- the post (frmInboundSub.10) updates by ID: it equals Pronumber, set by trInbound_ID
  ID               INT,
  Posted           BIT DEFAULT 0,
  Last_Updatedby   NVARCHAR(50),
  Last_UpdatedDate DATETIME
);
CREATE INDEX ix_Inbound_Owner_Recv ON Inbound(Owner, Recv_Date);
CREATE INDEX ix_Inbound_Ponumber ON Inbound(Ponumber);

GO
CREATE TRIGGER trInbound_ID ON Inbound AFTER INSERT AS UPDATE Inbound SET ID = Pronumber WHERE ID IS NULL
GO

CREATE TABLE Inventory (                    -- one row per pallet/label; key ID (SCOPE_IDENTITY in frmInboundSub.6)
  ID               INT IDENTITY(1,1) PRIMARY KEY,
  LOT_No           NVARCHAR(50),
  LOT_Ext          NVARCHAR(50),   -- '00','01',...; MAX(Lot_Ext)+1 and CInt() used
  Item_Code        NVARCHAR(50),
  Item_Name        NVARCHAR(50),
  Qty              FLOAT,
  Current_Qty      FLOAT DEFAULT 0,
  Reserve_Qty      FLOAT DEFAULT 0,               -- arithmetic Reserve_Qty + x: NULL must not occur
  Ship_Qty         FLOAT DEFAULT 0,
  Recv_Qty         FLOAT,                         -- read only (frmOutboundSub.3)
  Customer_ID      NVARCHAR(50),   -- = owner code (TSCustomer.CCode)
  Barcode          NVARCHAR(50),   -- LOT_No + '-' + LOT_Ext
  JobID            INT,
  Receive_ID       INT DEFAULT 0,                 -- -> Inbound.Pronumber (0 = unassigned)
  SShip_ID         INT DEFAULT 0,                 -- -> Shipping.Pronumber (0 = none)
  Received_Date    SMALLDATETIME,
  Ship_Date        SMALLDATETIME,
  Expire_Date      SMALLDATETIME,
  Create_Date      SMALLDATETIME,
  Location         NVARCHAR(50),   -- e.g. 'CALGARY CENTRE'
  Building         NVARCHAR(50),   -- 'Dry'/'DRY','CL','FZ'
  Aisle            NVARCHAR(50),
  Bay              NVARCHAR(50),
  Rack             NVARCHAR(50),
  Pallets          INT,                           -- Int parameter; sums read via Convert.ToDecimal (FLOAT also plausible)
  Active           BIT,
  User_ID          INT,
  Last_Trans       NVARCHAR(50),
  Last_Trans_Date  SMALLDATETIME,
  Print_Location   NVARCHAR(50),
  IsCrossD         BIT DEFAULT 0,
  Comment          NVARCHAR(200),  -- ? size
  Diff_Ext         NVARCHAR(50)
);
CREATE INDEX ix_Inventory_Receive ON Inventory(Receive_ID);
CREATE INDEX ix_Inventory_SShip ON Inventory(SShip_ID);
CREATE INDEX ix_Inventory_Lot ON Inventory(LOT_No, LOT_Ext);
CREATE INDEX ix_Inventory_Barcode ON Inventory(Barcode);
CREATE INDEX ix_Inventory_Customer ON Inventory(Customer_ID);

CREATE TABLE Shipping (                     -- outbound orders; key Pronumber (SCOPE_IDENTITY in frmEOrder, frmOutboundSub.3)
  Pronumber        INT IDENTITY(1,1) PRIMARY KEY,
  Owner            NVARCHAR(50),
  Consignee        NVARCHAR(50),
  Ship_Date        SMALLDATETIME,
  Carrier          NVARCHAR(50),
  Payor            NVARCHAR(50),
  Destination      NVARCHAR(50),
  Release_Num      NVARCHAR(50),   -- 'ONLINE-<OrderID>' for e-orders
  Order_Date       SMALLDATETIME,
  PONumber         NVARCHAR(50),
  Cross_Dock       BIT DEFAULT 0,
  Enter_by         NVARCHAR(50),
  C_Name           NVARCHAR(50),
  C_Address        NVARCHAR(50),
  C_City           NVARCHAR(50),
  C_State          NVARCHAR(50),
  C_Phone          NVARCHAR(50),
  C_Email          NVARCHAR(50),
  Status           NVARCHAR(50),   -- 'E-Order','In-Work','Reserved','Posted'
  Carrier_No       NVARCHAR(50),
  Owner_No         NVARCHAR(50),
  Sales_No         NVARCHAR(50),
  Payment          NVARCHAR(50),
  Pickdate         SMALLDATETIME,
  Comments         NVARCHAR(500),
  Temperature      NVARCHAR(50),
  Last_Modby       NVARCHAR(50),
  Last_Mod         SMALLDATETIME,
  NofRpallet       INT DEFAULT 0,
  NofCpallet       INT DEFAULT 0,
  IsUrgent         BIT DEFAULT 0,
  NofCase          INT DEFAULT 0,
  LabourHr         DECIMAL(10,2) DEFAULT 0,
  IsCancel         BIT DEFAULT 0,
  CancelCharge     DECIMAL(10,2) DEFAULT 0,       -- written as Int, read as Decimal
  Pallets          INT,
  Location         NVARCHAR(50),
  InvoiceNumber    VARCHAR(50)
);
CREATE INDEX ix_Shipping_Owner_Ship ON Shipping(Owner, Ship_Date);

CREATE TABLE Ship_Item (                    -- a.k.a. SHIP_ITEM; key ID (MAX(ID), DELETE WHERE ID)
  ID               INT IDENTITY(1,1) PRIMARY KEY,
  Pronumber        INT,                           -- -> Shipping.Pronumber
  Inventory_ID     INT DEFAULT 0,                 -- -> Inventory.ID (0 = order-only line)
  Owner            NVARCHAR(50),
  QTY_ORDER        FLOAT,
  QTY              FLOAT,
  Item_Code        NVARCHAR(50),
  Lot_Num          NVARCHAR(50),
  Lot_Ext          NVARCHAR(50),
  Pallets          FLOAT,
  Enter_By         NVARCHAR(50),
  TimeStamp        SMALLDATETIME,
  Last_ModBy       NVARCHAR(50),
  Last_Mod         SMALLDATETIME
);
CREATE INDEX ix_ShipItem_Pro ON Ship_Item(Pronumber);
CREATE INDEX ix_ShipItem_Inv ON Ship_Item(Inventory_ID);

CREATE TABLE TSCustomer (                   -- customers/owners/carriers; key CCode (exists-check then INSERT/UPDATE)
  CCode            NVARCHAR(50) PRIMARY KEY,
  CType            NVARCHAR(10),   -- letters C,O,P,R,S (e.g. 'COPRS')
  CName            NVARCHAR(100),
  CAddress         NVARCHAR(100),
  CAddress2        NVARCHAR(100),
  CCity            NVARCHAR(50),
  CState           NVARCHAR(50),
  CZip             NVARCHAR(20),
  Country          NVARCHAR(50),
  CPhone           NVARCHAR(50),
  CPhone2          NVARCHAR(50),
  CFax             NVARCHAR(50),
  CContact         NVARCHAR(100),
  Email            NVARCHAR(255),
  Lot_Code         NVARCHAR(20),   -- lot number prefix
  EOMReport        BIT DEFAULT 0,
  EmailTemplate_In  NVARCHAR(4000),
  EmailTemplate_Out NVARCHAR(4000),
  EmailSubject_In  NVARCHAR(255),
  EmailSubject_Out NVARCHAR(255),
  Email_In         NVARCHAR(255),
  Email_Out        NVARCHAR(255),
  Branch           NVARCHAR(50),
  InvoiceReady     BIT DEFAULT 0
);

CREATE TABLE TSProduct (                    -- product master per owner; no key visible in code (rowid)
  Owner            NVARCHAR(50),
  Item_Num         NVARCHAR(50),
  Description      NVARCHAR(100),
  Location         NVARCHAR(50),
  Building         NVARCHAR(50),
  Aisle            NVARCHAR(50) DEFAULT '',
  Bay              NVARCHAR(50) DEFAULT '',
  Rack             NVARCHAR(50) DEFAULT '',
  TIHI             NVARCHAR(50) DEFAULT '' -- e.g. '10x5' or '8x4+3'
);
CREATE INDEX ix_TSProduct ON TSProduct(Item_Num, Owner);

CREATE TABLE LOT (                          -- lot/label print history ("Lot" and "LOT" both used)
  LOT_Code         NVARCHAR(50),
  Last_LotExt      INT,
  LOT_PCode        NVARCHAR(50),
  Lot_PName        NVARCHAR(50),
  Lot_Qty          FLOAT,
  Lot_CustomerID   NVARCHAR(50),
  Lot_User         INT,
  Lot_Page         INT,
  Lot_CDate        SMALLDATETIME,
  JobID            INT,                           -- MAX(JobID)+1 allocated by the app
  Active           BIT,
  Print_Location   NVARCHAR(50)
);
CREATE INDEX ix_LOT_Code ON LOT(LOT_Code);

CREATE TABLE Last_Lot (                     -- single-row counter (UPDATE without WHERE)
  Last_Lot         INT
);
INSERT INTO Last_Lot (Last_Lot) VALUES (0);

CREATE TABLE Inbound_ChkList (              -- expected-items checklist; key ID (SqlCommandBuilder needs it as PK)
  ID               INT IDENTITY(1,1) PRIMARY KEY,
  Pronumber        INT,                           -- -> Inbound.Pronumber
  Lot_No           NVARCHAR(50),
  Item_Code        NVARCHAR(50),
  Item_Name        NVARCHAR(50),
  Qty              FLOAT,
  TiHi             NVARCHAR(50),
  Note             NVARCHAR(200),
  AQty             FLOAT,                         -- recomputed from Inventory
  Comment          NVARCHAR(50),
  CUser            NVARCHAR(50)
);
CREATE INDEX ix_ChkList_Pro ON Inbound_ChkList(Pronumber);
CREATE INDEX ix_ChkList_Lot ON Inbound_ChkList(Lot_No);

CREATE TABLE IN_Container (                 -- container unloading queue; key PRONUMBER (anti-join import)
  PRONUMBER        INT PRIMARY KEY,               -- = Inbound.Pronumber (not identity)
  OWNER            NVARCHAR(50),
  CARRIER          NVARCHAR(50),
  PONUMBER         NVARCHAR(50),
  PALLETS          INT,
  CARRIER_NO       NVARCHAR(50),
  RECV_DATE        SMALLDATETIME,
  ACTIVE           BIT DEFAULT 0,                 -- 0 = pending, 1 = done
  Last_Modby       NVARCHAR(50),
  Last_Mod         DATETIME,
  Location         NVARCHAR(50)
);

CREATE TABLE IN_Unloader (                  -- workers per container
  Worker_Name      NVARCHAR(50),
  Pronumber        INT
);
CREATE INDEX ix_Unloader_Pro ON IN_Unloader(Pronumber);

CREATE TABLE Login (                        -- users; only Username is read by the code
  Username         NVARCHAR(50) PRIMARY KEY,
  User_ID          INT,                           -- ?
  Password         NVARCHAR(100)                  -- ?
);

CREATE TABLE Location (                     -- PDA put-away/move requests; key Loc_ID
  Loc_ID           INT IDENTITY(1,1) PRIMARY KEY,
  Barcode          NVARCHAR(50),
  New_Location     NVARCHAR(50),
  Date             DATETIME,
  ZENMEZO_Check    BIT DEFAULT 1,                 -- 1 = pending
  Aisle            NVARCHAR(50),
  Bay              NVARCHAR(50),
  Centre           NVARCHAR(50),
  Old_Location     NVARCHAR(50),
  Input_User       NVARCHAR(50),
  Input_Check      BIT DEFAULT 0,
  Job_Number       VARCHAR(20),    -- 'yyyyMMdd'
  Timestamp        DATETIME                       -- app writes the string 'yyyy/MM/dd HH:mm:ss'
);
CREATE INDEX ix_Location_Barcode ON Location(Barcode);

CREATE TABLE Location_Log (
  Loc_ID           INT,
  Lot_No           NVARCHAR(50),   -- holds the barcode
  Action           NVARCHAR(100),
  Date             DATETIME,
  Location         NVARCHAR(50)
);
CREATE INDEX ix_LocLog ON Location_Log(Loc_ID);

CREATE TABLE Pallet_Trans (                 -- pallet ledger; key ID
  ID               INT IDENTITY(1,1) PRIMARY KEY,
  Inbound_No       INT DEFAULT 0,                 -- 99 = manual/invoice booking
  Outbound_No      INT DEFAULT 0,
  Owner            NVARCHAR(50),
  PONumber         NVARCHAR(50),
  Description      NVARCHAR(50),
  Regular          INT DEFAULT 0,
  Chep             INT DEFAULT 0,
  Note             NVARCHAR(50),
  TDate            SMALLDATETIME,
  Username         NVARCHAR(50),
  Station          NVARCHAR(50),
  Trans_Time       SMALLDATETIME
);
CREATE INDEX ix_PalletTrans_Owner ON Pallet_Trans(Owner);

CREATE TABLE HISTORY_INVENTORY (            -- daily snapshot, read by frmChart only
  DATE             DATETIME,
  OWNER            NVARCHAR(50),
  BUILDING         NVARCHAR(50),
  PALLETS          INT
);

CREATE TABLE Note (                         -- pick lists: Type = 'Location' | 'ConSize' | 'Inbound'
  Note             NVARCHAR(500),
  Type             NVARCHAR(50)
);

CREATE TABLE BranchInfo (
  Location         NVARCHAR(50)
);

CREATE TABLE LSTemperature (
  Temperature      NVARCHAR(50)
);

CREATE TABLE OnOrder (                      -- local fallback copy of online orders
  OrderID          INT PRIMARY KEY,
  Active           BIT DEFAULT 1
);

CREATE TABLE OnOrder_Item (
  OrderID          INT,
  QTY              FLOAT,
  Item_Code        NVARCHAR(50),
  Lot_Num          NVARCHAR(50)
);

CREATE TABLE User_History (                 -- written by Module1.User_History (not in tree), read by frmUserHistory
  User_ID          INT,
  User_Name        NVARCHAR(50),
  Station          NVARCHAR(50),
  Inventory_ID     INT,
  Module           NVARCHAR(50),
  Action           NVARCHAR(200),
  Receive_ID       INT,
  Ship_ID          INT,
  Date             DATETIME
);
CREATE INDEX ix_UserHistory_Date ON User_History(Date);

CREATE TABLE User_Log (                     -- written by Module1.User_Log (not in tree); read as [TORTEVAN].[dbo].[User_Log]
  ID               INT IDENTITY(1,1) PRIMARY KEY,
  User_ID          INT,
  User_Name        NVARCHAR(50),
  Barcode          NVARCHAR(200),
  Action           NVARCHAR(200),
  Date             DATETIME,
  Station          NVARCHAR(50)
);

CREATE TABLE PDA_Weight (
  ID               INT IDENTITY(1,1) PRIMARY KEY,
  Lot_No           NVARCHAR(50),
  Barcode          NVARCHAR(50),
  Weight           FLOAT,
  Timestemp        DATETIME,                      -- sic
  Batch            NVARCHAR(50),
  Unit             NVARCHAR(20),
  Comment          NVARCHAR(200)
);

CREATE TABLE ShippingDocuments (            -- PDFArchiver (reader.GetInt32 on DocID AND Pronumber)
  DocID            INT IDENTITY(1,1) PRIMARY KEY,
  Pronumber        INT,
  DocType          NVARCHAR(50),
  PDFData          VARBINARY(MAX),                     -- varbinary(max) in SQL Server
  UploadDate       DATETIME,
  FilePath         NVARCHAR(400)
);

CREATE TABLE Attachments (                  -- read via CONN_A (second connection, DB unknown)
  PID              NVARCHAR(50),
  PType            NVARCHAR(10),   -- 'IN'
  Attach           NVARCHAR(400),
  Data             VARBINARY(MAX)
);

-- ============================ billing / invoicing ============================

CREATE TABLE FeeSchedule (                  -- key FeeScheduleID (identity)
  FeeScheduleID    INT IDENTITY(1,1) PRIMARY KEY,
  CustomerID       NVARCHAR(50),   -- 'ALL' = common rates
  FeeType          NVARCHAR(50),
  Rate             DECIMAL(10,2),
  Unit             NVARCHAR(20),
  EffectiveDate    DATE,
  EndDate          DATE,
  TemperatureType  NVARCHAR(20),   -- NULL,'DRY','FRESH','FROZEN','ALL'
  ContainerSize    NVARCHAR(20)    -- NULL,'20ft','40ft','OP','ALL'
);
CREATE INDEX ix_FeeSchedule ON FeeSchedule(CustomerID, FeeType, EffectiveDate);

CREATE TABLE CalculatedFees (
  CalculatedFeeID  INT IDENTITY(1,1) PRIMARY KEY, -- ? not referenced by the code
  CustomerID       VARCHAR(10),
  BillingPeriodStart DATE,
  BillingPeriodEnd DATE,
  FeeCategory      VARCHAR(30),    -- Receiving|Unloading|Storage|Shipping|Other
  FeeType          VARCHAR(50),
  TransactionDate  DATE,
  ReferenceNumber  VARCHAR(50),
  Description      VARCHAR(200),
  PoNumber         VARCHAR(50),    -- added at runtime by IF COL_LENGTH ... ALTER
  Quantity         DECIMAL(10,2),
  Unit             VARCHAR(20),
  Rate             DECIMAL(10,2),
  Amount           DECIMAL(12,2) NOT NULL DEFAULT 0,
  InvoiceNumber    VARCHAR(50)
);
CREATE INDEX ix_CalcFees_Period ON CalculatedFees(CustomerID, BillingPeriodStart, BillingPeriodEnd);
CREATE INDEX ix_CalcFees_Inv ON CalculatedFees(InvoiceNumber);

CREATE TABLE InvoiceHeader (                -- key InvoiceNumber ('<CCode>-yyMM[-n]')
  InvoiceNumber    VARCHAR(50) PRIMARY KEY,
  CustomerID       VARCHAR(50),
  BillingPeriodStart DATETIME,
  BillingPeriodEnd DATETIME,
  TotalAmount      DECIMAL(12,2),                 -- SUM() read with GetDecimal
  IssueDate        DATETIME,
  Status           VARCHAR(20)
);

CREATE TABLE PendingCharges (               -- key ID; INSERT omits IsApplied -> default 0 required
  ID               INT IDENTITY(1,1) PRIMARY KEY,
  CustomerID       VARCHAR(50),
  ChargeDate       DATE,
  Description      NVARCHAR(200),
  Quantity         DECIMAL(18,4),
  Rate             DECIMAL(18,4),
  Amount           DECIMAL(18,4),              -- stored unrounded (frmAddPendingCharge)
  IsApplied        BIT NOT NULL DEFAULT 0,
  AppliedInvoiceNum VARCHAR(50)
);

CREATE TABLE CustomerInvoiceSettings (
  CustomerID       VARCHAR(50),
  SettingGroup     VARCHAR(50),
  SettingKey       VARCHAR(50),
  IsVisible        BIT,
  PRIMARY KEY (CustomerID, SettingGroup, SettingKey)
);

CREATE TABLE Invoice_IN (                   -- legacy stored settlement rows (read only)
  Owner NVARCHAR(50), Pronumber INT, Shipper NVARCHAR(50),
  Carrier NVARCHAR(50), Carrier_No NVARCHAR(100), Recv_Date SMALLDATETIME,
  Ponumber NVARCHAR(50), UnloadingHR FLOAT, NofRPallet INT, NofCPallet INT, NofPicture INT,
  ConSize NVARCHAR(50), Temperature NVARCHAR(50), COMMENTS NVARCHAR(500),
  Qty_Dry FLOAT, Qty_CL FLOAT, Qty_FZ FLOAT, Qty_Total FLOAT
);
CREATE TABLE Invoice_OUT (
  Owner NVARCHAR(50), Pronumber INT, Carrier NVARCHAR(50), Ship_Date SMALLDATETIME,
  PoNumber NVARCHAR(50), Temperature NVARCHAR(50), Qty FLOAT, CaseQty FLOAT,
  COMMENTS NVARCHAR(500), NofRPallet INT, NofCPallet INT, IsUrgent BIT, NofCase INT,
  LabourHr DECIMAL(10,2), IsCancel BIT, CancelCharge DECIMAL(10,2),
  Qty_FZ FLOAT, Qty_CL FLOAT, Qty_Dry FLOAT, CaseQty_FZ FLOAT, CaseQty_CL FLOAT, CaseQty_Dry FLOAT
);
CREATE TABLE Invoice_Inven (
  OWNER NVARCHAR(50),
  Current_Dry FLOAT, Current_CL FLOAT, Current_FZ FLOAT,
  RECV_QTY_Dry FLOAT, RECV_QTY_CL FLOAT, RECV_QTY_FZ FLOAT,
  SHIP_QTY_Dry FLOAT, SHIP_QTY_CL FLOAT, SHIP_QTY_FZ FLOAT,
  PAST_QTY_Dry FLOAT, PAST_QTY_CL FLOAT, PAST_QTY_FZ FLOAT,
  SThis_Qty_Dry FLOAT, SThis_Qty_CL FLOAT, SThis_Qty_FZ FLOAT,
  RThis_Qty_Dry FLOAT, RThis_Qty_CL FLOAT, RThis_Qty_FZ FLOAT
);

CREATE TABLE BugReports (                   -- key ReportID; ReportDate must default to now
  ReportID         INT IDENTITY(1,1) PRIMARY KEY,
  ReportDate       DATETIME DEFAULT GETDATE(),
  ReportUser       NVARCHAR(100),
  Message          NVARCHAR(4000),
  ImagePath        NVARCHAR(400),
  Status           NVARCHAR(20) DEFAULT 'New',  -- New|Acknowledged|Solved
  AdminNotes       NVARCHAR(4000),
  screenshot_path  NVARCHAR(400)                                -- only in variant frmBugReportAdmin.2.vb
);

-- ============================ runtime work tables ============================
-- frmAgeing drops AGEING where it exists before SELECT ... INTO AGEING. Settle_IN / Settle_OUT / Settle_Inven are dropped
-- (errors swallowed) and re-created by SELECT ... INTO in frmInvoicing; not pre-created here.
CREATE TABLE AGEING (
  PRONUMBER INT, ITEM_Code NVARCHAR(50), LOT_NUM NVARCHAR(50),
  LOT_EXT NVARCHAR(50), QTY FLOAT, PALLETS FLOAT, OWNER NVARCHAR(50),
  SHIP_DATE DATETIME, RECV_DATE SMALLDATETIME, AGE_DATE NVARCHAR(50), AGE_MONTH NVARCHAR(50)
);

-- ============================ variant / foreign-schema tables ============================
-- Referenced only by InboundDataCache.vb, whose result columns do not match what the forms bind
-- (the live variant is InboundDataCache.2.vb: Note/TSCustomer/BranchInfo). Probably not needed; kept for completeness.
CREATE TABLE inv_dr_pbf_code (rec_seq INT, code NVARCHAR(50), description NVARCHAR(200));
CREATE TABLE inv_lookup_location (INL_SEQ_NO INT, INL_LOC_NAME NVARCHAR(100), INL_STATUS NVARCHAR(1), inl_type NVARCHAR(1));
CREATE TABLE inv_size_code (INSC_SEQ INT, INSC_SIZE_CODE NVARCHAR(50), INSC_FT_CBM FLOAT, INSC_SIZE_DESC NVARCHAR(100), inNSC_STA_ANA NVARCHAR(1));
CREATE TABLE inv_sp_cust_code (sp_cust_code NVARCHAR(50), BRANCH NVARCHAR(50));
CREATE TABLE INV_ADDRESS_CODE (ADD_CUST_CODE NVARCHAR(50), ADD_CUST_NAME NVARCHAR(100), ADD_CODE NVARCHAR(50), ADD_POL_PORT NVARCHAR(50), add_status NVARCHAR(1));
CREATE TABLE inv_in_cont (INC_REF_NO NVARCHAR(50), inc_in_status NVARCHAR(1));

-- ============================ stored procedures ============================
-- Claim a receipt / an order for editing: 0 when the row is now In-Work for @Username; non-zero
-- (with LastModBy of the holder as a result row) when another user holds it In-Work.
GO
CREATE PROCEDURE UpdateInboundStatus
  @Pronumber INT,
  @Username  NVARCHAR(50),
  @LastMod   DATETIME
AS
BEGIN
  SET NOCOUNT ON;
  IF EXISTS (SELECT 1 FROM Inbound WHERE Pronumber = @Pronumber AND Status = 'In-Work' AND ISNULL(Last_Modby, '') <> @Username)
  BEGIN
    SELECT Last_Modby AS LastModBy FROM Inbound WHERE Pronumber = @Pronumber;
    RETURN 1;
  END
  UPDATE Inbound SET Status = 'In-Work', Last_Modby = @Username, Last_Mod = @LastMod WHERE Pronumber = @Pronumber;
  RETURN 0;
END
GO
CREATE PROCEDURE UpdateShippingStatus
  @Pronumber INT,
  @Username  NVARCHAR(50),
  @LastMod   DATETIME
AS
BEGIN
  SET NOCOUNT ON;
  IF EXISTS (SELECT 1 FROM Shipping WHERE Pronumber = @Pronumber AND Status = 'In-Work' AND ISNULL(Last_Modby, '') <> @Username)
  BEGIN
    SELECT Last_Modby AS LastModBy FROM Shipping WHERE Pronumber = @Pronumber;
    RETURN 1;
  END
  UPDATE Shipping SET Status = 'In-Work', Last_Modby = @Username, Last_Mod = @LastMod WHERE Pronumber = @Pronumber;
  RETURN 0;
END
GO
