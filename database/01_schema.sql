-- EltaLio Core database: tables (schema written from this project's callers). Run first, then 02 and 03.
CREATE TABLE dbo.CompanyInfo (CompanyName varchar(100) NULL, WorkingFolder varchar(255) NULL, Locked datetime NULL,
    GenerateSupplement bit NOT NULL DEFAULT (0), MailAdd1 varchar(100) NULL, MailAdd2 varchar(100) NULL, MailCity varchar(50) NULL,
    MailState varchar(10) NULL, MailZip varchar(15) NULL, PhyAdd1 varchar(100) NULL, PhyAdd2 varchar(100) NULL, PhyCity varchar(50) NULL,
    PhyState varchar(10) NULL, PhyZip varchar(15) NULL, FedTaxID varchar(25) NULL, StateTaxID varchar(25) NULL, PhoneNumb varchar(25) NULL,
    FaxNumb varchar(25) NULL, Disclaim text NULL, AcctSystem varchar(50) NULL, SMTPServer varchar(100) NULL, ReplyAddress varchar(100) NULL,
    BMPct float NOT NULL DEFAULT (0), PMPct float NOT NULL DEFAULT (0), UseRO bit NOT NULL DEFAULT (0), StartingWONumber int NOT NULL DEFAULT (1),
    CombineEstimates bit NOT NULL DEFAULT (0), ShowWhatsNew bit NOT NULL DEFAULT (0), AnyGLCode bit NOT NULL DEFAULT (0),
    UseResponsibility bit NOT NULL DEFAULT (0))
GO
CREATE TABLE dbo.Users (UserNo int IDENTITY(1,1) PRIMARY KEY, UserID varchar(10) NOT NULL, Email varchar(100) NULL,
    UserName varchar(50) NOT NULL, Password varchar(50) NULL, FullName varchar(100) NULL, LastLoggedIn datetime NULL,
    LastLoggedOut datetime NULL, TotalLogins int NOT NULL DEFAULT (0), PinNavigator bit NOT NULL DEFAULT (0),
    UseGridColors bit NOT NULL DEFAULT (0), ShowPreview bit NOT NULL DEFAULT (0))
GO
CREATE TABLE dbo.UserPrivs (Pkey int IDENTITY(1,1) PRIMARY KEY, UserID varchar(10) NOT NULL, Privilege varchar(50) NOT NULL)
GO
CREATE TABLE dbo.AutoLook (ID int IDENTITY(1,1) PRIMARY KEY, Type varchar(50) NOT NULL, Description varchar(100) NOT NULL)
GO
CREATE TABLE dbo.Notes (ID int IDENTITY(1,1) PRIMARY KEY, Process varchar(25) NOT NULL, AcctNumber int NOT NULL DEFAULT (0), Notes text NULL)
GO
CREATE TABLE dbo.EditNotes (ID int IDENTITY(1,1) PRIMARY KEY, EntryDate datetime NULL, Action varchar(100) NULL,
    UserName varchar(50) NULL, EditDescription text NULL)
GO
CREATE TABLE dbo.FileLocations (FileType int PRIMARY KEY, FileLocation varchar(255) NULL)
GO
CREATE TABLE dbo.GLCodes (GLCode varchar(10) PRIMARY KEY, GLDescription varchar(50) NULL, GLLaborFlag bit NOT NULL DEFAULT (0))
GO
CREATE TABLE dbo.Departments (Sequence int PRIMARY KEY, Description varchar(50) NOT NULL)
GO
CREATE TABLE dbo.Profile (ProfileNumber int IDENTITY(1,1) PRIMARY KEY, LastName varchar(100) NULL, FirstName varchar(50) NULL,
    SortName varchar(100) NULL, Contact1 varchar(50) NULL, Contact2 varchar(50) NULL, Contact3 varchar(50) NULL, Title1 varchar(50) NULL,
    Title2 varchar(50) NULL, Title3 varchar(50) NULL, Category varchar(50) NULL, Type varchar(25) NULL, Add1L1 varchar(100) NULL,
    Add1L2 varchar(100) NULL, Add1City varchar(50) NULL, Add1State varchar(10) NULL, Add1Zip varchar(15) NULL, Add2L1 varchar(100) NULL,
    Add2L2 varchar(100) NULL, Add2City varchar(50) NULL, Add2State varchar(10) NULL, Add2Zip varchar(15) NULL,
    PhonNum1 varchar(25) NULL, PhonNum2 varchar(25) NULL, PhonNum3 varchar(25) NULL, PhonNum4 varchar(25) NULL, PhonNum5 varchar(25) NULL,
    PhonNum6 varchar(25) NULL, PhonNot1 varchar(25) NULL, PhonNot2 varchar(25) NULL, PhonNot3 varchar(25) NULL, PhonNot4 varchar(25) NULL,
    PhonNot5 varchar(25) NULL, PhonNot6 varchar(25) NULL, PhonExt1 varchar(10) NULL, PhonExt2 varchar(10) NULL, PhonExt3 varchar(10) NULL,
    PhonExt4 varchar(10) NULL, PhonExt5 varchar(10) NULL, PhonExt6 varchar(10) NULL, GLDiscountLevel int NULL, EmpRate money NULL,
    ProfileEA varchar(100) NULL, DisplayName varchar(100) NULL, PIN varchar(10) NULL, Terms varchar(50) NULL, DueDays int NULL,
    DaysTillLate int NULL, Exported datetime NULL, Inactive bit NOT NULL DEFAULT (0))
GO
CREATE TABLE dbo.PreferredVendor (VehicleMake varchar(50) NOT NULL, VendorID int NOT NULL)
GO
CREATE TABLE dbo.WorkOrder (EntryNumber int IDENTITY(1,1) PRIMARY KEY, WorkOrderNumber int NULL, PartStatus varchar(50) NULL,
    GrandTotal money NULL, PartCost money NULL, PONumber varchar(25) NULL, ServiceRep varchar(50) NULL, Status varchar(50) NULL,
    Category varchar(50) NULL, Progress varchar(50) NULL, DeptSequence int NULL, ClaimNumber varchar(50) NULL, Arrived datetime NULL,
    Closed datetime NULL, ScheduledOut datetime NULL, InsuranceDescriptionL1 varchar(100) NULL, InsuranceDescriptionL2 varchar(100) NULL,
    InsuranceDescriptionL3 varchar(100) NULL, InsuranceDescriptionP1 varchar(50) NULL, InsuranceDescriptionP2 varchar(50) NULL,
    ProfileDescriptionL1 varchar(100) NULL, ProfileDescriptionL2 varchar(100) NULL, ProfileDescriptionL3 varchar(100) NULL,
    ProfileDescriptionP1 varchar(50) NULL, ProfileDescriptionP2 varchar(50) NULL, InternalNotes text NULL, ExternalNotes text NULL)
GO
CREATE TABLE dbo.Vehicle (VehicleID int IDENTITY(1,1) PRIMARY KEY, WOID int NOT NULL, VIN varchar(25) NULL, PlateNumber varchar(15) NULL,
    PlateState varchar(10) NULL, Condition varchar(50) NULL, Year varchar(10) NULL, Make varchar(50) NULL, Model varchar(50) NULL,
    Style varchar(50) NULL, Engine varchar(50) NULL, Mileage varchar(15) NULL, Color varchar(50) NULL, Tones int NULL, Stages int NULL,
    Options text NULL, PaintCode varchar(25) NULL, TrimCode varchar(25) NULL, MileageOut varchar(15) NULL)
GO
CREATE TABLE dbo.LineItems (LineID int IDENTITY(1,1) PRIMARY KEY, WOID int NOT NULL, LineNumber float NOT NULL DEFAULT (0),
    Description varchar(75) NULL, Operation2 varchar(75) NULL, GLCode1 varchar(10) NULL, GLCode2 varchar(10) NULL, GLCode3 varchar(10) NULL,
    EstQty1 real NULL, EstQty2 real NULL, EstQty3 real NULL, ActQty1 real NULL, ActQty2 real NULL, ActQty3 real NULL,
    EstEach1 money NULL, EstEach2 money NULL, EstEach3 money NULL, ActEach1 money NULL, ActEach2 money NULL, ActEach3 money NULL,
    EstAmount1 money NULL, EstAmount2 money NULL, EstAmount3 money NULL, ActAmount1 money NULL, ActAmount2 money NULL, ActAmount3 money NULL,
    AdjPct1 real NULL, AdjPct2 real NULL, AdjPct3 real NULL, SupNumber1 int NULL, SupNumber2 int NULL, SupNumber3 int NULL,
    PartNumber varchar(50) NULL, DBPartNumber varchar(50) NULL, Type varchar(25) NULL, Revision int NULL, Status varchar(50) NULL,
    InvoiceNumber varchar(50) NULL, EachCost money NULL, EachList money NULL, VendorID int NULL, QtyRcv real NULL, InvoiceID int NULL,
    Returned bit NOT NULL DEFAULT (0), POIndexNo int NULL)
GO
CREATE TABLE dbo.PurchaseOrders (POIndex int IDENTITY(1,1) PRIMARY KEY, PONum varchar(25) NULL, VendorID int NULL, POStatus varchar(10) NULL,
    AttnTo varchar(50) NULL, DeliveryNote text NULL, PODate datetime NULL, WOEntry int NOT NULL, Due datetime NULL, PONotes text NULL,
    Confirmation varchar(50) NULL)
GO
CREATE TABLE dbo.POLines (LineID int IDENTITY(1,1) PRIMARY KEY, POIndexNo int NOT NULL, WOID int NOT NULL, LineNumber int NULL,
    Description varchar(75) NULL, PartNumber varchar(50) NULL, Type varchar(15) NULL, GLCode varchar(10) NULL, QtyOrdered float NULL,
    LineNotes text NULL, IsBackOrdered bit NOT NULL DEFAULT (0))
GO
CREATE TABLE dbo.Costing (CostingID int IDENTITY(1,1) PRIMARY KEY, VendorID int NULL, InvoiceNo varchar(25) NULL, VInvoiceDate datetime NULL,
    InvoiceClosed smallint NOT NULL DEFAULT (0), DatePosted datetime NULL, WOEntry int NOT NULL, POIndexNo int NULL, ProfitPct int NULL)
GO
CREATE TABLE dbo.CostingLines (LineID int IDENTITY(1,1) PRIMARY KEY, CostingID int NOT NULL, WOID int NOT NULL, LineNumber int NULL,
    Description varchar(75) NULL, PartNumber varchar(50) NULL, GLCode varchar(10) NULL, QtyReceived float NULL, Cost money NULL,
    List money NULL, LIAmount money NULL, LineNotes text NULL, IsReturned bit NOT NULL DEFAULT (0))
GO
CREATE TABLE dbo.Returns (ID int IDENTITY(1,1) PRIMARY KEY, WOEntryNumber int NOT NULL, LineNumber int NULL, Description varchar(75) NULL,
    PartNo varchar(50) NULL, Qty real NULL, Cost money NULL, List money NULL, LIAmt money NULL, ReturnDate datetime NULL,
    VendorInvoice varchar(50) NULL, CreditMemo varchar(75) NULL, CreditDate datetime NULL, POIndexNo int NULL, VendorID int NULL,
    VendorName varchar(100) NULL, Type varchar(25) NULL, GLCode varchar(10) NULL, CostingID int NULL)
GO
CREATE TABLE dbo.OtherCosts (ID int IDENTITY(1,1) PRIMARY KEY, WOEntryNumber int NOT NULL, Description varchar(75) NULL, Qty real NULL,
    Cost money NULL, List money NULL, OtherDate datetime NULL, VendorID int NULL, GLCode varchar(10) NULL, PartNo varchar(50) NULL,
    InvoiceNo varchar(75) NULL, IsReturned bit NOT NULL DEFAULT (0))
GO
CREATE TABLE dbo.Assignments (AssignmentID int IDENTITY(1,1) PRIMARY KEY, Description varchar(50) NULL, WOID int NOT NULL,
    EmployeeID int NULL, Assigned datetime NULL, Started datetime NULL, Due datetime NULL, Completed datetime NULL, Notes varchar(1000) NULL)
GO
