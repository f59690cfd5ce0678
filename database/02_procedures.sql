-- EltaLio Core database: the stored procedures the code calls (written from this project's callers). Run after 01_schema.sql.
CREATE PROCEDURE dbo.getWorkorder @EntryNumber int AS BEGIN SET NOCOUNT ON;
SELECT * FROM dbo.WorkOrder WHERE EntryNumber = @EntryNumber;
SELECT * FROM dbo.LineItems WHERE WOID = @EntryNumber ORDER BY LineNumber;
SELECT * FROM dbo.Vehicle WHERE WOID = @EntryNumber ORDER BY VehicleID;
SELECT * FROM dbo.PurchaseOrders WHERE WOEntry = @EntryNumber ORDER BY POIndex;
SELECT * FROM dbo.Costing WHERE WOEntry = @EntryNumber ORDER BY CostingID;
SELECT * FROM dbo.Returns WHERE WOEntryNumber = @EntryNumber ORDER BY ID;
SELECT * FROM dbo.OtherCosts WHERE WOEntryNumber = @EntryNumber ORDER BY ID;
END
GO
CREATE PROCEDURE dbo.addWorkorder @EntryNumber int OUTPUT, @WorkOrderNumber int, @PartStatus varchar(50), @GrandTotal money,
    @PONumber varchar(25), @ServiceRep varchar(50), @PartCost money, @Status varchar(50), @Category varchar(50), @DeptSequence int,
    @Progress varchar(50), @ClaimNumber varchar(50), @Arrived datetime, @ScheduledOut datetime, @InsuranceDescriptionL1 varchar(100),
    @InsuranceDescriptionL2 varchar(100), @InsuranceDescriptionL3 varchar(100), @InsuranceDescriptionP1 varchar(50),
    @InsuranceDescriptionP2 varchar(50), @ProfileDescriptionL1 varchar(100), @ProfileDescriptionL2 varchar(100),
    @ProfileDescriptionL3 varchar(100), @ProfileDescriptionP1 varchar(50), @ProfileDescriptionP2 varchar(50), @InternalNotes text,
    @ExternalNotes text AS BEGIN SET NOCOUNT ON;
INSERT INTO dbo.WorkOrder (WorkOrderNumber, PartStatus, GrandTotal, PONumber, ServiceRep, PartCost, Status, Category, DeptSequence,
    Progress, ClaimNumber, Arrived, ScheduledOut, InsuranceDescriptionL1, InsuranceDescriptionL2, InsuranceDescriptionL3,
    InsuranceDescriptionP1, InsuranceDescriptionP2, ProfileDescriptionL1, ProfileDescriptionL2, ProfileDescriptionL3,
    ProfileDescriptionP1, ProfileDescriptionP2, InternalNotes, ExternalNotes)
VALUES (@WorkOrderNumber, @PartStatus, @GrandTotal, @PONumber, @ServiceRep, @PartCost, @Status, @Category, @DeptSequence,
    @Progress, @ClaimNumber, @Arrived, @ScheduledOut, @InsuranceDescriptionL1, @InsuranceDescriptionL2, @InsuranceDescriptionL3,
    @InsuranceDescriptionP1, @InsuranceDescriptionP2, @ProfileDescriptionL1, @ProfileDescriptionL2, @ProfileDescriptionL3,
    @ProfileDescriptionP1, @ProfileDescriptionP2, @InternalNotes, @ExternalNotes);
SET @EntryNumber = SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE dbo.updateWorkorder @EntryNumber int, @WorkOrderNumber int, @PartStatus varchar(50), @GrandTotal money,
    @PONumber varchar(25), @ServiceRep varchar(50), @PartCost money, @Status varchar(50), @Category varchar(50), @DeptSequence int,
    @Progress varchar(50), @ClaimNumber varchar(50), @Arrived datetime, @ScheduledOut datetime, @InsuranceDescriptionL1 varchar(100),
    @InsuranceDescriptionL2 varchar(100), @InsuranceDescriptionL3 varchar(100), @InsuranceDescriptionP1 varchar(50),
    @InsuranceDescriptionP2 varchar(50), @ProfileDescriptionL1 varchar(100), @ProfileDescriptionL2 varchar(100),
    @ProfileDescriptionL3 varchar(100), @ProfileDescriptionP1 varchar(50), @ProfileDescriptionP2 varchar(50), @InternalNotes text,
    @ExternalNotes text AS BEGIN SET NOCOUNT ON;
UPDATE dbo.WorkOrder SET WorkOrderNumber = @WorkOrderNumber, PartStatus = @PartStatus, GrandTotal = @GrandTotal, PONumber = @PONumber,
    ServiceRep = @ServiceRep, PartCost = @PartCost, Status = @Status, Category = @Category, DeptSequence = @DeptSequence,
    Progress = @Progress, ClaimNumber = @ClaimNumber, Arrived = @Arrived, ScheduledOut = @ScheduledOut,
    InsuranceDescriptionL1 = @InsuranceDescriptionL1, InsuranceDescriptionL2 = @InsuranceDescriptionL2,
    InsuranceDescriptionL3 = @InsuranceDescriptionL3, InsuranceDescriptionP1 = @InsuranceDescriptionP1,
    InsuranceDescriptionP2 = @InsuranceDescriptionP2, ProfileDescriptionL1 = @ProfileDescriptionL1,
    ProfileDescriptionL2 = @ProfileDescriptionL2, ProfileDescriptionL3 = @ProfileDescriptionL3,
    ProfileDescriptionP1 = @ProfileDescriptionP1, ProfileDescriptionP2 = @ProfileDescriptionP2, InternalNotes = @InternalNotes,
    ExternalNotes = @ExternalNotes
WHERE EntryNumber = @EntryNumber;
END
GO
CREATE PROCEDURE dbo.deleteWorkorder @EntryNumber int AS BEGIN SET NOCOUNT ON;
DELETE FROM dbo.LineItems WHERE WOID = @EntryNumber;
DELETE FROM dbo.Vehicle WHERE WOID = @EntryNumber;
DELETE FROM dbo.POLines WHERE WOID = @EntryNumber;
DELETE FROM dbo.PurchaseOrders WHERE WOEntry = @EntryNumber;
DELETE FROM dbo.CostingLines WHERE WOID = @EntryNumber;
DELETE FROM dbo.Costing WHERE WOEntry = @EntryNumber;
DELETE FROM dbo.Returns WHERE WOEntryNumber = @EntryNumber;
DELETE FROM dbo.OtherCosts WHERE WOEntryNumber = @EntryNumber;
DELETE FROM dbo.Assignments WHERE WOID = @EntryNumber;
DELETE FROM dbo.WorkOrder WHERE EntryNumber = @EntryNumber;
END
GO
CREATE PROCEDURE dbo.GetWorkingFolder AS BEGIN SET NOCOUNT ON;
SELECT TOP 1 WorkingFolder FROM dbo.CompanyInfo;
END
GO
CREATE PROCEDURE dbo.getNextLinenumber @WOID int AS BEGIN SET NOCOUNT ON;
SELECT ISNULL(MAX(LineNumber), 0) FROM dbo.LineItems WHERE WOID = @WOID;
END
GO
CREATE PROCEDURE dbo.addVehicle @VehicleID int OUTPUT, @VIN varchar(25), @WOID int, @PlateNumber varchar(15), @PlateState varchar(10),
    @Condition varchar(50), @Year varchar(10), @Make varchar(50), @Model varchar(50), @Style varchar(50), @Engine varchar(50),
    @Mileage varchar(15), @Color varchar(50), @Tones int, @Stages int, @Options text, @PaintCode varchar(25), @TrimCode varchar(25),
    @MileageOut varchar(15) AS BEGIN SET NOCOUNT ON;
INSERT INTO dbo.Vehicle (VIN, WOID, PlateNumber, PlateState, Condition, Year, Make, Model, Style, Engine, Mileage, Color, Tones, Stages,
    Options, PaintCode, TrimCode, MileageOut)
VALUES (@VIN, @WOID, @PlateNumber, @PlateState, @Condition, @Year, @Make, @Model, @Style, @Engine, @Mileage, @Color, @Tones, @Stages,
    @Options, @PaintCode, @TrimCode, @MileageOut);
SET @VehicleID = SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE dbo.updateVehicle @VehicleID int, @VIN varchar(25), @WOID int, @PlateNumber varchar(15), @PlateState varchar(10),
    @Condition varchar(50), @Year varchar(10), @Make varchar(50), @Model varchar(50), @Style varchar(50), @Engine varchar(50),
    @Mileage varchar(15), @Color varchar(50), @Tones int, @Stages int, @Options text, @PaintCode varchar(25), @TrimCode varchar(25),
    @MileageOut varchar(15) AS BEGIN SET NOCOUNT ON;
UPDATE dbo.Vehicle SET VIN = @VIN, WOID = @WOID, PlateNumber = @PlateNumber, PlateState = @PlateState, Condition = @Condition,
    Year = @Year, Make = @Make, Model = @Model, Style = @Style, Engine = @Engine, Mileage = @Mileage, Color = @Color, Tones = @Tones,
    Stages = @Stages, Options = @Options, PaintCode = @PaintCode, TrimCode = @TrimCode, MileageOut = @MileageOut
WHERE VehicleID = @VehicleID;
END
GO
CREATE PROCEDURE dbo.deleteVehicle @VehicleID int AS BEGIN SET NOCOUNT ON;
DELETE FROM dbo.Vehicle WHERE VehicleID = @VehicleID;
END
GO
CREATE PROCEDURE dbo.addLineItem @LineID int OUTPUT, @LineNumber float, @WOID int, @Description varchar(75), @Operation varchar(75),
    @GLCode1 varchar(10), @GLCode2 varchar(10), @GLCode3 varchar(10), @EstQty1 float, @EstQty2 float, @EstQty3 float, @ActQty1 float,
    @ActQty2 float, @ActQty3 float, @EstEach1 money, @EstEach2 money, @EstEach3 money, @ActEach1 money, @ActEach2 money,
    @ActEach3 money, @EstAmount1 money, @EstAmount2 money, @EstAmount3 money, @ActAmount1 money, @ActAmount2 money,
    @ActAmount3 money, @AdjPct1 float, @AdjPct2 float, @AdjPct3 float, @SupNumber1 int, @SupNumber2 int, @SupNumber3 int,
    @PartNumber varchar(50), @DBPartNumber varchar(50), @Type varchar(25), @Revision int, @Status varchar(50),
    @InvoiceNumber varchar(50), @EachCost money, @EachList money, @VendorID int, @QtyRcv real, @InvoiceID int, @Returned bit,
    @POIndexNo int AS BEGIN SET NOCOUNT ON;
INSERT INTO dbo.LineItems (LineNumber, WOID, Description, Operation2, GLCode1, GLCode2, GLCode3, EstQty1, EstQty2, EstQty3, ActQty1,
    ActQty2, ActQty3, EstEach1, EstEach2, EstEach3, ActEach1, ActEach2, ActEach3, EstAmount1, EstAmount2, EstAmount3, ActAmount1,
    ActAmount2, ActAmount3, AdjPct1, AdjPct2, AdjPct3, SupNumber1, SupNumber2, SupNumber3, PartNumber, DBPartNumber, Type, Revision,
    Status, InvoiceNumber, EachCost, EachList, VendorID, QtyRcv, InvoiceID, Returned, POIndexNo)
VALUES (@LineNumber, @WOID, @Description, @Operation, @GLCode1, @GLCode2, @GLCode3, @EstQty1, @EstQty2, @EstQty3, @ActQty1,
    @ActQty2, @ActQty3, @EstEach1, @EstEach2, @EstEach3, @ActEach1, @ActEach2, @ActEach3, @EstAmount1, @EstAmount2, @EstAmount3,
    @ActAmount1, @ActAmount2, @ActAmount3, @AdjPct1, @AdjPct2, @AdjPct3, @SupNumber1, @SupNumber2, @SupNumber3, @PartNumber,
    @DBPartNumber, @Type, @Revision, @Status, @InvoiceNumber, @EachCost, @EachList, @VendorID, @QtyRcv, @InvoiceID, @Returned,
    @POIndexNo);
SET @LineID = SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE dbo.updateLineItem @LineID int, @LineNumber float, @WOID int, @Description varchar(75), @Operation varchar(75),
    @GLCode1 varchar(10), @GLCode2 varchar(10), @GLCode3 varchar(10), @EstQty1 float, @EstQty2 float, @EstQty3 float, @ActQty1 float,
    @ActQty2 float, @ActQty3 float, @EstEach1 money, @EstEach2 money, @EstEach3 money, @ActEach1 money, @ActEach2 money,
    @ActEach3 money, @EstAmount1 money, @EstAmount2 money, @EstAmount3 money, @ActAmount1 money, @ActAmount2 money,
    @ActAmount3 money, @AdjPct1 float, @AdjPct2 float, @AdjPct3 float, @SupNumber1 int, @SupNumber2 int, @SupNumber3 int,
    @PartNumber varchar(50), @DBPartNumber varchar(50), @Type varchar(25), @Revision int, @Status varchar(50),
    @InvoiceNumber varchar(50), @EachCost money, @EachList money, @VendorID int, @QtyRcv real, @InvoiceID int, @Returned bit,
    @POIndexNo int AS BEGIN SET NOCOUNT ON;
UPDATE dbo.LineItems SET LineNumber = @LineNumber, WOID = @WOID, Description = @Description, Operation2 = @Operation,
    GLCode1 = @GLCode1, GLCode2 = @GLCode2, GLCode3 = @GLCode3, EstQty1 = @EstQty1, EstQty2 = @EstQty2, EstQty3 = @EstQty3,
    ActQty1 = @ActQty1, ActQty2 = @ActQty2, ActQty3 = @ActQty3, EstEach1 = @EstEach1, EstEach2 = @EstEach2, EstEach3 = @EstEach3,
    ActEach1 = @ActEach1, ActEach2 = @ActEach2, ActEach3 = @ActEach3, EstAmount1 = @EstAmount1, EstAmount2 = @EstAmount2,
    EstAmount3 = @EstAmount3, ActAmount1 = @ActAmount1, ActAmount2 = @ActAmount2, ActAmount3 = @ActAmount3, AdjPct1 = @AdjPct1,
    AdjPct2 = @AdjPct2, AdjPct3 = @AdjPct3, SupNumber1 = @SupNumber1, SupNumber2 = @SupNumber2, SupNumber3 = @SupNumber3,
    PartNumber = @PartNumber, DBPartNumber = @DBPartNumber, Type = @Type, Revision = @Revision, Status = @Status,
    InvoiceNumber = @InvoiceNumber, EachCost = @EachCost, EachList = @EachList, VendorID = @VendorID, QtyRcv = @QtyRcv,
    InvoiceID = @InvoiceID, Returned = @Returned, POIndexNo = @POIndexNo
WHERE LineID = @LineID;
END
GO
CREATE PROCEDURE dbo.updateLineItemBasic @LineID int, @Status varchar(50), @InvoiceNumber varchar(50), @EachCost money, @EachList money,
    @VendorID int, @QtyRcv real, @InvoiceID int, @Returned bit, @POIndexNo int AS BEGIN SET NOCOUNT ON;
UPDATE dbo.LineItems SET Status = @Status, InvoiceNumber = @InvoiceNumber, EachCost = @EachCost, EachList = @EachList,
    VendorID = @VendorID, QtyRcv = @QtyRcv, InvoiceID = @InvoiceID, Returned = @Returned, POIndexNo = @POIndexNo
WHERE LineID = @LineID;
END
GO
CREATE PROCEDURE dbo.deleteLineItem @LineID int AS BEGIN SET NOCOUNT ON;
DELETE FROM dbo.LineItems WHERE LineID = @LineID;
END
GO
CREATE PROCEDURE dbo.getPONumber AS BEGIN SET NOCOUNT ON;
SELECT Type, Description FROM dbo.AutoLook WHERE Type = 'POPrefix' OR Type = 'POStart' ORDER BY Type;
END
GO
CREATE PROCEDURE dbo.updatePOStart @Description varchar(100) AS BEGIN SET NOCOUNT ON;
UPDATE dbo.AutoLook SET Description = @Description WHERE Type = 'POStart';
END
GO
CREATE PROCEDURE dbo.getPOManager AS BEGIN SET NOCOUNT ON;
SELECT Notes FROM dbo.Notes WHERE Process = 'POContact' ORDER BY ID;
END
GO
CREATE PROCEDURE dbo.addPOManager @POManager text AS BEGIN SET NOCOUNT ON;
INSERT INTO dbo.Notes (Process, AcctNumber, Notes) VALUES ('POContact', 0, @POManager);
END
GO
CREATE PROCEDURE dbo.updatePOManager @POManager text AS BEGIN SET NOCOUNT ON;
UPDATE dbo.Notes SET Notes = @POManager WHERE Process = 'POContact';
END
GO
CREATE PROCEDURE dbo.getPOLines @POIndexNo int AS BEGIN SET NOCOUNT ON;
SELECT * FROM dbo.POLines WHERE POIndexNo = @POIndexNo ORDER BY LineNumber, LineID;
END
GO
CREATE PROCEDURE dbo.addPO @POIndex int OUTPUT, @PONum varchar(25), @VendorID int, @POStatus varchar(10), @AttnTo varchar(50),
    @DeliveryNote text, @PODate datetime, @WOEntry int, @Due datetime, @PONotes text, @Confirmation varchar(50) AS BEGIN SET NOCOUNT ON;
INSERT INTO dbo.PurchaseOrders (PONum, VendorID, POStatus, AttnTo, DeliveryNote, PODate, WOEntry, Due, PONotes, Confirmation)
VALUES (@PONum, @VendorID, @POStatus, @AttnTo, @DeliveryNote, @PODate, @WOEntry, @Due, @PONotes, @Confirmation);
SET @POIndex = SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE dbo.updatePO @POIndex int, @PONum varchar(25), @VendorID int, @POStatus varchar(10), @AttnTo varchar(50),
    @DeliveryNote text, @PODate datetime, @WOEntry int, @Due datetime, @PONotes text, @Confirmation varchar(50) AS BEGIN SET NOCOUNT ON;
UPDATE dbo.PurchaseOrders SET PONum = @PONum, VendorID = @VendorID, POStatus = @POStatus, AttnTo = @AttnTo,
    DeliveryNote = @DeliveryNote, PODate = @PODate, WOEntry = @WOEntry, Due = @Due, PONotes = @PONotes, Confirmation = @Confirmation
WHERE POIndex = @POIndex;
END
GO
CREATE PROCEDURE dbo.deletePO @POIndex int AS BEGIN SET NOCOUNT ON;
DELETE FROM dbo.POLines WHERE POIndexNo = @POIndex;
DELETE FROM dbo.PurchaseOrders WHERE POIndex = @POIndex;
END
GO
CREATE PROCEDURE dbo.addPOLine @LineID int OUTPUT, @POID int, @WOID int, @LineNumber int, @Description varchar(75),
    @PartNumber varchar(50), @Type varchar(15), @GLCode varchar(10), @QtyOrdered float, @Notes text, @IsBackOrdered bit
    AS BEGIN SET NOCOUNT ON;
INSERT INTO dbo.POLines (POIndexNo, WOID, LineNumber, Description, PartNumber, Type, GLCode, QtyOrdered, LineNotes, IsBackOrdered)
VALUES (@POID, @WOID, @LineNumber, @Description, @PartNumber, @Type, @GLCode, @QtyOrdered, @Notes, @IsBackOrdered);
SET @LineID = SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE dbo.updatePOLine @LineID int, @POID int, @WOID int, @LineNumber int, @Description varchar(75),
    @PartNumber varchar(50), @Type varchar(15), @GLCode varchar(10), @QtyOrdered float, @Notes text, @IsBackOrdered bit
    AS BEGIN SET NOCOUNT ON;
UPDATE dbo.POLines SET POIndexNo = @POID, WOID = @WOID, LineNumber = @LineNumber, Description = @Description,
    PartNumber = @PartNumber, Type = @Type, GLCode = @GLCode, QtyOrdered = @QtyOrdered, LineNotes = @Notes,
    IsBackOrdered = @IsBackOrdered
WHERE LineID = @LineID;
END
GO
CREATE PROCEDURE dbo.deletePOLine @LineId int AS BEGIN SET NOCOUNT ON;
DELETE FROM dbo.POLines WHERE LineID = @LineId;
END
GO
CREATE PROCEDURE dbo.getVILines @CostingID int AS BEGIN SET NOCOUNT ON;
SELECT * FROM dbo.CostingLines WHERE CostingID = @CostingID ORDER BY LineNumber, LineID;
END
GO
CREATE PROCEDURE dbo.addVI @CostingID int OUTPUT, @VendorID int, @Number varchar(25), @VInvoiceDate datetime, @Closed bit,
    @DatePosted datetime, @WOID int, @POID int, @ProfitPct int AS BEGIN SET NOCOUNT ON;
INSERT INTO dbo.Costing (VendorID, InvoiceNo, VInvoiceDate, InvoiceClosed, DatePosted, WOEntry, POIndexNo, ProfitPct)
VALUES (@VendorID, @Number, @VInvoiceDate, @Closed, @DatePosted, @WOID, @POID, @ProfitPct);
SET @CostingID = SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE dbo.updateVI @CostingID int, @VendorID int, @Number varchar(25), @VInvoiceDate datetime, @Closed bit,
    @DatePosted datetime, @WOID int, @POID int, @ProfitPct int AS BEGIN SET NOCOUNT ON;
UPDATE dbo.Costing SET VendorID = @VendorID, InvoiceNo = @Number, VInvoiceDate = @VInvoiceDate, InvoiceClosed = @Closed,
    DatePosted = @DatePosted, WOEntry = @WOID, POIndexNo = @POID, ProfitPct = @ProfitPct
WHERE CostingID = @CostingID;
END
GO
CREATE PROCEDURE dbo.deleteVI @CostingID int AS BEGIN SET NOCOUNT ON;
DELETE FROM dbo.CostingLines WHERE CostingID = @CostingID;
DELETE FROM dbo.Costing WHERE CostingID = @CostingID;
END
GO
CREATE PROCEDURE dbo.addVILine @LineID int OUTPUT, @VIID int, @WOID int, @LineNumber int, @Description varchar(75),
    @PartNumber varchar(50), @GLCode varchar(10), @QtyReceived float, @Cost money, @List money, @LIAmount money, @Notes text,
    @IsReturned bit AS BEGIN SET NOCOUNT ON;
INSERT INTO dbo.CostingLines (CostingID, WOID, LineNumber, Description, PartNumber, GLCode, QtyReceived, Cost, List, LIAmount,
    LineNotes, IsReturned)
VALUES (@VIID, @WOID, @LineNumber, @Description, @PartNumber, @GLCode, @QtyReceived, @Cost, @List, @LIAmount, @Notes, @IsReturned);
SET @LineID = SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE dbo.updateVILine @LineID int, @VIID int, @WOID int, @LineNumber int, @Description varchar(75),
    @PartNumber varchar(50), @GLCode varchar(10), @QtyReceived float, @Cost money, @List money, @LIAmount money, @Notes text,
    @IsReturned bit AS BEGIN SET NOCOUNT ON;
UPDATE dbo.CostingLines SET CostingID = @VIID, WOID = @WOID, LineNumber = @LineNumber, Description = @Description,
    PartNumber = @PartNumber, GLCode = @GLCode, QtyReceived = @QtyReceived, Cost = @Cost, List = @List, LIAmount = @LIAmount,
    LineNotes = @Notes, IsReturned = @IsReturned
WHERE LineID = @LineID;
END
GO
CREATE PROCEDURE dbo.deleteVILine @LineID int AS BEGIN SET NOCOUNT ON;
DELETE FROM dbo.CostingLines WHERE LineID = @LineID;
END
GO
CREATE PROCEDURE dbo.addOtherCost @ID int OUTPUT, @WOID int, @Description varchar(75), @Qty float, @Cost money, @List money,
    @OtherDate datetime, @VendorID int, @GLCode varchar(10), @PartNumber varchar(50), @InvoiceNumber varchar(75), @IsReturned bit
    AS BEGIN SET NOCOUNT ON;
INSERT INTO dbo.OtherCosts (WOEntryNumber, Description, Qty, Cost, List, OtherDate, VendorID, GLCode, PartNo, InvoiceNo, IsReturned)
VALUES (@WOID, @Description, @Qty, @Cost, @List, @OtherDate, @VendorID, @GLCode, @PartNumber, @InvoiceNumber, @IsReturned);
SET @ID = SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE dbo.updateOtherCost @ID int, @WOID int, @Description varchar(75), @Qty float, @Cost money, @List money,
    @OtherDate datetime, @VendorID int, @GLCode varchar(10), @PartNumber varchar(50), @InvoiceNumber varchar(75), @IsReturned bit
    AS BEGIN SET NOCOUNT ON;
UPDATE dbo.OtherCosts SET WOEntryNumber = @WOID, Description = @Description, Qty = @Qty, Cost = @Cost, List = @List,
    OtherDate = @OtherDate, VendorID = @VendorID, GLCode = @GLCode, PartNo = @PartNumber, InvoiceNo = @InvoiceNumber,
    IsReturned = @IsReturned
WHERE ID = @ID;
END
GO
CREATE PROCEDURE dbo.deleteOtherCost @ID int AS BEGIN SET NOCOUNT ON;
DELETE FROM dbo.OtherCosts WHERE ID = @ID;
END
GO
CREATE PROCEDURE dbo.addReturn @ID int OUTPUT, @WOID int, @LineNumber int, @Description varchar(75), @PartNumber varchar(50),
    @Qty float, @Cost money, @List money, @LIAmt money, @ReturnDate datetime, @InvoiceNumber varchar(50), @CreditMemo varchar(75),
    @CreditDate datetime, @POID int, @VendorID int, @VendorName varchar(100), @Type varchar(25), @GLCode varchar(10)
    AS BEGIN SET NOCOUNT ON;
INSERT INTO dbo.Returns (WOEntryNumber, LineNumber, Description, PartNo, Qty, Cost, List, LIAmt, ReturnDate, VendorInvoice, CreditMemo,
    CreditDate, POIndexNo, VendorID, VendorName, Type, GLCode)
VALUES (@WOID, @LineNumber, @Description, @PartNumber, @Qty, @Cost, @List, @LIAmt, @ReturnDate, @InvoiceNumber, @CreditMemo,
    @CreditDate, @POID, @VendorID, @VendorName, @Type, @GLCode);
SET @ID = SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE dbo.updateReturn @ID int, @WOID int, @LineNumber int, @Description varchar(75), @PartNumber varchar(50),
    @Qty float, @Cost money, @List money, @LIAmt money, @ReturnDate datetime, @InvoiceNumber varchar(50), @CreditMemo varchar(75),
    @CreditDate datetime, @POID int, @VendorID int, @VendorName varchar(100), @Type varchar(25), @GLCode varchar(10)
    AS BEGIN SET NOCOUNT ON;
UPDATE dbo.Returns SET WOEntryNumber = @WOID, LineNumber = @LineNumber, Description = @Description, PartNo = @PartNumber, Qty = @Qty,
    Cost = @Cost, List = @List, LIAmt = @LIAmt, ReturnDate = @ReturnDate, VendorInvoice = @InvoiceNumber, CreditMemo = @CreditMemo,
    CreditDate = @CreditDate, POIndexNo = @POID, VendorID = @VendorID, VendorName = @VendorName, Type = @Type, GLCode = @GLCode
WHERE ID = @ID;
END
GO
CREATE PROCEDURE dbo.deleteReturn @ID int AS BEGIN SET NOCOUNT ON;
DELETE FROM dbo.Returns WHERE ID = @ID;
END
GO
CREATE PROCEDURE dbo.getProfile @ProfileNumber int AS BEGIN SET NOCOUNT ON;
SELECT * FROM dbo.Profile WHERE ProfileNumber = @ProfileNumber;
END
GO
CREATE PROCEDURE dbo.addProfile @LastName varchar(100), @FirstName varchar(50), @SortName varchar(100), @Contact1 varchar(50),
    @Contact2 varchar(50), @Contact3 varchar(50), @Title1 varchar(50), @Title2 varchar(50), @Title3 varchar(50), @Category varchar(50),
    @Type varchar(25), @Add1L1 varchar(100), @Add1L2 varchar(100), @Add1City varchar(50), @Add1State varchar(10), @Add1Zip varchar(15),
    @Add2L1 varchar(100), @Add2L2 varchar(100), @Add2City varchar(50), @Add2State varchar(10), @Add2Zip varchar(15),
    @PhonNum1 varchar(25), @PhonNum2 varchar(25), @PhonNum3 varchar(25), @PhonNum4 varchar(25), @PhonNum5 varchar(25),
    @PhonNum6 varchar(25), @PhonNot1 varchar(25), @PhonNot2 varchar(25), @PhonNot3 varchar(25), @PhonNot4 varchar(25),
    @PhonNot5 varchar(25), @PhonNot6 varchar(25), @GLDiscountLevel int, @EmpRate money, @PhonExt1 varchar(10), @PhonExt2 varchar(10),
    @PhonExt3 varchar(10), @PhonExt4 varchar(10), @PhonExt5 varchar(10), @PhonExt6 varchar(10), @ProfileEA varchar(100),
    @DisplayName varchar(100), @PIN varchar(10), @Terms varchar(50), @DueDays int, @DaysTillLate int, @Exported datetime,
    @ProfileNumber int OUTPUT AS BEGIN SET NOCOUNT ON;
INSERT INTO dbo.Profile (LastName, FirstName, SortName, Contact1, Contact2, Contact3, Title1, Title2, Title3, Category, Type, Add1L1,
    Add1L2, Add1City, Add1State, Add1Zip, Add2L1, Add2L2, Add2City, Add2State, Add2Zip, PhonNum1, PhonNum2, PhonNum3, PhonNum4,
    PhonNum5, PhonNum6, PhonNot1, PhonNot2, PhonNot3, PhonNot4, PhonNot5, PhonNot6, GLDiscountLevel, EmpRate, PhonExt1, PhonExt2,
    PhonExt3, PhonExt4, PhonExt5, PhonExt6, ProfileEA, DisplayName, PIN, Terms, DueDays, DaysTillLate, Exported)
VALUES (@LastName, @FirstName, @SortName, @Contact1, @Contact2, @Contact3, @Title1, @Title2, @Title3, @Category, @Type, @Add1L1,
    @Add1L2, @Add1City, @Add1State, @Add1Zip, @Add2L1, @Add2L2, @Add2City, @Add2State, @Add2Zip, @PhonNum1, @PhonNum2, @PhonNum3,
    @PhonNum4, @PhonNum5, @PhonNum6, @PhonNot1, @PhonNot2, @PhonNot3, @PhonNot4, @PhonNot5, @PhonNot6, @GLDiscountLevel, @EmpRate,
    @PhonExt1, @PhonExt2, @PhonExt3, @PhonExt4, @PhonExt5, @PhonExt6, @ProfileEA, @DisplayName, @PIN, @Terms, @DueDays,
    @DaysTillLate, @Exported);
SET @ProfileNumber = SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE dbo.updateProfile @LastName varchar(100), @FirstName varchar(50), @SortName varchar(100), @Contact1 varchar(50),
    @Contact2 varchar(50), @Contact3 varchar(50), @Title1 varchar(50), @Title2 varchar(50), @Title3 varchar(50), @Category varchar(50),
    @Type varchar(25), @Add1L1 varchar(100), @Add1L2 varchar(100), @Add1City varchar(50), @Add1State varchar(10), @Add1Zip varchar(15),
    @Add2L1 varchar(100), @Add2L2 varchar(100), @Add2City varchar(50), @Add2State varchar(10), @Add2Zip varchar(15),
    @PhonNum1 varchar(25), @PhonNum2 varchar(25), @PhonNum3 varchar(25), @PhonNum4 varchar(25), @PhonNum5 varchar(25),
    @PhonNum6 varchar(25), @PhonNot1 varchar(25), @PhonNot2 varchar(25), @PhonNot3 varchar(25), @PhonNot4 varchar(25),
    @PhonNot5 varchar(25), @PhonNot6 varchar(25), @GLDiscountLevel int, @EmpRate money, @PhonExt1 varchar(10), @PhonExt2 varchar(10),
    @PhonExt3 varchar(10), @PhonExt4 varchar(10), @PhonExt5 varchar(10), @PhonExt6 varchar(10), @ProfileEA varchar(100),
    @DisplayName varchar(100), @PIN varchar(10), @Terms varchar(50), @DueDays int, @DaysTillLate int, @Exported datetime,
    @ProfileNumber int AS BEGIN SET NOCOUNT ON;
UPDATE dbo.Profile SET LastName = @LastName, FirstName = @FirstName, SortName = @SortName, Contact1 = @Contact1, Contact2 = @Contact2,
    Contact3 = @Contact3, Title1 = @Title1, Title2 = @Title2, Title3 = @Title3, Category = @Category, Type = @Type, Add1L1 = @Add1L1,
    Add1L2 = @Add1L2, Add1City = @Add1City, Add1State = @Add1State, Add1Zip = @Add1Zip, Add2L1 = @Add2L1, Add2L2 = @Add2L2,
    Add2City = @Add2City, Add2State = @Add2State, Add2Zip = @Add2Zip, PhonNum1 = @PhonNum1, PhonNum2 = @PhonNum2,
    PhonNum3 = @PhonNum3, PhonNum4 = @PhonNum4, PhonNum5 = @PhonNum5, PhonNum6 = @PhonNum6, PhonNot1 = @PhonNot1,
    PhonNot2 = @PhonNot2, PhonNot3 = @PhonNot3, PhonNot4 = @PhonNot4, PhonNot5 = @PhonNot5, PhonNot6 = @PhonNot6,
    GLDiscountLevel = @GLDiscountLevel, EmpRate = @EmpRate, PhonExt1 = @PhonExt1, PhonExt2 = @PhonExt2, PhonExt3 = @PhonExt3,
    PhonExt4 = @PhonExt4, PhonExt5 = @PhonExt5, PhonExt6 = @PhonExt6, ProfileEA = @ProfileEA, DisplayName = @DisplayName, PIN = @PIN,
    Terms = @Terms, DueDays = @DueDays, DaysTillLate = @DaysTillLate, Exported = @Exported
WHERE ProfileNumber = @ProfileNumber;
END
GO
CREATE PROCEDURE dbo.deleteProfile @ProfileNumber int AS BEGIN SET NOCOUNT ON;
DELETE FROM dbo.Profile WHERE ProfileNumber = @ProfileNumber;
END
GO
CREATE PROCEDURE dbo.addPreferredVendor @VendorID int, @VehicleMake varchar(50) AS BEGIN SET NOCOUNT ON;
INSERT INTO dbo.PreferredVendor (VehicleMake, VendorID) VALUES (@VehicleMake, @VendorID);
END
GO
CREATE PROCEDURE dbo.deletePreferredVendor @VendorID int, @VehicleMake varchar(50) AS BEGIN SET NOCOUNT ON;
DELETE FROM dbo.PreferredVendor WHERE VendorID = @VendorID AND VehicleMake = @VehicleMake;
END
GO
CREATE PROCEDURE dbo.deletePreferredVendors @VehicleMake varchar(50) AS BEGIN SET NOCOUNT ON;
DELETE FROM dbo.PreferredVendor WHERE VehicleMake = @VehicleMake;
END
GO
CREATE PROCEDURE dbo.getAssignmentsByWOID @WOID int AS BEGIN SET NOCOUNT ON;
SELECT * FROM dbo.Assignments WHERE WOID = @WOID ORDER BY AssignmentID;
END
GO
CREATE PROCEDURE dbo.getAssignmentsByEmployee @EmployeeID int AS BEGIN SET NOCOUNT ON;
SELECT * FROM dbo.Assignments WHERE EmployeeID = @EmployeeID ORDER BY AssignmentID;
END
GO
CREATE PROCEDURE dbo.deleteAssignmentsByWOID @WOID int AS BEGIN SET NOCOUNT ON;
DELETE FROM dbo.Assignments WHERE WOID = @WOID;
END
GO
CREATE PROCEDURE dbo.addAssignment @AssignmentID int OUTPUT, @Description varchar(50), @WOID int, @EmployeeID int, @Assigned datetime,
    @Started datetime, @Due datetime, @Completed datetime, @Notes varchar(1000) AS BEGIN SET NOCOUNT ON;
INSERT INTO dbo.Assignments (Description, WOID, EmployeeID, Assigned, Started, Due, Completed, Notes)
VALUES (@Description, @WOID, @EmployeeID, @Assigned, @Started, @Due, @Completed, @Notes);
SET @AssignmentID = SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE dbo.updateAssignment @AssignmentID int, @Description varchar(50), @WOID int, @EmployeeID int, @Assigned datetime,
    @Started datetime, @Due datetime, @Completed datetime, @Notes varchar(1000) AS BEGIN SET NOCOUNT ON;
UPDATE dbo.Assignments SET Description = @Description, WOID = @WOID, EmployeeID = @EmployeeID, Assigned = @Assigned,
    Started = @Started, Due = @Due, Completed = @Completed, Notes = @Notes
WHERE AssignmentID = @AssignmentID;
END
GO
CREATE PROCEDURE dbo.deleteAssignment @AssignmentID int AS BEGIN SET NOCOUNT ON;
DELETE FROM dbo.Assignments WHERE AssignmentID = @AssignmentID;
END
GO
CREATE PROCEDURE dbo.getAutoLooks @Type varchar(50) AS BEGIN SET NOCOUNT ON;
SELECT Description FROM dbo.AutoLook WHERE Type = @Type ORDER BY ID;
END
GO
CREATE PROCEDURE dbo.getDepartments AS BEGIN SET NOCOUNT ON;
SELECT Sequence, Description FROM dbo.Departments ORDER BY Sequence;
END
GO
CREATE PROCEDURE dbo.getGLCodeList AS BEGIN SET NOCOUNT ON;
SELECT GLCode, GLDescription, GLLaborFlag FROM dbo.GLCodes ORDER BY GLLaborFlag, GLCode;
END
GO
CREATE PROCEDURE dbo.getUserPrivs @UserID varchar(10) AS BEGIN SET NOCOUNT ON;
SELECT Privilege FROM dbo.UserPrivs WHERE UserID = @UserID ORDER BY Privilege;
END
GO
CREATE PROCEDURE dbo.addAuditNote @Note varchar(4000) AS BEGIN SET NOCOUNT ON;
INSERT INTO dbo.EditNotes (EntryDate, Action, EditDescription) VALUES (GETDATE(), 'Audit Note', @Note);
END
GO
CREATE PROCEDURE dbo.getLaborTechFromTotals @WOID int, @GLCode varchar(10) AS BEGIN SET NOCOUNT ON;
SELECT TOP 1 ISNULL(P.DisplayName, P.LastName) AS TechName FROM dbo.Assignments A JOIN dbo.Profile P ON P.ProfileNumber = A.EmployeeID
WHERE A.WOID = @WOID AND A.Description = (SELECT GLDescription FROM dbo.GLCodes WHERE GLCode = @GLCode) ORDER BY A.AssignmentID;
END
GO
