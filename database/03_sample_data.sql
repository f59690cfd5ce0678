-- EltaLio Core sample data (small, for trying every job). Run after 01_schema.sql and 02_procedures.sql.
-- SQL logins of the sample users (each app user is a SQL login): admin / admin (holds Admin), clerk / clerk (no save privilege).
INSERT INTO dbo.CompanyInfo (CompanyName, WorkingFolder, GenerateSupplement, MailAdd1, MailCity, MailState, MailZip, PhyAdd1, PhyCity,
    PhyState, PhyZip, FedTaxID, StateTaxID, PhoneNumb, FaxNumb, Disclaim, AcctSystem, SMTPServer, ReplyAddress, BMPct, PMPct, UseRO,
    StartingWONumber, CombineEstimates, ShowWhatsNew, AnyGLCode, UseResponsibility)
VALUES ('Sample Body Shop', '/tmp/eltalio-work', 0, 'PO Box 100', 'Springfield', 'IL', '62701', '12 Main Street', 'Springfield', 'IL',
    '62701', '00-0000000', 'IL-000000', '555-0100', '555-0101', 'Parts are warranted by their makers.', 'None', '127.0.0.1',
    'parts@shop.example', 0.1, 0.15, 1, 1001, 0, 0, 0, 0)
GO
INSERT INTO dbo.Users (UserID, Email, UserName, Password, FullName, TotalLogins, PinNavigator, UseGridColors, ShowPreview)
VALUES ('admin', 'admin@shop.example', 'admin', 'admin', 'Shop Administrator', 0, 0, 1, 1)
INSERT INTO dbo.Users (UserID, Email, UserName, Password, FullName, TotalLogins, PinNavigator, UseGridColors, ShowPreview)
VALUES ('clerk', 'clerk@shop.example', 'clerk', 'clerk', 'Front Desk Clerk', 0, 0, 0, 0)
INSERT INTO dbo.UserPrivs (UserID, Privilege) VALUES ('admin', 'Admin')
INSERT INTO dbo.UserPrivs (UserID, Privilege) VALUES ('clerk', 'PartsV')
GO
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('Status', 'Open')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('Status', 'Waiting for Parts')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('Status', 'Closed')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('Category', 'Insurance')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('Category', 'Customer Pay')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('Category', 'Warranty')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('Progress', 'Estimate')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('Progress', 'Parts Ordered')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('Progress', 'In Repair')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('Progress', 'Complete')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('Assignment', 'Body Labor')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('Assignment', 'Refinish Labor')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('Assignment', 'Mechanical Labor')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('PartsReturnDescription', 'Wrong Color')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('PartsReturnDescription', 'Shipped Twice')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('POPrefix', 'None')
INSERT INTO dbo.AutoLook (Type, Description) VALUES ('POStart', '1000')
GO
INSERT INTO dbo.GLCodes (GLCode, GLDescription, GLLaborFlag) VALUES ('PA', 'Parts', 0)
INSERT INTO dbo.GLCodes (GLCode, GLDescription, GLLaborFlag) VALUES ('PM', 'Paint Materials', 0)
INSERT INTO dbo.GLCodes (GLCode, GLDescription, GLLaborFlag) VALUES ('SU', 'Sublet', 0)
INSERT INTO dbo.GLCodes (GLCode, GLDescription, GLLaborFlag) VALUES ('LB', 'Body Labor', 1)
INSERT INTO dbo.GLCodes (GLCode, GLDescription, GLLaborFlag) VALUES ('LM', 'Mechanical Labor', 1)
INSERT INTO dbo.GLCodes (GLCode, GLDescription, GLLaborFlag) VALUES ('RL', 'Refinish Labor', 1)
INSERT INTO dbo.Departments (Sequence, Description) VALUES (1, 'Body Shop')
INSERT INTO dbo.Departments (Sequence, Description) VALUES (2, 'Mechanical')
INSERT INTO dbo.Departments (Sequence, Description) VALUES (3, 'Detail')
INSERT INTO dbo.Notes (Process, AcctNumber, Notes) VALUES ('POContact', 0, 'Questions about this order: Pat Parker, parts@shop.example, 555-0100')
INSERT INTO dbo.Notes (Process, AcctNumber, Notes) VALUES ('CompanyInfo', 1, 'This estimate is based on a visual inspection.')
INSERT INTO dbo.Notes (Process, AcctNumber, Notes) VALUES ('CompanyInfo', 2, 'I authorize the repairs listed on this work order.')
INSERT INTO dbo.Notes (Process, AcctNumber, Notes) VALUES ('CompanyInfo', 3, 'Payment is due when the vehicle is picked up.')
INSERT INTO dbo.Notes (Process, AcctNumber, Notes) VALUES ('CompanyInfo', 4, 'Please quote our PO number on every invoice.')
GO
SET IDENTITY_INSERT dbo.Profile ON
INSERT INTO dbo.Profile (ProfileNumber, LastName, FirstName, SortName, Type, Category, Add1L1, Add1City, Add1State, Add1Zip, PhonNum1,
    ProfileEA, Inactive) VALUES (1, 'Smith', 'John', 'SMITH JOHN', 'Customer', 'Insurance', '4 Oak Lane', 'Springfield', 'IL', '62702',
    '555-0111', 'john.smith@mail.example', 0)
INSERT INTO dbo.Profile (ProfileNumber, LastName, FirstName, SortName, Type, Category, Add1L1, Add1City, Add1State, Add1Zip, PhonNum1,
    ProfileEA, Inactive) VALUES (2, 'Garcia', 'Maria', 'GARCIA MARIA', 'Customer', 'Customer Pay', '9 Elm Road', 'Springfield', 'IL',
    '62703', '555-0112', 'maria.garcia@mail.example', 0)
INSERT INTO dbo.Profile (ProfileNumber, LastName, SortName, Contact1, Type, Add1L1, Add1City, Add1State, Add1Zip, PhonNum1, PhonNum3,
    GLDiscountLevel, ProfileEA, Terms, DueDays, DaysTillLate, Inactive) VALUES (3, 'Metro Ford Parts', 'METRO FORD PARTS', 'Parts Counter',
    'Vendor', '200 Ford Drive', 'Springfield', 'IL', '62704', '555-0120', '555-0121', 25, 'orders@metroford.example', 'Net 30', 30, 3, 0)
INSERT INTO dbo.Profile (ProfileNumber, LastName, SortName, Contact1, Type, Add1L1, Add1City, Add1State, Add1Zip, PhonNum1, PhonNum3,
    GLDiscountLevel, ProfileEA, Terms, DueDays, DaysTillLate, Inactive) VALUES (4, 'Valley Toyota Parts', 'VALLEY TOYOTA PARTS',
    'Dana Lee', 'Vendor', '15 Valley Road', 'Springfield', 'IL', '62705', '555-0130', '555-0131', 20, 'parts@valleytoyota.example',
    'Net 30', 30, 2, 0)
INSERT INTO dbo.Profile (ProfileNumber, LastName, SortName, Contact1, Type, Add1L1, Add1City, Add1State, Add1Zip, PhonNum1,
    GLDiscountLevel, ProfileEA, Terms, DueDays, DaysTillLate, Inactive) VALUES (5, 'Ace Aftermarket Supply', 'ACE AFTERMARKET SUPPLY',
    'Sales Desk', 'Vendor', '7 Industrial Park', 'Springfield', 'IL', '62706', '555-0140', 30, 'sales@aceaftermarket.example',
    'COD', 0, 0, 0)
INSERT INTO dbo.Profile (ProfileNumber, LastName, SortName, Type, PhonNum1, Terms, DueDays, DaysTillLate, Inactive)
VALUES (6, 'Old Salvage Yard', 'OLD SALVAGE YARD', 'Vendor', '555-0150', 'COD', 0, 0, 1)
INSERT INTO dbo.Profile (ProfileNumber, LastName, FirstName, SortName, Type, DisplayName, EmpRate, PIN, Inactive)
VALUES (7, 'Baker', 'Tom', 'BAKER TOM', 'Employee', 'Tom Baker', 28.50, '1111', 0)
INSERT INTO dbo.Profile (ProfileNumber, LastName, FirstName, SortName, Type, DisplayName, EmpRate, PIN, Inactive)
VALUES (8, 'Nguyen', 'Lisa', 'NGUYEN LISA', 'Employee', 'Lisa Nguyen', 31.00, '2222', 0)
SET IDENTITY_INSERT dbo.Profile OFF
GO
INSERT INTO dbo.PreferredVendor (VehicleMake, VendorID) VALUES ('FORD', 3)
INSERT INTO dbo.PreferredVendor (VehicleMake, VendorID) VALUES ('FORD', 5)
INSERT INTO dbo.PreferredVendor (VehicleMake, VendorID) VALUES ('TOYOTA', 4)
GO
SET IDENTITY_INSERT dbo.WorkOrder ON
INSERT INTO dbo.WorkOrder (EntryNumber, WorkOrderNumber, PartStatus, GrandTotal, PartCost, ServiceRep, Status, Category, Progress,
    DeptSequence, ClaimNumber, Arrived, ScheduledOut, InsuranceDescriptionL1, InsuranceDescriptionL2, InsuranceDescriptionP1,
    ProfileDescriptionL1, ProfileDescriptionL2, ProfileDescriptionL3, ProfileDescriptionP1, InternalNotes, ExternalNotes)
VALUES (1, 1001, '', 1245.00, 0, 'admin', 'Open', 'Insurance', 'Estimate', 1, 'CL-2024-0117', '2024-05-01T08:30:00',
    '2024-05-10T17:00:00', 'Sample Mutual Insurance', '1 Insurance Plaza', '555-0190', 'Smith, John', '4 Oak Lane',
    'Springfield, IL 62702', '555-0111', 'Front end hit, left side.', 'Customer wants the car back before May 10.')
INSERT INTO dbo.WorkOrder (EntryNumber, WorkOrderNumber, PartStatus, GrandTotal, PartCost, ServiceRep, Status, Category, Progress,
    DeptSequence, ClaimNumber, Arrived, ScheduledOut, ProfileDescriptionL1, ProfileDescriptionL2, ProfileDescriptionL3,
    ProfileDescriptionP1, InternalNotes, ExternalNotes)
VALUES (2, 1002, 'Partly Received', 980.00, 455.00, 'admin', 'Waiting for Parts', 'Customer Pay', 'Parts Ordered', 1, '',
    '2024-05-02T09:00:00', '2024-05-15T17:00:00', 'Garcia, Maria', '9 Elm Road', 'Springfield, IL 62703', '555-0112',
    'Rear bumper and right tail lamp.', '')
SET IDENTITY_INSERT dbo.WorkOrder OFF
GO
INSERT INTO dbo.Vehicle (WOID, VIN, PlateNumber, PlateState, Condition, Year, Make, Model, Style, Engine, Mileage, Color, Tones, Stages,
    Options, PaintCode, TrimCode, MileageOut)
VALUES (1, '1FTFW1E50MFA00001', 'ABC123', 'IL', 'Good', '2021', 'Ford', 'F-150', 'Pickup', '3.5L V6', '32500', 'Blue', 1, 2,
    'Tow package', 'E7', 'AB', '')
INSERT INTO dbo.Vehicle (WOID, VIN, PlateNumber, PlateState, Condition, Year, Make, Model, Style, Engine, Mileage, Color, Tones, Stages,
    Options, PaintCode, TrimCode, MileageOut)
VALUES (2, '4T1B11HK5KU000002', 'XYZ789', 'IL', 'Fair', '2019', 'Toyota', 'Camry', 'Sedan', '2.5L I4', '58100', 'Silver', 1, 2,
    '', '1F7', 'FB20', '')
GO
INSERT INTO dbo.LineItems (WOID, LineNumber, Description, Operation2, GLCode1, GLCode2, EstQty1, EstEach1, EstAmount1, EstQty2, PartNumber,
    Type, Revision, Status, Returned) VALUES (1, 1, 'Front Bumper Cover', 'Replace', 'PA', 'LB', 1, 325.00, 325.00, 1.5,
    'FL3Z-17D957-AA', 'OEM', 0, '', 0)
INSERT INTO dbo.LineItems (WOID, LineNumber, Description, Operation2, GLCode1, GLCode2, EstQty1, EstEach1, EstAmount1, EstQty2, PartNumber,
    Type, Revision, Status, Returned) VALUES (1, 2, 'Grille', 'Replace', 'PA', 'LB', 1, 210.00, 210.00, 0.5, 'FL3Z-8200-AA', 'OEM', 0, '', 0)
INSERT INTO dbo.LineItems (WOID, LineNumber, Description, Operation2, GLCode1, GLCode2, EstQty1, EstEach1, EstAmount1, EstQty2, PartNumber,
    Type, Revision, Status, Returned) VALUES (1, 3, 'Headlamp Assembly LH', 'Replace', 'PA', 'LB', 1, 410.00, 410.00, 0.8,
    'FL3Z-13008-A', 'A/M', 0, '', 0)
INSERT INTO dbo.LineItems (WOID, LineNumber, Description, Operation2, GLCode2, GLCode3, EstQty2, EstQty3, Type, Revision, Status, Returned)
VALUES (1, 4, 'Refinish Front Bumper', 'Refinish', 'RL', 'PM', 2.5, 1, 'Labor', 0, '', 0)
INSERT INTO dbo.LineItems (WOID, LineNumber, Description, Operation2, GLCode1, GLCode2, EstQty1, EstEach1, EstAmount1, EstQty2, ActQty1,
    ActEach1, ActAmount1, PartNumber, Type, Revision, Status, InvoiceNumber, EachCost, EachList, VendorID, QtyRcv, InvoiceID, Returned,
    POIndexNo) VALUES (2, 1, 'Rear Bumper Cover', 'Replace', 'PA', 'LB', 1, 310.00, 310.00, 1.5, 1, 310.00, 310.00, '52159-06968', 'OEM',
    0, 'Received', 'VT-5521', 248.00, 310.00, 4, 1, 3, 0, 5)
INSERT INTO dbo.LineItems (WOID, LineNumber, Description, Operation2, GLCode1, GLCode2, EstQty1, EstEach1, EstAmount1, EstQty2, ActQty1,
    ActEach1, ActAmount1, PartNumber, Type, Revision, Status, InvoiceNumber, EachCost, EachList, VendorID, QtyRcv, InvoiceID, Returned,
    POIndexNo) VALUES (2, 2, 'Tail Lamp RH', 'Replace', 'PA', 'LB', 1, 260.00, 260.00, 0.3, 1, 260.00, 260.00, '81551-06870', 'OEM', 0,
    'Received', 'VT-5521', 207.00, 260.00, 4, 1, 3, 1, 5)
INSERT INTO dbo.LineItems (WOID, LineNumber, Description, Operation2, GLCode1, EstQty1, EstEach1, EstAmount1, PartNumber, Type, Revision,
    Status, Returned, POIndexNo) VALUES (2, 3, 'Trunk Emblem', 'Replace', 'PA', 1, 45.00, 45.00, '75441-06050', 'OEM', 0, 'Back Ordered',
    0, 5)
INSERT INTO dbo.LineItems (WOID, LineNumber, Description, Operation2, GLCode1, GLCode2, EstQty1, EstEach1, EstAmount1, EstQty2, PartNumber,
    Type, Revision, Status, Returned) VALUES (2, 4, 'Bumper Reinforcement', 'Replace', 'PA', 'LB', 1, 165.00, 165.00, 1.0, '52171-06040',
    'A/M', 0, '', 0)
GO
SET IDENTITY_INSERT dbo.PurchaseOrders ON
INSERT INTO dbo.PurchaseOrders (POIndex, PONum, VendorID, POStatus, AttnTo, DeliveryNote, PODate, WOEntry, Due, PONotes, Confirmation)
VALUES (5, '1000', 4, 'Open', 'Dana Lee', 'Deliver to the back door.', '2024-05-02T10:00:00', 2, '2024-05-04T00:00:00',
    'Trunk emblem on back order.', 'VT-C-88')
SET IDENTITY_INSERT dbo.PurchaseOrders OFF
INSERT INTO dbo.POLines (POIndexNo, WOID, LineNumber, Description, PartNumber, Type, GLCode, QtyOrdered, LineNotes, IsBackOrdered)
VALUES (5, 2, 1, 'Rear Bumper Cover', '52159-06968', 'OEM', 'PA', 1, '', 0)
INSERT INTO dbo.POLines (POIndexNo, WOID, LineNumber, Description, PartNumber, Type, GLCode, QtyOrdered, LineNotes, IsBackOrdered)
VALUES (5, 2, 2, 'Tail Lamp RH', '81551-06870', 'OEM', 'PA', 1, '', 0)
INSERT INTO dbo.POLines (POIndexNo, WOID, LineNumber, Description, PartNumber, Type, GLCode, QtyOrdered, LineNotes, IsBackOrdered)
VALUES (5, 2, 3, 'Trunk Emblem', '75441-06050', 'OEM', 'PA', 1, 'Expected next week.', 1)
GO
SET IDENTITY_INSERT dbo.Costing ON
INSERT INTO dbo.Costing (CostingID, VendorID, InvoiceNo, VInvoiceDate, InvoiceClosed, DatePosted, WOEntry, POIndexNo, ProfitPct)
VALUES (3, 4, 'VT-5521', '2024-05-06T00:00:00', 0, NULL, 2, 5, 20)
SET IDENTITY_INSERT dbo.Costing OFF
INSERT INTO dbo.CostingLines (CostingID, WOID, LineNumber, Description, PartNumber, GLCode, QtyReceived, Cost, List, LIAmount, LineNotes,
    IsReturned) VALUES (3, 2, 1, 'Rear Bumper Cover', '52159-06968', 'PA', 1, 248.00, 310.00, 310.00, '', 0)
INSERT INTO dbo.CostingLines (CostingID, WOID, LineNumber, Description, PartNumber, GLCode, QtyReceived, Cost, List, LIAmount, LineNotes,
    IsReturned) VALUES (3, 2, 2, 'Tail Lamp RH', '81551-06870', 'PA', 1, 207.00, 260.00, 260.00, 'Lens cracked on arrival.', 1)
GO
INSERT INTO dbo.Returns (WOEntryNumber, LineNumber, Description, PartNo, Qty, Cost, List, LIAmt, ReturnDate, VendorInvoice, CreditMemo,
    CreditDate, POIndexNo, VendorID, VendorName, Type, GLCode, CostingID)
VALUES (2, 2, 'Tail Lamp RH', '81551-06870', 1, 207.00, 260.00, 260.00, '2024-05-07T00:00:00', 'VT-5521', '', NULL, 5, 4,
    'Valley Toyota Parts', 'Damaged', 'PA', 3)
INSERT INTO dbo.OtherCosts (WOEntryNumber, Description, Qty, Cost, List, OtherDate, VendorID, GLCode, PartNo, InvoiceNo, IsReturned)
VALUES (2, 'Bumper Clips', 10, 1.25, 2.00, '2024-05-06T00:00:00', 5, 'PA', 'CLIP-200', 'ACE-100', 0)
INSERT INTO dbo.Assignments (Description, WOID, EmployeeID, Assigned, Due, Notes)
VALUES ('Body Labor', 1, 7, '2024-05-01T09:00:00', '2024-05-08T17:00:00', 'Front end')
INSERT INTO dbo.Assignments (Description, WOID, EmployeeID, Assigned, Started, Due, Notes)
VALUES ('Body Labor', 2, 7, '2024-05-02T09:30:00', '2024-05-03T08:00:00', '2024-05-13T17:00:00', '')
INSERT INTO dbo.Assignments (Description, WOID, EmployeeID, Assigned, Due, Notes)
VALUES ('Refinish Labor', 2, 8, '2024-05-02T09:30:00', '2024-05-14T17:00:00', 'Rear bumper')
GO
