-- Database schema of the program, for SQL Server.
-- DatabaseController.LoginToDatabase runs this file when the database is new or when the first
-- dbo.Company row has a CompanyDatabaseVersion below 252. The file is split into batches at every
-- line break followed by GO, and each batch goes through DataContext.ExecuteCommand, so the text
-- holds no curly braces and no other line may begin with those two letters.
-- Every batch can run again on an existing database: tables and rows are only added when missing,
-- and views, functions and procedures are dropped and created again.
-- The file is plain ASCII (it is read with the system's default encoding); letters such as a with
-- diaeresis are written with NCHAR().

-- Tables, parents before children.
IF OBJECT_ID(N'dbo.Accounts') IS NULL
CREATE TABLE dbo.Accounts (
    AccountNumber varchar(25) NOT NULL,
    AccountDescription nvarchar(50) NULL,
    AccountTaxPercentage money NULL,
    AccountUseForSales bit NOT NULL,
    AccountUseForPurchases bit NOT NULL,
    AccountUseForPayments bit NOT NULL,
    PRIMARY KEY (AccountNumber)
)
GO

IF OBJECT_ID(N'dbo.CheckingLists') IS NULL
CREATE TABLE dbo.CheckingLists (
    CheckingListID int IDENTITY(1,1) NOT NULL,
    CheckingListDescription nvarchar(100) NULL,
    PRIMARY KEY (CheckingListID)
)
GO

IF OBJECT_ID(N'dbo.PayrollGroups') IS NULL
CREATE TABLE dbo.PayrollGroups (
    PayrollGroupID int IDENTITY(1,1) NOT NULL,
    PayrollGroupDescription nvarchar(50) NULL,
    PayrollGroupOverwork50LimitSeconds int NULL,
    PayrollGroupOverwork100LimitSeconds int NULL,
    PayrollGroupFlexTimeInUse bit NOT NULL,
    PayrollGroupDailyDefaultWorkDurationSeconds int NULL,
    PayrollGroupFlexTimeMinimumAllowedSeconds int NULL,
    PayrollGroupFlexTimeMaximumAllowedSeconds int NULL,
    PayrollGroupDailyFoodBreakLimitSeconds int NULL,
    PayrollGroupDailyFoodBreakDurationSeconds int NULL,
    PayrollGroupFlexTimeAutoCreateAbsences bit NOT NULL,
    PRIMARY KEY (PayrollGroupID)
)
GO

IF OBJECT_ID(N'dbo.Persons') IS NULL
CREATE TABLE dbo.Persons (
    PersonNumber int NOT NULL,
    PersonName1 nvarchar(50) NULL,
    PersonName2 nvarchar(50) NULL,
    PersonAddress1 nvarchar(50) NULL,
    PersonAddress2 nvarchar(50) NULL,
    PersonEmail varchar(50) NULL,
    PersonPhone varchar(50) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    PayrollGroupID int NOT NULL DEFAULT 1,
    PersonInUse bit NOT NULL,
    PersonWebPassword nvarchar(50) NULL,
    PersonWindowsUserName nvarchar(100) NULL,
    PersonIsSupervisor bit NOT NULL,
    PersonSupervisorPersonNumber int NULL,
    PersonWorktimeCheckedUntilDate date NULL,
    PersonStartDate date NULL,
    PersonCostCenter nvarchar(25) NULL,
    PRIMARY KEY (PersonNumber),
    FOREIGN KEY (PersonSupervisorPersonNumber) REFERENCES dbo.Persons (PersonNumber) ON DELETE NO ACTION,
    FOREIGN KEY (PayrollGroupID) REFERENCES dbo.PayrollGroups (PayrollGroupID) ON DELETE SET DEFAULT
)
GO

IF OBJECT_ID(N'dbo.CheckingListPersons') IS NULL
CREATE TABLE dbo.CheckingListPersons (
    CheckingListID int NOT NULL,
    PersonNumber int NOT NULL,
    CheckingListPersonRoleChecker bit NOT NULL,
    CheckingListPersonRoleAcceptor bit NOT NULL,
    PRIMARY KEY (CheckingListID, PersonNumber),
    FOREIGN KEY (CheckingListID) REFERENCES dbo.CheckingLists (CheckingListID) ON DELETE CASCADE,
    FOREIGN KEY (PersonNumber) REFERENCES dbo.Persons (PersonNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.Company') IS NULL
CREATE TABLE dbo.Company (
    CompanyName nvarchar(50) NOT NULL,
    CompanyAddress1 nvarchar(50) NULL,
    CompanyAddress2 nvarchar(50) NULL,
    BankAccountBankName nvarchar(50) NULL,
    BankAccountNumber varchar(50) NULL,
    BankAccountBic nvarchar(50) NULL,
    BankAccountIBAN nvarchar(50) NULL,
    CompanyVatRegistrationNumber varchar(15) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    CompanyDatabaseVersion int NOT NULL,
    CompanyVatObligated bit NOT NULL,
    CompanyApixUserName nvarchar(75) NULL,
    CompanyApixTransferKey varchar(50) NULL,
    CompanyApixTransferId varchar(50) NULL,
    CompanyApixUniqueCompanyID varchar(50) NULL,
    PRIMARY KEY (CompanyName)
)
GO

IF OBJECT_ID(N'dbo.CompanyEInvoice') IS NULL
CREATE TABLE dbo.CompanyEInvoice (
    CompanyEInvoiceName nvarchar(50) NOT NULL,
    CompanyEInvoiceBankAccountBankName nvarchar(50) NULL,
    CompanyEInvoiceBankAccountBic nvarchar(50) NULL,
    CompanyEInvoiceBankAccountIBAN nvarchar(50) NULL,
    CompanyEInvoiceVatRegistrationNumber varchar(15) NULL,
    CompanyEInvoiceStreetAddress nvarchar(50) NULL,
    CompanyEInvoiceCity nvarchar(50) NULL,
    CompanyEInvoicePostalCode nvarchar(50) NULL,
    CompanyEInvoiceOVT nvarchar(50) NULL,
    CompanyEInvoiceOperator nvarchar(50) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    CompanyEInvoicePhoneNumber varchar(50) NULL,
    CompanyEInvoiceEmailAddress varchar(50) NULL,
    PRIMARY KEY (CompanyEInvoiceName)
)
GO

IF OBJECT_ID(N'dbo.CustomerGroups') IS NULL
CREATE TABLE dbo.CustomerGroups (
    CustomerGroupID int IDENTITY(1,1) NOT NULL,
    CustomerGroupName nvarchar(50) NULL,
    PRIMARY KEY (CustomerGroupID)
)
GO

IF OBJECT_ID(N'dbo.MemberAgeGroups') IS NULL
CREATE TABLE dbo.MemberAgeGroups (
    MemberAgeGroupNumber int IDENTITY(1,1) NOT NULL,
    MemberAgeGroupDescription varchar(50) NULL,
    PRIMARY KEY (MemberAgeGroupNumber)
)
GO

IF OBJECT_ID(N'dbo.MemberTypes') IS NULL
CREATE TABLE dbo.MemberTypes (
    MemberTypeNumber int IDENTITY(1,1) NOT NULL,
    MemberTypeDescription varchar(50) NULL,
    PRIMARY KEY (MemberTypeNumber)
)
GO

IF OBJECT_ID(N'dbo.PaymentTerms') IS NULL
CREATE TABLE dbo.PaymentTerms (
    PaymentTermNumber int NOT NULL,
    PaymentTermDescription varchar(50) NULL,
    PaymentTermDays int NOT NULL,
    PRIMARY KEY (PaymentTermNumber)
)
GO

IF OBJECT_ID(N'dbo.Customers') IS NULL
CREATE TABLE dbo.Customers (
    CustomerNumber int NOT NULL,
    CustomerVatRegistrationNumber varchar(15) NULL,
    CustomerName1 nvarchar(50) NULL,
    CustomerName2 nvarchar(50) NULL,
    CustomerAddress1 nvarchar(50) NULL,
    CustomerAddress2 nvarchar(50) NULL,
    CustomerContact nvarchar(50) NULL,
    CustomerEmail varchar(50) NULL,
    CustomerPhone varchar(50) NULL,
    CustomerSince date NULL,
    PaymentTermNumber int NOT NULL DEFAULT 0,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    CustomerEInvoiceBankAccountBankName nvarchar(50) NULL,
    CustomerEInvoiceBankAccountBic nvarchar(50) NULL,
    CustomerEInvoiceBankAccountIBAN nvarchar(50) NULL,
    CustomerEInvoiceVatRegistrationNumber varchar(15) NULL,
    CustomerEInvoiceName nvarchar(50) NULL,
    CustomerEInvoiceStreetAddress nvarchar(50) NULL,
    CustomerEInvoiceCity nvarchar(50) NULL,
    CustomerEInvoicePostalCode nvarchar(50) NULL,
    CustomerEInvoiceOVT nvarchar(50) NULL,
    CustomerEInvoiceOperator nvarchar(50) NULL,
    CustomerTypeNumber int NOT NULL,
    MemberTypeNumber int NOT NULL DEFAULT 0,
    InvoiceCustomerName1 nvarchar(50) NULL,
    InvoiceCustomerName2 nvarchar(50) NULL,
    InvoiceCustomerAddress1 nvarchar(50) NULL,
    InvoiceCustomerAddress2 nvarchar(50) NULL,
    InvoiceCustomerContact nvarchar(50) NULL,
    CustomerInfo nvarchar(2000) NULL,
    MemberAgeGroupNumber int NOT NULL DEFAULT 0,
    CustomerGroupID int NULL,
    CustomerInformationChecked date NULL,
    CustomerWWWAddress nvarchar(500) NULL,
    PRIMARY KEY (CustomerNumber),
    FOREIGN KEY (CustomerGroupID) REFERENCES dbo.CustomerGroups (CustomerGroupID) ON DELETE SET NULL,
    FOREIGN KEY (MemberAgeGroupNumber) REFERENCES dbo.MemberAgeGroups (MemberAgeGroupNumber) ON DELETE SET DEFAULT,
    FOREIGN KEY (MemberTypeNumber) REFERENCES dbo.MemberTypes (MemberTypeNumber) ON DELETE SET DEFAULT,
    FOREIGN KEY (PaymentTermNumber) REFERENCES dbo.PaymentTerms (PaymentTermNumber) ON DELETE SET DEFAULT
)
GO

IF OBJECT_ID(N'dbo.Contracts') IS NULL
CREATE TABLE dbo.Contracts (
    ContractID int IDENTITY(1,1) NOT NULL,
    CustomerNumber int NULL,
    ContractDateStart date NULL,
    ContractDateEnd date NULL,
    ContractIsActive bit NOT NULL,
    ContractDescription nvarchar(100) NULL,
    ContractInfo nvarchar(MAX) NULL,
    ContractInvoicingPeriodMonths money NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    PRIMARY KEY (ContractID),
    FOREIGN KEY (CustomerNumber) REFERENCES dbo.Customers (CustomerNumber) ON DELETE NO ACTION
)
GO

IF OBJECT_ID(N'dbo.DeliveryMethods') IS NULL
CREATE TABLE dbo.DeliveryMethods (
    DeliveryMethodNumber int NOT NULL,
    DeliveryMethodDescription varchar(50) NULL,
    PRIMARY KEY (DeliveryMethodNumber)
)
GO

IF OBJECT_ID(N'dbo.DeliveryTerms') IS NULL
CREATE TABLE dbo.DeliveryTerms (
    DeliveryTermNumber int NOT NULL,
    DeliveryTermDescription varchar(50) NULL,
    PRIMARY KEY (DeliveryTermNumber)
)
GO

IF OBJECT_ID(N'dbo.InvoiceMethods') IS NULL
CREATE TABLE dbo.InvoiceMethods (
    InvoiceMethodNumber int NOT NULL,
    InvoiceMethodDescription varchar(50) NULL,
    PRIMARY KEY (InvoiceMethodNumber)
)
GO

IF OBJECT_ID(N'dbo.Sellers') IS NULL
CREATE TABLE dbo.Sellers (
    SellerNumber int NOT NULL,
    SellerVatRegistrationNumber varchar(15) NULL,
    SellerName1 nvarchar(50) NULL,
    SellerName2 nvarchar(50) NULL,
    SellerAddress1 nvarchar(50) NULL,
    SellerAddress2 nvarchar(50) NULL,
    SellerContact nvarchar(50) NULL,
    SellerEmail varchar(50) NULL,
    SellerPhone varchar(50) NULL,
    SellerSince date NULL,
    PaymentTermNumber int NOT NULL DEFAULT 0,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    PRIMARY KEY (SellerNumber),
    FOREIGN KEY (PaymentTermNumber) REFERENCES dbo.PaymentTerms (PaymentTermNumber) ON DELETE SET DEFAULT
)
GO

IF OBJECT_ID(N'dbo.Invoices') IS NULL
CREATE TABLE dbo.Invoices (
    InvoiceNumber int NOT NULL,
    InvoiceDate date NOT NULL,
    PaymentTermNumber int NOT NULL,
    InvoiceDueDate date NOT NULL,
    InvoiceYourReference nvarchar(50) NULL,
    InvoiceOurReference nvarchar(50) NULL,
    InvoiceMethodNumber int NOT NULL,
    InvoiceReference varchar(40) NOT NULL,
    InvoiceBarcode varchar(60) NULL,
    InvoiceSumWithoutTaxes money NOT NULL,
    InvoiceSumWithTaxes money NOT NULL,
    InvoiceSumTax money NOT NULL,
    InvoicePaymentSum money NOT NULL,
    InvoiceNotes nvarchar(MAX) NULL,
    Printed bit NOT NULL,
    Locked bit NOT NULL,
    InvoiceCustomerNumber int NULL,
    InvoiceCustomerName1 nvarchar(50) NULL,
    InvoiceCustomerName2 nvarchar(50) NULL,
    InvoiceCustomerAddress1 nvarchar(50) NULL,
    InvoiceCustomerAddress2 nvarchar(50) NULL,
    InvoiceCustomerContact nvarchar(50) NULL,
    InvoiceCustomerVatRegistrationNumber varchar(15) NULL,
    DeliveryCustomerNumber int NULL,
    DeliveryCustomerName1 nvarchar(50) NULL,
    DeliveryCustomerName2 nvarchar(50) NULL,
    DeliveryCustomerAddress1 nvarchar(50) NULL,
    DeliveryCustomerAddress2 nvarchar(50) NULL,
    DeliveryCustomerContact nvarchar(50) NULL,
    DeliveryCustomerVatRegistrationNumber varchar(15) NULL,
    OrderCustomerNumber int NULL,
    OrderCustomerName1 nvarchar(50) NULL,
    OrderCustomerName2 nvarchar(50) NULL,
    OrderCustomerAddress1 nvarchar(50) NULL,
    OrderCustomerAddress2 nvarchar(50) NULL,
    OrderCustomerContact nvarchar(50) NULL,
    OrderCustomerVatRegistrationNumber varchar(15) NULL,
    DeliveryMethodNumber int NOT NULL,
    DeliveryTermNumber int NOT NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    SellerNumber int NULL,
    InvoicePaymentCompleteDate datetime NULL,
    PricesIncludeTax bit NOT NULL,
    InvoiceVirtualBarcodeVersion5 nvarchar(100) NULL,
    InvoiceBarcodeCode128 nvarchar(100) NULL,
    InvoiceCustomerEmail varchar(50) NULL,
    InvoiceMemberNumber int NULL,
    DeliveryMemberNumber int NULL,
    OrderMemberNumber int NULL,
    InvoiceReferenceV5 varchar(40) NULL,
    CompanyEInvoiceBankAccountBankName nvarchar(50) NULL,
    CompanyEInvoiceBankAccountBic nvarchar(50) NULL,
    CompanyEInvoiceBankAccountIBAN nvarchar(50) NULL,
    CompanyEInvoiceVatRegistrationNumber varchar(15) NULL,
    CompanyEInvoiceName nvarchar(50) NULL,
    CompanyEInvoiceStreetAddress nvarchar(50) NULL,
    CompanyEInvoiceCity nvarchar(50) NULL,
    CompanyEInvoicePostalCode nvarchar(50) NULL,
    CompanyEInvoiceOVT nvarchar(50) NULL,
    CompanyEInvoiceOperator nvarchar(50) NULL,
    CustomerEInvoiceBankAccountBankName nvarchar(50) NULL,
    CustomerEInvoiceBankAccountBic nvarchar(50) NULL,
    CustomerEInvoiceBankAccountIBAN nvarchar(50) NULL,
    CustomerEInvoiceVatRegistrationNumber varchar(15) NULL,
    CustomerEInvoiceName nvarchar(50) NULL,
    CustomerEInvoiceStreetAddress nvarchar(50) NULL,
    CustomerEInvoiceCity nvarchar(50) NULL,
    CustomerEInvoicePostalCode nvarchar(50) NULL,
    CustomerEInvoiceOVT nvarchar(50) NULL,
    CustomerEInvoiceOperator nvarchar(50) NULL,
    CompanyEInvoiceVatObligated bit NOT NULL,
    InvoiceStateNotReady bit NOT NULL,
    InvoiceStateSent bit NOT NULL,
    InvoiceStatePaymentReminder bit NOT NULL,
    InvoiceStateInCollection bit NOT NULL,
    InvoicePenaltySum money NULL,
    InvoiceRounding money NULL,
    CompanyEInvoicePhoneNumber varchar(50) NULL,
    CompanyEInvoiceEmailAddress varchar(50) NULL,
    PRIMARY KEY (InvoiceNumber),
    FOREIGN KEY (DeliveryMethodNumber) REFERENCES dbo.DeliveryMethods (DeliveryMethodNumber) ON DELETE NO ACTION,
    FOREIGN KEY (DeliveryTermNumber) REFERENCES dbo.DeliveryTerms (DeliveryTermNumber) ON DELETE NO ACTION,
    FOREIGN KEY (InvoiceMethodNumber) REFERENCES dbo.InvoiceMethods (InvoiceMethodNumber) ON DELETE NO ACTION,
    FOREIGN KEY (PaymentTermNumber) REFERENCES dbo.PaymentTerms (PaymentTermNumber) ON DELETE NO ACTION,
    FOREIGN KEY (SellerNumber) REFERENCES dbo.Sellers (SellerNumber) ON DELETE SET NULL
)
GO

IF OBJECT_ID(N'dbo.ContractInvoices') IS NULL
CREATE TABLE dbo.ContractInvoices (
    InvoiceNumber int NOT NULL,
    ContractID int NOT NULL,
    ContractInvoiceInvoiceNumber int NULL,
    InvoiceDate date NOT NULL,
    PaymentTermNumber int NOT NULL,
    InvoiceDueDate date NOT NULL,
    InvoiceYourReference nvarchar(50) NULL,
    InvoiceOurReference nvarchar(50) NULL,
    InvoiceMethodNumber int NOT NULL,
    InvoiceReference varchar(40) NOT NULL,
    InvoiceBarcode varchar(60) NULL,
    InvoiceSumWithoutTaxes money NOT NULL,
    InvoiceSumWithTaxes money NOT NULL,
    InvoiceSumTax money NOT NULL,
    InvoicePaymentSum money NOT NULL,
    InvoiceNotes nvarchar(MAX) NULL,
    Printed bit NOT NULL,
    Locked bit NOT NULL,
    InvoiceCustomerNumber int NULL,
    InvoiceCustomerName1 nvarchar(50) NULL,
    InvoiceCustomerName2 nvarchar(50) NULL,
    InvoiceCustomerAddress1 nvarchar(50) NULL,
    InvoiceCustomerAddress2 nvarchar(50) NULL,
    InvoiceCustomerContact nvarchar(50) NULL,
    InvoiceCustomerVatRegistrationNumber varchar(15) NULL,
    DeliveryCustomerNumber int NULL,
    DeliveryCustomerName1 nvarchar(50) NULL,
    DeliveryCustomerName2 nvarchar(50) NULL,
    DeliveryCustomerAddress1 nvarchar(50) NULL,
    DeliveryCustomerAddress2 nvarchar(50) NULL,
    DeliveryCustomerContact nvarchar(50) NULL,
    DeliveryCustomerVatRegistrationNumber varchar(15) NULL,
    OrderCustomerNumber int NULL,
    OrderCustomerName1 nvarchar(50) NULL,
    OrderCustomerName2 nvarchar(50) NULL,
    OrderCustomerAddress1 nvarchar(50) NULL,
    OrderCustomerAddress2 nvarchar(50) NULL,
    OrderCustomerContact nvarchar(50) NULL,
    OrderCustomerVatRegistrationNumber varchar(15) NULL,
    DeliveryMethodNumber int NOT NULL,
    DeliveryTermNumber int NOT NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    SellerNumber int NULL,
    InvoicePaymentCompleteDate datetime NULL,
    PricesIncludeTax bit NOT NULL,
    InvoiceVirtualBarcodeVersion5 nvarchar(100) NULL,
    InvoiceBarcodeCode128 nvarchar(100) NULL,
    InvoiceCustomerEmail varchar(50) NULL,
    InvoiceMemberNumber int NULL,
    DeliveryMemberNumber int NULL,
    OrderMemberNumber int NULL,
    InvoiceReferenceV5 varchar(40) NULL,
    CompanyEInvoiceBankAccountBankName nvarchar(50) NULL,
    CompanyEInvoiceBankAccountBic nvarchar(50) NULL,
    CompanyEInvoiceBankAccountIBAN nvarchar(50) NULL,
    CompanyEInvoiceVatRegistrationNumber varchar(15) NULL,
    CompanyEInvoiceName nvarchar(50) NULL,
    CompanyEInvoiceStreetAddress nvarchar(50) NULL,
    CompanyEInvoiceCity nvarchar(50) NULL,
    CompanyEInvoicePostalCode nvarchar(50) NULL,
    CompanyEInvoiceOVT nvarchar(50) NULL,
    CompanyEInvoiceOperator nvarchar(50) NULL,
    CustomerEInvoiceBankAccountBankName nvarchar(50) NULL,
    CustomerEInvoiceBankAccountBic nvarchar(50) NULL,
    CustomerEInvoiceBankAccountIBAN nvarchar(50) NULL,
    CustomerEInvoiceVatRegistrationNumber varchar(15) NULL,
    CustomerEInvoiceName nvarchar(50) NULL,
    CustomerEInvoiceStreetAddress nvarchar(50) NULL,
    CustomerEInvoiceCity nvarchar(50) NULL,
    CustomerEInvoicePostalCode nvarchar(50) NULL,
    CustomerEInvoiceOVT nvarchar(50) NULL,
    CustomerEInvoiceOperator nvarchar(50) NULL,
    CompanyEInvoiceVatObligated bit NOT NULL,
    InvoiceStateNotReady bit NOT NULL,
    InvoiceStateSent bit NOT NULL,
    InvoiceStatePaymentReminder bit NOT NULL,
    InvoiceStateInCollection bit NOT NULL,
    InvoicePenaltySum money NULL,
    InvoiceRounding money NULL,
    PRIMARY KEY (InvoiceNumber),
    FOREIGN KEY (ContractID) REFERENCES dbo.Contracts (ContractID) ON DELETE CASCADE,
    FOREIGN KEY (DeliveryMethodNumber) REFERENCES dbo.DeliveryMethods (DeliveryMethodNumber) ON DELETE NO ACTION,
    FOREIGN KEY (DeliveryTermNumber) REFERENCES dbo.DeliveryTerms (DeliveryTermNumber) ON DELETE NO ACTION,
    FOREIGN KEY (InvoiceMethodNumber) REFERENCES dbo.InvoiceMethods (InvoiceMethodNumber) ON DELETE NO ACTION,
    FOREIGN KEY (PaymentTermNumber) REFERENCES dbo.PaymentTerms (PaymentTermNumber) ON DELETE NO ACTION,
    FOREIGN KEY (SellerNumber) REFERENCES dbo.Sellers (SellerNumber) ON DELETE SET NULL,
    FOREIGN KEY (ContractInvoiceInvoiceNumber) REFERENCES dbo.Invoices (InvoiceNumber) ON DELETE SET NULL
)
GO

IF OBJECT_ID(N'dbo.ContractInvoicePayments') IS NULL
CREATE TABLE dbo.ContractInvoicePayments (
    InvoicePaymentNumber int IDENTITY(1,1) NOT NULL,
    InvoiceNumber int NOT NULL,
    InvoicePaymentDate date NOT NULL,
    InvoicePaymentSum money NOT NULL,
    BankAccountNumber varchar(50) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    InvoicePaymentIsInvoicePenalty bit NOT NULL,
    PRIMARY KEY (InvoicePaymentNumber),
    FOREIGN KEY (InvoiceNumber) REFERENCES dbo.ContractInvoices (InvoiceNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.ContractInvoiceRows') IS NULL
CREATE TABLE dbo.ContractInvoiceRows (
    InvoiceRowNumber int IDENTITY(1,1) NOT NULL,
    InvoiceNumber int NOT NULL,
    ProductCode varchar(50) NULL,
    ProductName nvarchar(100) NULL,
    InvoiceRowInfo nvarchar(500) NULL,
    InvoiceRowAmount money NOT NULL,
    InvoiceRowUnit varchar(5) NULL,
    InvoiceRowPrice money NOT NULL,
    InvoiceRowTaxPercentage money NOT NULL,
    InvoiceRowTaxSum money NOT NULL,
    InvoiceRowSumWithoutTax money NOT NULL,
    InvoiceRowSumWithTax money NOT NULL,
    InvoiceRowAccount varchar(25) NULL,
    InvoiceRowCostCenter varchar(25) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    InvoiceRowDiscountPercentage money NULL,
    InvoiceRowDiscountAmount money NULL,
    PRIMARY KEY (InvoiceRowNumber),
    FOREIGN KEY (InvoiceNumber) REFERENCES dbo.ContractInvoices (InvoiceNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.ContractInvoiceTaxes') IS NULL
CREATE TABLE dbo.ContractInvoiceTaxes (
    InvoiceTaxNumber int IDENTITY(1,1) NOT NULL,
    InvoiceNumber int NOT NULL,
    InvoiceTaxPercentage money NOT NULL,
    InvoiceTaxSum money NOT NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    PRIMARY KEY (InvoiceTaxNumber),
    FOREIGN KEY (InvoiceNumber) REFERENCES dbo.ContractInvoices (InvoiceNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.CustomerLinks') IS NULL
CREATE TABLE dbo.CustomerLinks (
    CustomerLinkID int IDENTITY(1,1) NOT NULL,
    CustomerNumber int NULL,
    CustomerGroupID int NULL,
    CustomerLinkDescription nvarchar(500) NULL,
    CustomerLinkPath nvarchar(2000) NULL,
    PRIMARY KEY (CustomerLinkID),
    FOREIGN KEY (CustomerGroupID) REFERENCES dbo.CustomerGroups (CustomerGroupID) ON DELETE CASCADE,
    FOREIGN KEY (CustomerNumber) REFERENCES dbo.Customers (CustomerNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.CustomerPictures') IS NULL
CREATE TABLE dbo.CustomerPictures (
    CustomerPictureID int IDENTITY(1,1) NOT NULL,
    CustomerNumber int NULL,
    CustomerPicture image NULL,
    PRIMARY KEY (CustomerPictureID),
    FOREIGN KEY (CustomerNumber) REFERENCES dbo.Customers (CustomerNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.Properties') IS NULL
CREATE TABLE dbo.Properties (
    PropertyNumber int NOT NULL,
    PropertyDescription varchar(50) NULL,
    PropertyShowInCustomer bit NOT NULL,
    PropertyShowInTask bit NOT NULL,
    PRIMARY KEY (PropertyNumber)
)
GO

IF OBJECT_ID(N'dbo.CustomerProperties') IS NULL
CREATE TABLE dbo.CustomerProperties (
    CustomerPropertyID int IDENTITY(1,1) NOT NULL,
    CustomerNumber int NOT NULL,
    PropertyNumber int NOT NULL,
    PropertyIsSelected bit NOT NULL,
    PRIMARY KEY (CustomerPropertyID),
    FOREIGN KEY (PropertyNumber) REFERENCES dbo.Properties (PropertyNumber) ON DELETE CASCADE,
    FOREIGN KEY (CustomerNumber) REFERENCES dbo.Customers (CustomerNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.CustomNotes') IS NULL
CREATE TABLE dbo.CustomNotes (
    CustomNoteID int IDENTITY(1,1) NOT NULL,
    CustomNoteText nvarchar(MAX) NULL,
    CustomNoteShowInInvoice bit NOT NULL,
    CustomNoteShowInSalesOrder bit NOT NULL,
    CustomNoteShowInPurchaseOrder bit NOT NULL,
    CustomNoteShowInTask bit NOT NULL,
    CustomNoteShowInOffer bit NOT NULL,
    PRIMARY KEY (CustomNoteID)
)
GO

IF OBJECT_ID(N'dbo.Holidays') IS NULL
CREATE TABLE dbo.Holidays (
    HolidayID int IDENTITY(1,1) NOT NULL,
    HolidayDate date NOT NULL,
    HolidayDescription nvarchar(100) NULL,
    PRIMARY KEY (HolidayID)
)
GO

IF OBJECT_ID(N'dbo.ImportFormats') IS NULL
CREATE TABLE dbo.ImportFormats (
    ImportFormatID int IDENTITY(1,1) NOT NULL,
    ImportFormatName nvarchar(100) NOT NULL,
    ImportFormatObjectType varchar(100) NOT NULL,
    PRIMARY KEY (ImportFormatID)
)
GO

IF OBJECT_ID(N'dbo.ImportFormatDefaultValues') IS NULL
CREATE TABLE dbo.ImportFormatDefaultValues (
    ImportFormatDefaultValueID int IDENTITY(1,1) NOT NULL,
    ImportFormatID int NOT NULL,
    ImportFormatDefaultValueFieldName varchar(100) NULL,
    ImportFormatDefaultValueValue nvarchar(100) NULL,
    ImportFormatDefaultValueIsEnabled bit NOT NULL,
    PRIMARY KEY (ImportFormatDefaultValueID),
    FOREIGN KEY (ImportFormatID) REFERENCES dbo.ImportFormats (ImportFormatID) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.ImportFormatFields') IS NULL
CREATE TABLE dbo.ImportFormatFields (
    ImportFormatFieldID int IDENTITY(1,1) NOT NULL,
    ImportFormatID int NOT NULL,
    ImportFormatFieldName varchar(100) NULL,
    ImportFormatFieldDataSourceHeaderName nvarchar(100) NOT NULL,
    ImportFormatFieldIsEnabled bit NOT NULL,
    PRIMARY KEY (ImportFormatFieldID),
    FOREIGN KEY (ImportFormatID) REFERENCES dbo.ImportFormats (ImportFormatID) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.InvoicePayments') IS NULL
CREATE TABLE dbo.InvoicePayments (
    InvoicePaymentNumber int IDENTITY(1,1) NOT NULL,
    InvoiceNumber int NOT NULL,
    InvoicePaymentDate date NOT NULL,
    InvoicePaymentSum money NOT NULL,
    BankAccountNumber varchar(50) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    InvoicePaymentIsInvoicePenalty bit NOT NULL,
    PRIMARY KEY (InvoicePaymentNumber),
    FOREIGN KEY (InvoiceNumber) REFERENCES dbo.Invoices (InvoiceNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.InvoicePenalties') IS NULL
CREATE TABLE dbo.InvoicePenalties (
    InvoicePenaltyID int IDENTITY(1,1) NOT NULL,
    InvoiceNumber int NOT NULL,
    InvoicePenaltyDate date NOT NULL,
    InvoicePenaltyAmount money NOT NULL,
    InvoicePenaltyAccount varchar(25) NULL,
    InvoicePenaltyDescription nvarchar(250) NULL,
    InvoicePenaltyPaid bit NOT NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    InvoicePenaltyTypeNumber int NULL,
    InvoicePenaltyPaidAmount money NULL,
    PRIMARY KEY (InvoicePenaltyID),
    FOREIGN KEY (InvoiceNumber) REFERENCES dbo.Invoices (InvoiceNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.SalesOrders') IS NULL
CREATE TABLE dbo.SalesOrders (
    SalesOrderNumber int NOT NULL,
    SalesOrderDate date NOT NULL,
    PaymentTermNumber int NOT NULL,
    SalesOrderDeliveryDate date NOT NULL,
    SalesOrderYourReference nvarchar(50) NULL,
    SalesOrderOurReference nvarchar(50) NULL,
    SalesOrderSumWithoutTaxes money NOT NULL,
    SalesOrderSumWithTaxes money NOT NULL,
    SalesOrderSumTax money NOT NULL,
    SalesOrderPaymentSum money NOT NULL,
    SalesOrderNotes nvarchar(MAX) NULL,
    Printed bit NOT NULL,
    Locked bit NOT NULL,
    InvoiceCustomerNumber int NULL,
    InvoiceCustomerName1 nvarchar(50) NULL,
    InvoiceCustomerName2 nvarchar(50) NULL,
    InvoiceCustomerAddress1 nvarchar(50) NULL,
    InvoiceCustomerAddress2 nvarchar(50) NULL,
    InvoiceCustomerContact nvarchar(50) NULL,
    InvoiceCustomerVatRegistrationNumber varchar(15) NULL,
    DeliveryCustomerNumber int NULL,
    DeliveryCustomerName1 nvarchar(50) NULL,
    DeliveryCustomerName2 nvarchar(50) NULL,
    DeliveryCustomerAddress1 nvarchar(50) NULL,
    DeliveryCustomerAddress2 nvarchar(50) NULL,
    DeliveryCustomerContact nvarchar(50) NULL,
    DeliveryCustomerVatRegistrationNumber varchar(15) NULL,
    OrderCustomerNumber int NULL,
    OrderCustomerName1 nvarchar(50) NULL,
    OrderCustomerName2 nvarchar(50) NULL,
    OrderCustomerAddress1 nvarchar(50) NULL,
    OrderCustomerAddress2 nvarchar(50) NULL,
    OrderCustomerContact nvarchar(50) NULL,
    OrderCustomerVatRegistrationNumber varchar(15) NULL,
    DeliveryMethodNumber int NOT NULL,
    DeliveryTermNumber int NOT NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    SellerNumber int NULL,
    PricesIncludeTax bit NOT NULL,
    InvoiceCustomerEmail varchar(50) NULL,
    InvoiceMemberNumber int NULL,
    DeliveryMemberNumber int NULL,
    OrderMemberNumber int NULL,
    SalesOrderStateNotReady bit NOT NULL,
    SalesOrderStateOpen bit NOT NULL,
    SalesOrderStateConfirmed bit NOT NULL,
    SalesOrderStateDelivered bit NOT NULL,
    SalesOrderStateInvoiced bit NOT NULL,
    SalesOrderGuid uniqueidentifier NOT NULL DEFAULT NEWID(),
    PRIMARY KEY (SalesOrderNumber),
    FOREIGN KEY (DeliveryMethodNumber) REFERENCES dbo.DeliveryMethods (DeliveryMethodNumber) ON DELETE NO ACTION,
    FOREIGN KEY (DeliveryTermNumber) REFERENCES dbo.DeliveryTerms (DeliveryTermNumber) ON DELETE NO ACTION,
    FOREIGN KEY (PaymentTermNumber) REFERENCES dbo.PaymentTerms (PaymentTermNumber) ON DELETE NO ACTION,
    FOREIGN KEY (SellerNumber) REFERENCES dbo.Sellers (SellerNumber) ON DELETE SET NULL
)
GO

IF OBJECT_ID(N'dbo.InvoiceRows') IS NULL
CREATE TABLE dbo.InvoiceRows (
    InvoiceRowNumber int IDENTITY(1,1) NOT NULL,
    InvoiceNumber int NOT NULL,
    ProductCode varchar(50) NULL,
    ProductName nvarchar(100) NULL,
    InvoiceRowInfo nvarchar(500) NULL,
    InvoiceRowAmount money NOT NULL,
    InvoiceRowUnit varchar(5) NULL,
    InvoiceRowPrice money NOT NULL,
    InvoiceRowTaxPercentage money NOT NULL,
    InvoiceRowTaxSum money NOT NULL,
    InvoiceRowSumWithoutTax money NOT NULL,
    InvoiceRowSumWithTax money NOT NULL,
    InvoiceRowAccount varchar(25) NULL,
    InvoiceRowCostCenter varchar(25) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    SalesOrderNumber int NULL,
    InvoiceRowDiscountPercentage money NULL,
    InvoiceRowDiscountAmount money NULL,
    PRIMARY KEY (InvoiceRowNumber),
    FOREIGN KEY (SalesOrderNumber) REFERENCES dbo.SalesOrders (SalesOrderNumber) ON DELETE SET NULL,
    FOREIGN KEY (InvoiceNumber) REFERENCES dbo.Invoices (InvoiceNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.InvoiceTaxes') IS NULL
CREATE TABLE dbo.InvoiceTaxes (
    InvoiceTaxNumber int IDENTITY(1,1) NOT NULL,
    InvoiceNumber int NOT NULL,
    InvoiceTaxPercentage money NOT NULL,
    InvoiceTaxSum money NOT NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    PRIMARY KEY (InvoiceTaxNumber),
    FOREIGN KEY (InvoiceNumber) REFERENCES dbo.Invoices (InvoiceNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.PageFooters') IS NULL
CREATE TABLE dbo.PageFooters (
    PageFooterNumber int IDENTITY(1,1) NOT NULL,
    PageFooter11 nvarchar(50) NULL,
    PageFooter12 nvarchar(50) NULL,
    PageFooter13 nvarchar(50) NULL,
    PageFooter14 nvarchar(50) NULL,
    PageFooter21 nvarchar(50) NULL,
    PageFooter22 nvarchar(50) NULL,
    PageFooter23 nvarchar(50) NULL,
    PageFooter24 nvarchar(50) NULL,
    PageFooter31 nvarchar(50) NULL,
    PageFooter32 nvarchar(50) NULL,
    PageFooter33 nvarchar(50) NULL,
    PageFooter34 nvarchar(50) NULL,
    PageFooter41 nvarchar(50) NULL,
    PageFooter42 nvarchar(50) NULL,
    PageFooter43 nvarchar(50) NULL,
    PageFooter44 nvarchar(50) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    PageFooterAdvertisement varchar(500) NULL,
    LogoFilename varchar(100) NULL,
    PRIMARY KEY (PageFooterNumber)
)
GO

IF OBJECT_ID(N'dbo.SalaryTypes') IS NULL
CREATE TABLE dbo.SalaryTypes (
    SalaryTypeNumber int NOT NULL,
    SalaryTypeDescription nvarchar(100) NULL,
    PRIMARY KEY (SalaryTypeNumber)
)
GO

IF OBJECT_ID(N'dbo.PayrollGroupSalaryTypes') IS NULL
CREATE TABLE dbo.PayrollGroupSalaryTypes (
    PayrollGroupID int NOT NULL,
    SalaryTypeNumber int NOT NULL,
    PayrollGroupSalaryTypeTimerangeStart time NULL,
    PayrollGroupSalaryTypeTimerangeEnd time NULL,
    PayrollGroupSalaryTypeUseOnMonday bit NOT NULL,
    PayrollGroupSalaryTypeUseOnTuesday bit NOT NULL,
    PayrollGroupSalaryTypeUseOnWednesday bit NOT NULL,
    PayrollGroupSalaryTypeUseOnThursday bit NOT NULL,
    PayrollGroupSalaryTypeUseOnFriday bit NOT NULL,
    PayrollGroupSalaryTypeUseOnSaturday bit NOT NULL,
    PayrollGroupSalaryTypeUseOnSunday bit NOT NULL,
    PayrollGroupSalaryTypeFlexTimeBonusFactor money NULL,
    PayrollGroupSalaryTypeReplacingSalaryTypeNumber int NULL,
    PRIMARY KEY (PayrollGroupID, SalaryTypeNumber),
    FOREIGN KEY (PayrollGroupSalaryTypeReplacingSalaryTypeNumber) REFERENCES dbo.SalaryTypes (SalaryTypeNumber) ON DELETE NO ACTION,
    FOREIGN KEY (SalaryTypeNumber) REFERENCES dbo.SalaryTypes (SalaryTypeNumber) ON DELETE CASCADE,
    FOREIGN KEY (PayrollGroupID) REFERENCES dbo.PayrollGroups (PayrollGroupID) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.PersonWorkPeriods') IS NULL
CREATE TABLE dbo.PersonWorkPeriods (
    PersonWorkPeriodID int IDENTITY(1,1) NOT NULL,
    PersonNumber int NOT NULL,
    PersonWorkPeriodDateStart date NULL,
    PersonWorkPeriodDateEnd date NULL,
    PersonWorkPeriodSumYears int NULL,
    PersonWorkPeriodSumMonths int NULL,
    PersonWorkPeriodSumDays int NULL,
    PRIMARY KEY (PersonWorkPeriodID),
    FOREIGN KEY (PersonNumber) REFERENCES dbo.Persons (PersonNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.ProductGroups') IS NULL
CREATE TABLE dbo.ProductGroups (
    ProductGroupNumber int NOT NULL,
    ParentProductGroupNumber int NULL,
    ProductGroupName nvarchar(50) NULL,
    ProductGroupDescription nvarchar(2000) NULL,
    ProductGroupIsForWebShop bit NOT NULL,
    PRIMARY KEY (ProductGroupNumber),
    FOREIGN KEY (ParentProductGroupNumber) REFERENCES dbo.ProductGroups (ProductGroupNumber) ON DELETE NO ACTION
)
GO

IF OBJECT_ID(N'dbo.Products') IS NULL
CREATE TABLE dbo.Products (
    ProductCode nvarchar(50) NOT NULL,
    ProductName nvarchar(50) NULL,
    ProductPrice money NULL,
    ProductTaxPercentage money NOT NULL,
    ProductStockAmount money NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    ProductUnit varchar(5) NULL,
    PricesIncludeTax bit NOT NULL,
    ProductAccount varchar(25) NULL,
    ProductIncomingAmount money NULL,
    ProductOutgoingAmount money NULL,
    ProductCostCenter varchar(25) NULL,
    ProductInfo nvarchar(2000) NULL,
    ProductNetPrice money NULL,
    ProductProfitPercentage money NULL,
    ProductEAN varchar(50) NULL,
    PRIMARY KEY (ProductCode)
)
GO

IF OBJECT_ID(N'dbo.ProductProductGroups') IS NULL
CREATE TABLE dbo.ProductProductGroups (
    ProductProductGroupID int IDENTITY(1,1) NOT NULL,
    ProductCode nvarchar(50) NOT NULL,
    ProductGroupNumber int NULL,
    PRIMARY KEY (ProductProductGroupID),
    FOREIGN KEY (ProductGroupNumber) REFERENCES dbo.ProductGroups (ProductGroupNumber) ON DELETE CASCADE,
    FOREIGN KEY (ProductCode) REFERENCES dbo.Products (ProductCode) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.ProductStockEventTypes') IS NULL
CREATE TABLE dbo.ProductStockEventTypes (
    ProductStockEventTypeNumber int NOT NULL,
    ProductStockEventTypeDescription varchar(50) NULL,
    PRIMARY KEY (ProductStockEventTypeNumber)
)
GO

IF OBJECT_ID(N'dbo.ProductStockEvents') IS NULL
CREATE TABLE dbo.ProductStockEvents (
    ProductStockEventID int IDENTITY(1,1) NOT NULL,
    ProductCode varchar(50) NULL,
    ProductStockAmountNew money NULL,
    ProductIncomingAmountNew money NULL,
    ProductOutgoingAmountNew money NULL,
    ProductStockAmountOld money NULL,
    ProductIncomingAmountOld money NULL,
    ProductOutgoingAmountOld money NULL,
    InvoiceNumber int NULL,
    SalesOrderNumber int NULL,
    ProductStockEventTypeNumber int NULL,
    ProductStockEventTypeDescription varchar(250) NULL,
    ProductStockEventSource int NOT NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    PRIMARY KEY (ProductStockEventID),
    FOREIGN KEY (ProductStockEventTypeNumber) REFERENCES dbo.ProductStockEventTypes (ProductStockEventTypeNumber) ON DELETE SET NULL
)
GO

IF OBJECT_ID(N'dbo.Projects') IS NULL
CREATE TABLE dbo.Projects (
    ProjectNumber nvarchar(50) NOT NULL,
    ProjectName nvarchar(100) NULL,
    ProjectInfo nvarchar(2000) NULL,
    PRIMARY KEY (ProjectNumber)
)
GO

IF OBJECT_ID(N'dbo.PurchaseInvoices') IS NULL
CREATE TABLE dbo.PurchaseInvoices (
    PurchaseInvoiceNumber int NOT NULL,
    CustomerInvoiceNumber int NULL,
    PurchaseInvoiceOrderNumber int NULL,
    PurchaseInvoiceDate date NOT NULL,
    PaymentTermNumber int NOT NULL,
    PurchaseInvoiceDueDate date NOT NULL,
    PurchaseInvoiceYourReference nvarchar(50) NULL,
    PurchaseInvoiceOurReference nvarchar(50) NULL,
    InvoiceMethodNumber int NOT NULL,
    PurchaseInvoiceReference varchar(40) NOT NULL,
    PurchaseInvoiceBarcode varchar(60) NULL,
    PurchaseInvoiceSumWithoutTaxes money NOT NULL,
    PurchaseInvoiceSumWithTaxes money NOT NULL,
    PurchaseInvoiceSumTax money NOT NULL,
    PurchaseInvoicePaymentSum money NOT NULL,
    PurchaseInvoiceNotes nvarchar(MAX) NULL,
    Locked bit NOT NULL,
    PurchaseInvoiceCustomerNumber int NULL,
    PurchaseInvoiceCustomerName1 nvarchar(50) NULL,
    PurchaseInvoiceCustomerName2 nvarchar(50) NULL,
    PurchaseInvoiceCustomerAddress1 nvarchar(50) NULL,
    PurchaseInvoiceCustomerAddress2 nvarchar(50) NULL,
    PurchaseInvoiceCustomerContact nvarchar(50) NULL,
    PurchaseInvoiceCustomerVatRegistrationNumber varchar(15) NULL,
    PurchaseInvoiceCustomerBankAccountBankName nvarchar(50) NULL,
    PurchaseInvoiceCustomerBankAccountBic nvarchar(50) NULL,
    PurchaseInvoiceCustomerBankAccountIBAN nvarchar(50) NULL,
    CustomerEInvoiceBankAccountBankName nvarchar(50) NULL,
    CustomerEInvoiceBankAccountBic nvarchar(50) NULL,
    CustomerEInvoiceBankAccountIBAN nvarchar(50) NULL,
    CustomerEInvoiceVatRegistrationNumber varchar(15) NULL,
    CustomerEInvoiceName nvarchar(50) NULL,
    CustomerEInvoiceStreetAddress nvarchar(50) NULL,
    CustomerEInvoiceCity nvarchar(50) NULL,
    CustomerEInvoicePostalCode nvarchar(50) NULL,
    CustomerEInvoiceOVT nvarchar(50) NULL,
    CustomerEInvoiceOperator nvarchar(50) NULL,
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    PurchaseInvoicePaymentCompleteDate datetime NULL,
    PricesIncludeTax bit NOT NULL,
    PurchaseInvoiceVirtualBarcodeVersion5 nvarchar(100) NULL,
    PurchaseInvoiceBarcodeCode128 nvarchar(100) NULL,
    PurchaseInvoiceReferenceV5 varchar(40) NULL,
    CompanyEInvoiceVatObligated bit NOT NULL,
    PurchaseInvoiceStateNotReady bit NOT NULL,
    PurchaseInvoiceStateInChecking bit NOT NULL,
    PurchaseInvoiceStateAccepted bit NOT NULL,
    PurchaseInvoiceStateSentToPayment bit NOT NULL,
    PurchaseInvoiceStatePaid bit NOT NULL,
    CheckingListID int NULL,
    PurchaseInvoiceSentToChecking datetime NULL,
    PurchaseInvoiceGUID uniqueidentifier NOT NULL,
    PurchaseInvoiceCostCenter varchar(25) NULL,
    PurchaseInvoiceProjectNumber nvarchar(50) NULL,
    PRIMARY KEY (PurchaseInvoiceNumber),
    FOREIGN KEY (InvoiceMethodNumber) REFERENCES dbo.InvoiceMethods (InvoiceMethodNumber) ON DELETE NO ACTION,
    FOREIGN KEY (PaymentTermNumber) REFERENCES dbo.PaymentTerms (PaymentTermNumber) ON DELETE NO ACTION,
    FOREIGN KEY (CheckingListID) REFERENCES dbo.CheckingLists (CheckingListID) ON DELETE SET NULL
)
GO

IF OBJECT_ID(N'dbo.PurchaseInvoiceRows') IS NULL
CREATE TABLE dbo.PurchaseInvoiceRows (
    PurchaseInvoiceRowID int IDENTITY(1,1) NOT NULL,
    PurchaseInvoiceNumber int NOT NULL,
    PurchaseInvoiceRowAccount varchar(25) NULL,
    PurchaseInvoiceRowDebit money NULL,
    PurchaseInvoiceRowCredit money NULL,
    PurchaseInvoiceRowDescription nvarchar(250) NULL,
    PurchaseInvoiceRowCostCenter varchar(25) NULL,
    PurchaseInvoiceRowProjectNumber nvarchar(50) NULL,
    PRIMARY KEY (PurchaseInvoiceRowID),
    FOREIGN KEY (PurchaseInvoiceNumber) REFERENCES dbo.PurchaseInvoices (PurchaseInvoiceNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.ReportConditionControlTypes') IS NULL
CREATE TABLE dbo.ReportConditionControlTypes (
    ReportConditionControlType varchar(20) NOT NULL,
    ReportConditionControlTypeDescription varchar(50) NULL,
    PRIMARY KEY (ReportConditionControlType)
)
GO

IF OBJECT_ID(N'dbo.ReportConditionFieldTypes') IS NULL
CREATE TABLE dbo.ReportConditionFieldTypes (
    ReportConditionFieldType varchar(20) NOT NULL,
    ReportConditionFieldTypeDescription varchar(50) NULL,
    PRIMARY KEY (ReportConditionFieldType)
)
GO

IF OBJECT_ID(N'dbo.Reports') IS NULL
CREATE TABLE dbo.Reports (
    ReportID int IDENTITY(1,1) NOT NULL,
    ReportName nvarchar(100) NOT NULL,
    ReportDescriptionShort nvarchar(100) NOT NULL,
    ReportBinary varbinary(MAX) NULL,
    ReportInfo nvarchar(2000) NULL,
    ReportAuthor nvarchar(100) NULL,
    ReportKeyWords nvarchar(100) NULL,
    ReportComments nvarchar(500) NULL,
    ReportTitle nvarchar(100) NULL,
    ReportSubject nvarchar(100) NULL,
    ReportTemplate nvarchar(100) NULL,
    ReportRevisionNumber int NULL,
    ReportRecordSelection varchar(2000) NULL,
    ReportGroupSelection varchar(2000) NULL,
    ReportDestinations varchar(100) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser nvarchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser nvarchar(50) NULL,
    PRIMARY KEY (ReportID)
)
GO

IF OBJECT_ID(N'dbo.ReportConditions') IS NULL
CREATE TABLE dbo.ReportConditions (
    ReportConditionID int IDENTITY(1,1) NOT NULL,
    ReportID int NOT NULL,
    ReportConditionDescription nvarchar(2000) NULL,
    ReportConditionLabelText nvarchar(100) NULL,
    ReportConditionTable varchar(100) NOT NULL,
    ReportConditionField varchar(100) NOT NULL,
    ReportConditionFieldType varchar(100) NULL,
    ReportConditionDefaultValue nvarchar(100) NULL,
    ReportConditionOrderNumber int NULL,
    ReportConditionIsVisible bit NOT NULL,
    ReportConditionControlType varchar(50) NULL,
    ReportConditionView varchar(50) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser nvarchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser nvarchar(50) NULL,
    PRIMARY KEY (ReportConditionID),
    FOREIGN KEY (ReportID) REFERENCES dbo.Reports (ReportID) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.SalesOrderRows') IS NULL
CREATE TABLE dbo.SalesOrderRows (
    SalesOrderRowNumber int IDENTITY(1,1) NOT NULL,
    SalesOrderNumber int NOT NULL,
    ProductCode varchar(50) NULL,
    ProductName nvarchar(100) NULL,
    SalesOrderRowInfo nvarchar(500) NULL,
    SalesOrderRowAmount money NOT NULL,
    SalesOrderDeliveredRowAmount money NOT NULL,
    SalesOrderRowUnit varchar(5) NULL,
    SalesOrderRowPrice money NOT NULL,
    SalesOrderRowTaxPercentage money NOT NULL,
    SalesOrderRowTaxSum money NOT NULL,
    SalesOrderRowSumWithoutTax money NOT NULL,
    SalesOrderRowSumWithTax money NOT NULL,
    SalesOrderRowAccount varchar(25) NULL,
    SalesOrderRowCostCenter varchar(25) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    SalesOrderRowDiscountPercentage money NULL,
    SalesOrderRowDiscountAmount money NULL,
    SalesOrderRowNotes nvarchar(2000) NULL,
    PRIMARY KEY (SalesOrderRowNumber),
    FOREIGN KEY (SalesOrderNumber) REFERENCES dbo.SalesOrders (SalesOrderNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.SalesOrderDeliveries') IS NULL
CREATE TABLE dbo.SalesOrderDeliveries (
    SalesOrderDeliveryID int IDENTITY(1,1) NOT NULL,
    SalesOrderRowNumber int NOT NULL,
    SalesOrderDeliveryAmount money NOT NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    InvoiceNumber int NULL,
    InvoiceDate datetime NULL,
    PRIMARY KEY (SalesOrderDeliveryID),
    FOREIGN KEY (SalesOrderRowNumber) REFERENCES dbo.SalesOrderRows (SalesOrderRowNumber) ON DELETE CASCADE,
    FOREIGN KEY (InvoiceNumber) REFERENCES dbo.Invoices (InvoiceNumber) ON DELETE SET NULL
)
GO

IF OBJECT_ID(N'dbo.SearchForms') IS NULL
CREATE TABLE dbo.SearchForms (
    SearchFormNumber int NOT NULL,
    SearchFormName nvarchar(100) NOT NULL,
    SearchFormDescriptionShort nvarchar(100) NULL,
    SearchFormTable varchar(100) NOT NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser nvarchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser nvarchar(50) NULL,
    PRIMARY KEY (SearchFormNumber)
)
GO

IF OBJECT_ID(N'dbo.SearchFormConditions') IS NULL
CREATE TABLE dbo.SearchFormConditions (
    SearchFormConditionID int IDENTITY(1,1) NOT NULL,
    SearchFormNumber int NOT NULL,
    SearchFormConditionDescription nvarchar(2000) NULL,
    SearchFormConditionLabelText nvarchar(100) NULL,
    SearchFormConditionFieldType varchar(100) NULL,
    SearchFormConditionDefaultValue nvarchar(100) NULL,
    SearchFormConditionOrderNumber int NULL,
    SearchFormConditionIsVisible bit NOT NULL,
    SearchFormConditionControlType varchar(50) NULL,
    SearchFormConditionView varchar(50) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser nvarchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser nvarchar(50) NULL,
    PRIMARY KEY (SearchFormConditionID),
    FOREIGN KEY (SearchFormNumber) REFERENCES dbo.SearchForms (SearchFormNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.SearchFormConditionFields') IS NULL
CREATE TABLE dbo.SearchFormConditionFields (
    SearchFormConditionFieldID int IDENTITY(1,1) NOT NULL,
    SearchFormConditionID int NOT NULL,
    SearchFormConditionFieldName varchar(100) NOT NULL,
    SearchFormConditionFieldIsEnabled bit NOT NULL,
    PRIMARY KEY (SearchFormConditionFieldID),
    FOREIGN KEY (SearchFormConditionID) REFERENCES dbo.SearchFormConditions (SearchFormConditionID) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.Settings') IS NULL
CREATE TABLE dbo.Settings (
    SettingName varchar(100) NOT NULL,
    SettingValueText nvarchar(250) NULL,
    SettingValueInteger int NULL,
    SettingValueDecimal money NULL,
    SettingValueDate date NULL,
    SettingValueTime time NULL,
    SettingValueBoolean bit NULL,
    SettingExplanation nvarchar(250) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    PRIMARY KEY (SettingName)
)
GO

IF OBJECT_ID(N'dbo.SystemSettings') IS NULL
CREATE TABLE dbo.SystemSettings (
    SettingName varchar(100) NOT NULL,
    SettingValueText nvarchar(250) NULL,
    SettingValueInteger int NULL,
    SettingValueDecimal money NULL,
    SettingValueDate date NULL,
    SettingValueTime time NULL,
    SettingValueBoolean bit NULL,
    SettingExplanation nvarchar(250) NULL,
    PRIMARY KEY (SettingName)
)
GO

IF OBJECT_ID(N'dbo.Tags') IS NULL
CREATE TABLE dbo.Tags (
    TagID nvarchar(50) NOT NULL,
    PersonNumber int NOT NULL,
    TagDescription nvarchar(100) NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    PRIMARY KEY (TagID),
    FOREIGN KEY (PersonNumber) REFERENCES dbo.Persons (PersonNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.TaskStates') IS NULL
CREATE TABLE dbo.TaskStates (
    TaskStateNumber int NOT NULL,
    TaskStateDescription varchar(50) NULL,
    PRIMARY KEY (TaskStateNumber)
)
GO

IF OBJECT_ID(N'dbo.Tasks') IS NULL
CREATE TABLE dbo.Tasks (
    TaskID int IDENTITY(1,1) NOT NULL,
    TaskDateStart datetime NULL,
    TaskDateEnd datetime NULL,
    TaskSubject nvarchar(250) NULL,
    TaskDescription nvarchar(MAX) NULL,
    TaskNotes nvarchar(MAX) NULL,
    TaskDeadline datetime NULL,
    TaskStateNumber int NOT NULL,
    CustomerNumber int NULL,
    OrderCustomerNumber int NULL,
    PersonNumber int NOT NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    TaskDate date NOT NULL,
    TaskUsedTime time NOT NULL,
    TaskInvoiceBit bit NULL,
    TaskInvoiceTime money NULL,
    TaskInvoicedBit bit NULL,
    InvoiceNumber int NULL,
    TaskInvoiceProhibitedBit bit NULL,
    PRIMARY KEY (TaskID),
    FOREIGN KEY (TaskStateNumber) REFERENCES dbo.TaskStates (TaskStateNumber) ON DELETE NO ACTION,
    FOREIGN KEY (PersonNumber) REFERENCES dbo.Persons (PersonNumber) ON DELETE NO ACTION,
    FOREIGN KEY (InvoiceNumber) REFERENCES dbo.Invoices (InvoiceNumber) ON DELETE SET NULL,
    FOREIGN KEY (CustomerNumber) REFERENCES dbo.Customers (CustomerNumber) ON DELETE NO ACTION,
    FOREIGN KEY (OrderCustomerNumber) REFERENCES dbo.Customers (CustomerNumber) ON DELETE NO ACTION
)
GO

IF OBJECT_ID(N'dbo.TaskPersons') IS NULL
CREATE TABLE dbo.TaskPersons (
    TaskPersonID int IDENTITY(1,1) NOT NULL,
    TaskID int NOT NULL,
    PersonNumber int NOT NULL,
    TaskPersonIsActive bit NOT NULL,
    TaskPersonReminderDate datetime NULL,
    PRIMARY KEY (TaskPersonID),
    FOREIGN KEY (TaskID) REFERENCES dbo.Tasks (TaskID) ON DELETE CASCADE,
    FOREIGN KEY (PersonNumber) REFERENCES dbo.Persons (PersonNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.TaskProperties') IS NULL
CREATE TABLE dbo.TaskProperties (
    TaskPropertyID int IDENTITY(1,1) NOT NULL,
    TaskID int NOT NULL,
    PropertyNumber int NOT NULL,
    PropertyIsSelected bit NOT NULL,
    PRIMARY KEY (TaskPropertyID),
    FOREIGN KEY (TaskID) REFERENCES dbo.Tasks (TaskID) ON DELETE CASCADE,
    FOREIGN KEY (PropertyNumber) REFERENCES dbo.Properties (PropertyNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.TimeEntryTypes') IS NULL
CREATE TABLE dbo.TimeEntryTypes (
    TimeEntryTypeID int IDENTITY(1,1) NOT NULL,
    TimeEntryTypeName nvarchar(50) NULL,
    PRIMARY KEY (TimeEntryTypeID)
)
GO

IF OBJECT_ID(N'dbo.TimeEntryTypeReasons') IS NULL
CREATE TABLE dbo.TimeEntryTypeReasons (
    TimeEntryTypeReasonID int IDENTITY(1,1) NOT NULL,
    TimeEntryTypeID int NOT NULL,
    TimeEntryTypeReasonName nvarchar(50) NULL,
    PRIMARY KEY (TimeEntryTypeReasonID),
    FOREIGN KEY (TimeEntryTypeID) REFERENCES dbo.TimeEntryTypes (TimeEntryTypeID) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.TimeEntries') IS NULL
CREATE TABLE dbo.TimeEntries (
    TimeEntryID int IDENTITY(1,1) NOT NULL,
    TimeEntryDateTime datetime NOT NULL,
    TimeEntryStarted bit NOT NULL,
    TimeEntryTypeID int NULL,
    TimeEntryTypeReasonID int NULL,
    PersonNumber int NOT NULL,
    CreatedDateTime datetime NOT NULL DEFAULT GETDATE(),
    CreatedUser varchar(50) NOT NULL DEFAULT SUSER_SNAME(),
    EditDateTime datetime NULL,
    EditUser varchar(50) NULL,
    TimeEntryHasBeenDownLoaded bit NOT NULL,
    TimeEntryDownLoadTimeStamp datetime NULL,
    TimeEntryDownLoadUser nvarchar(50) NULL,
    TimeEntryIPAddress nvarchar(50) NULL,
    ProjectNumber nvarchar(50) NULL,
    TimeEntryDescription nvarchar(2000) NULL,
    TimeEntryPairGuid uniqueidentifier NULL,
    TimeEntryIsAutomatical bit NOT NULL,
    TimeEntryCostCenter nvarchar(25) NULL,
    PRIMARY KEY (TimeEntryID),
    FOREIGN KEY (ProjectNumber) REFERENCES dbo.Projects (ProjectNumber) ON DELETE SET NULL,
    FOREIGN KEY (TimeEntryTypeID) REFERENCES dbo.TimeEntryTypes (TimeEntryTypeID) ON DELETE NO ACTION,
    FOREIGN KEY (TimeEntryTypeReasonID) REFERENCES dbo.TimeEntryTypeReasons (TimeEntryTypeReasonID) ON DELETE SET NULL,
    FOREIGN KEY (PersonNumber) REFERENCES dbo.Persons (PersonNumber) ON DELETE NO ACTION
)
GO

IF OBJECT_ID(N'dbo.WorkTimeSurpluses') IS NULL
CREATE TABLE dbo.WorkTimeSurpluses (
    WorkTimeSurplusDate date NOT NULL,
    PersonNumber int NOT NULL,
    WorkTimeSurplusAmountChange int NULL,
    WorkTimeSurplusAmountCumulativeTotal int NULL,
    PRIMARY KEY (WorkTimeSurplusDate, PersonNumber),
    FOREIGN KEY (PersonNumber) REFERENCES dbo.Persons (PersonNumber) ON DELETE CASCADE
)
GO

IF OBJECT_ID(N'dbo.WorkTimeSurplusEvents') IS NULL
CREATE TABLE dbo.WorkTimeSurplusEvents (
    WorkTimeSurplusEventDateTime datetime NOT NULL,
    TimeEntryID int NULL,
    TimeEntryTypeID int NULL,
    PersonNumber int NOT NULL,
    SalaryTypeNumber int NULL,
    WorkTimeSurplusEventAmountChange int NULL,
    WorkTimeSurplusEventAmountSourceTime int NULL,
    WorkTimeSurplusEventDescription nvarchar(500) NULL,
    WorkTimeSurplusEventIsManualEntry bit NOT NULL,
    WorkTimeSurplusEventIsFoodBreak bit NOT NULL,
    CreatedDateTime datetime NOT NULL,
    WorkTimeSurplusEventIsDailyWorkRequirement bit NOT NULL,
    FOREIGN KEY (PersonNumber) REFERENCES dbo.Persons (PersonNumber) ON DELETE CASCADE,
    FOREIGN KEY (SalaryTypeNumber) REFERENCES dbo.SalaryTypes (SalaryTypeNumber) ON DELETE SET NULL,
    FOREIGN KEY (TimeEntryID) REFERENCES dbo.TimeEntries (TimeEntryID) ON DELETE CASCADE,
    FOREIGN KEY (TimeEntryTypeID) REFERENCES dbo.TimeEntryTypes (TimeEntryTypeID) ON DELETE CASCADE
)
GO

-- Open invoices as of a chosen date, filled by dbo.CalculateOpenInvoices and shown by
-- dbo.v_openinvoices_report (the open invoices reports).
IF OBJECT_ID(N'dbo.CalculatedOpenInvoices') IS NULL
CREATE TABLE dbo.CalculatedOpenInvoices (
    InvoiceNumber int NOT NULL,
    CalculationDate date NOT NULL,
    InvoicePaymentSum money NOT NULL,
    InvoicePenaltySum money NOT NULL,
    InvoiceSumOpen money NOT NULL,
    PRIMARY KEY (InvoiceNumber)
)
GO

-- Rows the program expects.
-- The company row. Login raises CompanyDatabaseVersion to 252 after running this file; a new
-- database gets it here.
IF NOT EXISTS (SELECT * FROM dbo.Company)
INSERT INTO dbo.Company (CompanyName, CompanyDatabaseVersion, CompanyVatObligated)
VALUES (N'Yritys', 252, 1)
GO
-- Payment terms. 0 is the default of customers and sellers (and their ON DELETE SET DEFAULT);
-- an invoice with term 0 gets no due date in its bank barcode. 2 is the default setting.
IF NOT EXISTS (SELECT * FROM dbo.PaymentTerms WHERE PaymentTermNumber = 0)
INSERT INTO dbo.PaymentTerms (PaymentTermNumber, PaymentTermDescription, PaymentTermDays) VALUES (0, N'K' + NCHAR(228) + N'teinen', 0)
IF NOT EXISTS (SELECT * FROM dbo.PaymentTerms WHERE PaymentTermNumber = 1)
INSERT INTO dbo.PaymentTerms (PaymentTermNumber, PaymentTermDescription, PaymentTermDays) VALUES (1, N'7 pv netto', 7)
IF NOT EXISTS (SELECT * FROM dbo.PaymentTerms WHERE PaymentTermNumber = 2)
INSERT INTO dbo.PaymentTerms (PaymentTermNumber, PaymentTermDescription, PaymentTermDays) VALUES (2, N'14 pv netto', 14)
IF NOT EXISTS (SELECT * FROM dbo.PaymentTerms WHERE PaymentTermNumber = 3)
INSERT INTO dbo.PaymentTerms (PaymentTermNumber, PaymentTermDescription, PaymentTermDays) VALUES (3, N'30 pv netto', 30)
GO
-- Invoice methods. 2 is the default setting; 4 is cash, which the receipt print requires; 0 is what
-- mass and member invoicing copy from their blank template invoice.
IF NOT EXISTS (SELECT * FROM dbo.InvoiceMethods WHERE InvoiceMethodNumber = 0)
INSERT INTO dbo.InvoiceMethods (InvoiceMethodNumber, InvoiceMethodDescription) VALUES (0, N'Ei m' + NCHAR(228) + NCHAR(228) + N'ritelty')
IF NOT EXISTS (SELECT * FROM dbo.InvoiceMethods WHERE InvoiceMethodNumber = 1)
INSERT INTO dbo.InvoiceMethods (InvoiceMethodNumber, InvoiceMethodDescription) VALUES (1, N'Paperilasku')
IF NOT EXISTS (SELECT * FROM dbo.InvoiceMethods WHERE InvoiceMethodNumber = 2)
INSERT INTO dbo.InvoiceMethods (InvoiceMethodNumber, InvoiceMethodDescription) VALUES (2, N'S' + NCHAR(228) + N'hk' + NCHAR(246) + N'postilasku')
IF NOT EXISTS (SELECT * FROM dbo.InvoiceMethods WHERE InvoiceMethodNumber = 3)
INSERT INTO dbo.InvoiceMethods (InvoiceMethodNumber, InvoiceMethodDescription) VALUES (3, N'Verkkolasku')
IF NOT EXISTS (SELECT * FROM dbo.InvoiceMethods WHERE InvoiceMethodNumber = 4)
INSERT INTO dbo.InvoiceMethods (InvoiceMethodNumber, InvoiceMethodDescription) VALUES (4, N'K' + NCHAR(228) + N'teinen')
GO
-- Delivery methods and terms; 0 is the default setting of both.
IF NOT EXISTS (SELECT * FROM dbo.DeliveryMethods WHERE DeliveryMethodNumber = 0)
INSERT INTO dbo.DeliveryMethods (DeliveryMethodNumber, DeliveryMethodDescription) VALUES (0, N'Ei m' + NCHAR(228) + NCHAR(228) + N'ritelty')
IF NOT EXISTS (SELECT * FROM dbo.DeliveryMethods WHERE DeliveryMethodNumber = 1)
INSERT INTO dbo.DeliveryMethods (DeliveryMethodNumber, DeliveryMethodDescription) VALUES (1, N'Posti')
IF NOT EXISTS (SELECT * FROM dbo.DeliveryMethods WHERE DeliveryMethodNumber = 2)
INSERT INTO dbo.DeliveryMethods (DeliveryMethodNumber, DeliveryMethodDescription) VALUES (2, N'Matkahuolto')
IF NOT EXISTS (SELECT * FROM dbo.DeliveryMethods WHERE DeliveryMethodNumber = 3)
INSERT INTO dbo.DeliveryMethods (DeliveryMethodNumber, DeliveryMethodDescription) VALUES (3, N'Nouto')
IF NOT EXISTS (SELECT * FROM dbo.DeliveryTerms WHERE DeliveryTermNumber = 0)
INSERT INTO dbo.DeliveryTerms (DeliveryTermNumber, DeliveryTermDescription) VALUES (0, N'Ei m' + NCHAR(228) + NCHAR(228) + N'ritelty')
IF NOT EXISTS (SELECT * FROM dbo.DeliveryTerms WHERE DeliveryTermNumber = 1)
INSERT INTO dbo.DeliveryTerms (DeliveryTermNumber, DeliveryTermDescription) VALUES (1, N'Vapaasti varastosta')
IF NOT EXISTS (SELECT * FROM dbo.DeliveryTerms WHERE DeliveryTermNumber = 2)
INSERT INTO dbo.DeliveryTerms (DeliveryTermNumber, DeliveryTermDescription) VALUES (2, N'Vapaasti perill' + NCHAR(228))
GO
-- Task states (Task.eTaskState).
IF NOT EXISTS (SELECT * FROM dbo.TaskStates WHERE TaskStateNumber = 0)
INSERT INTO dbo.TaskStates (TaskStateNumber, TaskStateDescription) VALUES (0, N'Kirjattu')
IF NOT EXISTS (SELECT * FROM dbo.TaskStates WHERE TaskStateNumber = 1)
INSERT INTO dbo.TaskStates (TaskStateNumber, TaskStateDescription) VALUES (1, N'Meneill' + NCHAR(228) + NCHAR(228) + N'n')
IF NOT EXISTS (SELECT * FROM dbo.TaskStates WHERE TaskStateNumber = 2)
INSERT INTO dbo.TaskStates (TaskStateNumber, TaskStateDescription) VALUES (2, N'Valmis')
GO
-- Time entry types (TimeEntryType.eTimeEntryType).
SET IDENTITY_INSERT dbo.TimeEntryTypes ON
IF NOT EXISTS (SELECT * FROM dbo.TimeEntryTypes WHERE TimeEntryTypeID = 1)
INSERT INTO dbo.TimeEntryTypes (TimeEntryTypeID, TimeEntryTypeName) VALUES (1, N'Ty' + NCHAR(246) + N'aika')
IF NOT EXISTS (SELECT * FROM dbo.TimeEntryTypes WHERE TimeEntryTypeID = 2)
INSERT INTO dbo.TimeEntryTypes (TimeEntryTypeID, TimeEntryTypeName) VALUES (2, N'Ruokatauko')
IF NOT EXISTS (SELECT * FROM dbo.TimeEntryTypes WHERE TimeEntryTypeID = 3)
INSERT INTO dbo.TimeEntryTypes (TimeEntryTypeID, TimeEntryTypeName) VALUES (3, N'Sairaus')
IF NOT EXISTS (SELECT * FROM dbo.TimeEntryTypes WHERE TimeEntryTypeID = 6)
INSERT INTO dbo.TimeEntryTypes (TimeEntryTypeID, TimeEntryTypeName) VALUES (6, N'Saldovapaa')
IF NOT EXISTS (SELECT * FROM dbo.TimeEntryTypes WHERE TimeEntryTypeID = 7)
INSERT INTO dbo.TimeEntryTypes (TimeEntryTypeID, TimeEntryTypeName) VALUES (7, N'Arkipyh' + NCHAR(228) + N'korvaus')
IF NOT EXISTS (SELECT * FROM dbo.TimeEntryTypes WHERE TimeEntryTypeID = 8)
INSERT INTO dbo.TimeEntryTypes (TimeEntryTypeID, TimeEntryTypeName) VALUES (8, N'Loma')
SET IDENTITY_INSERT dbo.TimeEntryTypes OFF
GO
-- Payroll group 1, which new persons get.
SET IDENTITY_INSERT dbo.PayrollGroups ON
IF NOT EXISTS (SELECT * FROM dbo.PayrollGroups WHERE PayrollGroupID = 1)
INSERT INTO dbo.PayrollGroups (PayrollGroupID, PayrollGroupDescription, PayrollGroupFlexTimeInUse, PayrollGroupDailyDefaultWorkDurationSeconds, PayrollGroupFlexTimeAutoCreateAbsences)
VALUES (1, N'Oletus', 0, 27000, 0)
SET IDENTITY_INSERT dbo.PayrollGroups OFF
GO
-- Member type and age group 0: what customers get when nothing is chosen (and on ON DELETE SET
-- DEFAULT). The lists for editing show only numbers above 0.
SET IDENTITY_INSERT dbo.MemberTypes ON
IF NOT EXISTS (SELECT * FROM dbo.MemberTypes WHERE MemberTypeNumber = 0)
INSERT INTO dbo.MemberTypes (MemberTypeNumber, MemberTypeDescription) VALUES (0, N'Ei m' + NCHAR(228) + NCHAR(228) + N'ritelty')
SET IDENTITY_INSERT dbo.MemberTypes OFF
GO
SET IDENTITY_INSERT dbo.MemberAgeGroups ON
IF NOT EXISTS (SELECT * FROM dbo.MemberAgeGroups WHERE MemberAgeGroupNumber = 0)
INSERT INTO dbo.MemberAgeGroups (MemberAgeGroupNumber, MemberAgeGroupDescription) VALUES (0, N'Ei m' + NCHAR(228) + NCHAR(228) + N'ritelty')
SET IDENTITY_INSERT dbo.MemberAgeGroups OFF
GO
-- Stock event type 7: a stock amount changed by hand on the product form.
IF NOT EXISTS (SELECT * FROM dbo.ProductStockEventTypes WHERE ProductStockEventTypeNumber = 7)
INSERT INTO dbo.ProductStockEventTypes (ProductStockEventTypeNumber, ProductStockEventTypeDescription) VALUES (7, N'Varastosaldon korjaus k' + NCHAR(228) + N'sin')
GO
-- Report condition field types: those the print form's conditions handle (a text box for varchar
-- and integer, a date range for date and datetime).
IF NOT EXISTS (SELECT * FROM dbo.ReportConditionFieldTypes WHERE ReportConditionFieldType = 'varchar')
INSERT INTO dbo.ReportConditionFieldTypes (ReportConditionFieldType, ReportConditionFieldTypeDescription) VALUES ('varchar', N'Teksti')
IF NOT EXISTS (SELECT * FROM dbo.ReportConditionFieldTypes WHERE ReportConditionFieldType = 'integer')
INSERT INTO dbo.ReportConditionFieldTypes (ReportConditionFieldType, ReportConditionFieldTypeDescription) VALUES ('integer', N'Kokonaisluku')
IF NOT EXISTS (SELECT * FROM dbo.ReportConditionFieldTypes WHERE ReportConditionFieldType = 'date')
INSERT INTO dbo.ReportConditionFieldTypes (ReportConditionFieldType, ReportConditionFieldTypeDescription) VALUES ('date', N'P' + NCHAR(228) + N'iv' + NCHAR(228) + N'm' + NCHAR(228) + NCHAR(228) + N'r' + NCHAR(228))
IF NOT EXISTS (SELECT * FROM dbo.ReportConditionFieldTypes WHERE ReportConditionFieldType = 'datetime')
INSERT INTO dbo.ReportConditionFieldTypes (ReportConditionFieldType, ReportConditionFieldTypeDescription) VALUES ('datetime', N'P' + NCHAR(228) + N'iv' + NCHAR(228) + N'm' + NCHAR(228) + NCHAR(228) + N'r' + NCHAR(228) + N' ja aika')
GO
-- The page footer row that the printing settings edit and the print forms read.
IF NOT EXISTS (SELECT * FROM dbo.PageFooters)
INSERT INTO dbo.PageFooters (PageFooter11) VALUES (NULL)
GO
-- Search forms, found by the form's name. Only the customer search builds its conditions from
-- these rows; the others have fixed fields.
IF NOT EXISTS (SELECT * FROM dbo.SearchForms WHERE SearchFormNumber = 1)
INSERT INTO dbo.SearchForms (SearchFormNumber, SearchFormName, SearchFormDescriptionShort, SearchFormTable) VALUES (1, N'fSearchCustomer', N'Asiakashaku', 'Customers')
IF NOT EXISTS (SELECT * FROM dbo.SearchForms WHERE SearchFormNumber = 2)
INSERT INTO dbo.SearchForms (SearchFormNumber, SearchFormName, SearchFormDescriptionShort, SearchFormTable) VALUES (2, N'fSearchInvoice', N'Laskuhaku', 'Invoices')
IF NOT EXISTS (SELECT * FROM dbo.SearchForms WHERE SearchFormNumber = 3)
INSERT INTO dbo.SearchForms (SearchFormNumber, SearchFormName, SearchFormDescriptionShort, SearchFormTable) VALUES (3, N'fSearchSalesOrder', N'Myyntitilaushaku', 'SalesOrders')
IF NOT EXISTS (SELECT * FROM dbo.SearchForms WHERE SearchFormNumber = 4)
INSERT INTO dbo.SearchForms (SearchFormNumber, SearchFormName, SearchFormDescriptionShort, SearchFormTable) VALUES (4, N'fSearchProduct', N'Tuotehaku', 'Products')
IF NOT EXISTS (SELECT * FROM dbo.SearchForms WHERE SearchFormNumber = 5)
INSERT INTO dbo.SearchForms (SearchFormNumber, SearchFormName, SearchFormDescriptionShort, SearchFormTable) VALUES (5, N'fSearchSeller', N'Myyj' + NCHAR(228) + N'haku', 'Sellers')
GO
-- The customer search: one text box per condition. A value may list several values separated by
-- commas, ranges written with a hyphen, and * as a wildcard.
IF NOT EXISTS (SELECT * FROM dbo.SearchFormConditions WHERE SearchFormNumber = 1)
BEGIN
    INSERT INTO dbo.SearchFormConditions (SearchFormNumber, SearchFormConditionDescription, SearchFormConditionLabelText, SearchFormConditionFieldType, SearchFormConditionOrderNumber, SearchFormConditionIsVisible, SearchFormConditionControlType, SearchFormConditionView)
    VALUES (1, N'Asiakasnumero, esim. 12 tai 10-20', N'Asiakasnumero', 'Integer', 1, 1, 'TextBox', 'Customers')
    INSERT INTO dbo.SearchFormConditions (SearchFormNumber, SearchFormConditionDescription, SearchFormConditionLabelText, SearchFormConditionFieldType, SearchFormConditionOrderNumber, SearchFormConditionIsVisible, SearchFormConditionControlType, SearchFormConditionView)
    VALUES (1, N'Nimi, esim. Virta*', N'Nimi', 'String', 2, 1, 'TextBox', 'Customers')
    INSERT INTO dbo.SearchFormConditions (SearchFormNumber, SearchFormConditionDescription, SearchFormConditionLabelText, SearchFormConditionFieldType, SearchFormConditionOrderNumber, SearchFormConditionIsVisible, SearchFormConditionControlType, SearchFormConditionView)
    VALUES (1, N'Yhteyshenkil' + NCHAR(246), N'Yhteyshenkil' + NCHAR(246), 'String', 3, 1, 'TextBox', 'Customers')
    INSERT INTO dbo.SearchFormConditions (SearchFormNumber, SearchFormConditionDescription, SearchFormConditionLabelText, SearchFormConditionFieldType, SearchFormConditionOrderNumber, SearchFormConditionIsVisible, SearchFormConditionControlType, SearchFormConditionView)
    VALUES (1, N'Osoite tai postitoimipaikka', N'Osoite', 'String', 4, 1, 'TextBox', 'Customers')
    INSERT INTO dbo.SearchFormConditions (SearchFormNumber, SearchFormConditionDescription, SearchFormConditionLabelText, SearchFormConditionFieldType, SearchFormConditionOrderNumber, SearchFormConditionIsVisible, SearchFormConditionControlType, SearchFormConditionView)
    VALUES (1, N'Puhelinnumero', N'Puhelin', 'String', 5, 1, 'TextBox', 'Customers')
    INSERT INTO dbo.SearchFormConditions (SearchFormNumber, SearchFormConditionDescription, SearchFormConditionLabelText, SearchFormConditionFieldType, SearchFormConditionOrderNumber, SearchFormConditionIsVisible, SearchFormConditionControlType, SearchFormConditionView)
    VALUES (1, N'S' + NCHAR(228) + N'hk' + NCHAR(246) + N'postiosoite', N'S' + NCHAR(228) + N'hk' + NCHAR(246) + N'posti', 'String', 6, 1, 'TextBox', 'Customers')
    INSERT INTO dbo.SearchFormConditions (SearchFormNumber, SearchFormConditionDescription, SearchFormConditionLabelText, SearchFormConditionFieldType, SearchFormConditionOrderNumber, SearchFormConditionIsVisible, SearchFormConditionControlType, SearchFormConditionView)
    VALUES (1, N'Y-tunnus', N'Y-tunnus', 'String', 7, 1, 'TextBox', 'Customers')

    INSERT INTO dbo.SearchFormConditionFields (SearchFormConditionID, SearchFormConditionFieldName, SearchFormConditionFieldIsEnabled)
    SELECT SearchFormConditionID, 'CustomerNumber', 1 FROM dbo.SearchFormConditions WHERE SearchFormNumber = 1 AND SearchFormConditionOrderNumber = 1
    INSERT INTO dbo.SearchFormConditionFields (SearchFormConditionID, SearchFormConditionFieldName, SearchFormConditionFieldIsEnabled)
    SELECT SearchFormConditionID, 'CustomerName1', 1 FROM dbo.SearchFormConditions WHERE SearchFormNumber = 1 AND SearchFormConditionOrderNumber = 2
    INSERT INTO dbo.SearchFormConditionFields (SearchFormConditionID, SearchFormConditionFieldName, SearchFormConditionFieldIsEnabled)
    SELECT SearchFormConditionID, 'CustomerName2', 1 FROM dbo.SearchFormConditions WHERE SearchFormNumber = 1 AND SearchFormConditionOrderNumber = 2
    INSERT INTO dbo.SearchFormConditionFields (SearchFormConditionID, SearchFormConditionFieldName, SearchFormConditionFieldIsEnabled)
    SELECT SearchFormConditionID, 'CustomerContact', 1 FROM dbo.SearchFormConditions WHERE SearchFormNumber = 1 AND SearchFormConditionOrderNumber = 3
    INSERT INTO dbo.SearchFormConditionFields (SearchFormConditionID, SearchFormConditionFieldName, SearchFormConditionFieldIsEnabled)
    SELECT SearchFormConditionID, 'CustomerAddress1', 1 FROM dbo.SearchFormConditions WHERE SearchFormNumber = 1 AND SearchFormConditionOrderNumber = 4
    INSERT INTO dbo.SearchFormConditionFields (SearchFormConditionID, SearchFormConditionFieldName, SearchFormConditionFieldIsEnabled)
    SELECT SearchFormConditionID, 'CustomerAddress2', 1 FROM dbo.SearchFormConditions WHERE SearchFormNumber = 1 AND SearchFormConditionOrderNumber = 4
    INSERT INTO dbo.SearchFormConditionFields (SearchFormConditionID, SearchFormConditionFieldName, SearchFormConditionFieldIsEnabled)
    SELECT SearchFormConditionID, 'CustomerPhone', 1 FROM dbo.SearchFormConditions WHERE SearchFormNumber = 1 AND SearchFormConditionOrderNumber = 5
    INSERT INTO dbo.SearchFormConditionFields (SearchFormConditionID, SearchFormConditionFieldName, SearchFormConditionFieldIsEnabled)
    SELECT SearchFormConditionID, 'CustomerEmail', 1 FROM dbo.SearchFormConditions WHERE SearchFormNumber = 1 AND SearchFormConditionOrderNumber = 6
    INSERT INTO dbo.SearchFormConditionFields (SearchFormConditionID, SearchFormConditionFieldName, SearchFormConditionFieldIsEnabled)
    SELECT SearchFormConditionID, 'CustomerVatRegistrationNumber', 1 FROM dbo.SearchFormConditions WHERE SearchFormNumber = 1 AND SearchFormConditionOrderNumber = 7
END
GO

-- Views, functions and procedures are created again on every run; the dependent ones are dropped
-- first.
IF OBJECT_ID(N'dbo.GetWorkSumProjectInformations') IS NOT NULL DROP FUNCTION dbo.GetWorkSumProjectInformations
IF OBJECT_ID(N'dbo.GetSqlServerBackupDirectory') IS NOT NULL DROP FUNCTION dbo.GetSqlServerBackupDirectory
IF OBJECT_ID(N'dbo.CalculateOpenInvoices') IS NOT NULL DROP PROCEDURE dbo.CalculateOpenInvoices
IF OBJECT_ID(N'dbo.LogProductStockEvent') IS NOT NULL DROP PROCEDURE dbo.LogProductStockEvent
IF OBJECT_ID(N'dbo.ChangeProductCode') IS NOT NULL DROP PROCEDURE dbo.ChangeProductCode
IF OBJECT_ID(N'dbo.ChangeCustomerNumber') IS NOT NULL DROP PROCEDURE dbo.ChangeCustomerNumber
IF OBJECT_ID(N'dbo.ChangeInvoiceNumber') IS NOT NULL DROP PROCEDURE dbo.ChangeInvoiceNumber
IF OBJECT_ID(N'dbo.EvaluateHolidayTimeEntries') IS NOT NULL DROP PROCEDURE dbo.EvaluateHolidayTimeEntries
IF OBJECT_ID(N'dbo.v_invoice_member1') IS NOT NULL DROP VIEW dbo.v_invoice_member1
IF OBJECT_ID(N'dbo.v_invoice_report1') IS NOT NULL DROP VIEW dbo.v_invoice_report1
IF OBJECT_ID(N'dbo.v_invoicediary_report') IS NOT NULL DROP VIEW dbo.v_invoicediary_report
IF OBJECT_ID(N'dbo.v_invoicediarytaxes_report') IS NOT NULL DROP VIEW dbo.v_invoicediarytaxes_report
IF OBJECT_ID(N'dbo.v_invoicediarycostcenter_report1') IS NOT NULL DROP VIEW dbo.v_invoicediarycostcenter_report1
IF OBJECT_ID(N'dbo.v_invoicepayments') IS NOT NULL DROP VIEW dbo.v_invoicepayments
IF OBJECT_ID(N'dbo.v_openinvoices_report') IS NOT NULL DROP VIEW dbo.v_openinvoices_report
IF OBJECT_ID(N'dbo.v_memberlist') IS NOT NULL DROP VIEW dbo.v_memberlist
IF OBJECT_ID(N'dbo.v_customerlist') IS NOT NULL DROP VIEW dbo.v_customerlist
IF OBJECT_ID(N'dbo.v_invoices') IS NOT NULL DROP VIEW dbo.v_invoices
IF OBJECT_ID(N'dbo.v_invoicerows') IS NOT NULL DROP VIEW dbo.v_invoicerows
IF OBJECT_ID(N'dbo.v_openinvoices') IS NOT NULL DROP VIEW dbo.v_openinvoices
IF OBJECT_ID(N'dbo.v_ProductGroups_Hierarchy') IS NOT NULL DROP VIEW dbo.v_ProductGroups_Hierarchy
IF OBJECT_ID(N'dbo.v_TaskProperties') IS NOT NULL DROP VIEW dbo.v_TaskProperties
IF OBJECT_ID(N'dbo.v_CustomerProperties') IS NOT NULL DROP VIEW dbo.v_CustomerProperties
IF OBJECT_ID(N'dbo.v_ContractInformations') IS NOT NULL DROP VIEW dbo.v_ContractInformations
IF OBJECT_ID(N'dbo.v_ContractInvoicesInvoicable') IS NOT NULL DROP VIEW dbo.v_ContractInvoicesInvoicable
IF OBJECT_ID(N'dbo.v_TimeEntries_Projects') IS NOT NULL DROP VIEW dbo.v_TimeEntries_Projects
GO
-- Invoice headers with the descriptions of their code numbers (class v_invoice).
CREATE VIEW dbo.v_invoices
AS
SELECT i.InvoiceNumber, i.InvoiceDate, i.InvoiceDueDate, i.InvoiceReference, i.InvoiceYourReference,
       i.InvoiceOurReference, i.InvoiceCustomerName1, i.InvoiceCustomerName2, i.InvoiceCustomerAddress1,
       i.InvoiceCustomerAddress2, i.InvoiceCustomerContact, i.InvoiceCustomerVatRegistrationNumber,
       im.InvoiceMethodDescription, dt.DeliveryTermDescription, dm.DeliveryMethodDescription,
       pt.PaymentTermDescription, i.InvoiceSumWithoutTaxes, i.InvoiceSumWithTaxes, i.InvoiceSumTax
FROM dbo.Invoices i
LEFT JOIN dbo.InvoiceMethods im ON im.InvoiceMethodNumber = i.InvoiceMethodNumber
LEFT JOIN dbo.DeliveryTerms dt ON dt.DeliveryTermNumber = i.DeliveryTermNumber
LEFT JOIN dbo.DeliveryMethods dm ON dm.DeliveryMethodNumber = i.DeliveryMethodNumber
LEFT JOIN dbo.PaymentTerms pt ON pt.PaymentTermNumber = i.PaymentTermNumber
GO
-- Invoice rows (class v_invoicerow).
CREATE VIEW dbo.v_invoicerows
AS
SELECT r.InvoiceRowNumber, r.InvoiceNumber, r.ProductCode, r.ProductName, r.InvoiceRowInfo, r.InvoiceRowAmount,
       r.InvoiceRowUnit, r.InvoiceRowPrice, r.InvoiceRowTaxPercentage, r.InvoiceRowTaxSum,
       r.InvoiceRowSumWithoutTax, r.InvoiceRowSumWithTax
FROM dbo.InvoiceRows r
GO
-- Invoices that still have something to pay or to refund (class v_openinvoice, payment entry and
-- credit notes). InvoicePenaltySum is what is left unpaid of the invoice's penalties, NULL when it
-- has none; the open amount is InvoiceSumWithTaxes - InvoicePaymentSum + InvoicePenaltySum.
CREATE VIEW dbo.v_openinvoices
AS
SELECT i.InvoiceNumber, i.InvoiceDate, i.InvoiceDueDate, i.InvoiceCustomerName1, i.InvoiceSumWithoutTaxes,
       i.InvoiceSumWithTaxes, i.InvoiceSumTax, i.InvoicePaymentSum, n.InvoicePenaltySum, i.InvoiceReference,
       i.InvoiceReferenceV5
FROM dbo.Invoices i
LEFT JOIN (SELECT InvoiceNumber, SUM(InvoicePenaltyAmount - ISNULL(InvoicePenaltyPaidAmount, 0)) AS InvoicePenaltySum
           FROM dbo.InvoicePenalties
           GROUP BY InvoiceNumber) n ON n.InvoiceNumber = i.InvoiceNumber
WHERE i.InvoiceSumWithTaxes - i.InvoicePaymentSum + ISNULL(n.InvoicePenaltySum, 0) <> 0
GO
-- Every product group with itself (level 0) and all its descendants (level 1 = children, 2 =
-- grandchildren, ...), keyed by the ancestor in BaseProductGroupNumber.
CREATE VIEW dbo.v_ProductGroups_Hierarchy
AS
WITH h (BaseProductGroupNumber, ProductGroupNumber, ProductGroupName, ParentProductGroupNumber, ProductGroupLevel)
AS (
    SELECT g.ProductGroupNumber, g.ProductGroupNumber, g.ProductGroupName, g.ParentProductGroupNumber, 0
    FROM dbo.ProductGroups g
    UNION ALL
    SELECT h.BaseProductGroupNumber, c.ProductGroupNumber, c.ProductGroupName, c.ParentProductGroupNumber,
           h.ProductGroupLevel + 1
    FROM h
    INNER JOIN dbo.ProductGroups c ON c.ParentProductGroupNumber = h.ProductGroupNumber
    WHERE h.ProductGroupLevel < 50
)
SELECT BaseProductGroupNumber, ProductGroupNumber, ProductGroupName, ParentProductGroupNumber, ProductGroupLevel
FROM h
GO
-- One row per task and per property shown in tasks; TaskPropertyID is NULL where the task has no
-- row for that property yet.
CREATE VIEW dbo.v_TaskProperties
AS
SELECT tp.TaskPropertyID, t.TaskID, p.PropertyNumber, p.PropertyDescription,
       CASE WHEN tp.PropertyIsSelected = 1 THEN CAST(1 AS bit) ELSE CAST(0 AS bit) END AS PropertyIsSelected
FROM dbo.Tasks t
CROSS JOIN dbo.Properties p
LEFT JOIN dbo.TaskProperties tp ON tp.TaskID = t.TaskID AND tp.PropertyNumber = p.PropertyNumber
WHERE p.PropertyShowInTask = 1
GO
-- One row per customer and per property shown in customers; CustomerPropertyID is NULL where the
-- customer has no row for that property yet (the customer form then adds one).
CREATE VIEW dbo.v_CustomerProperties
AS
SELECT cp.CustomerPropertyID, c.CustomerNumber, p.PropertyNumber, p.PropertyDescription,
       CASE WHEN cp.PropertyIsSelected = 1 THEN CAST(1 AS bit) ELSE CAST(0 AS bit) END AS PropertyIsSelected
FROM dbo.Customers c
CROSS JOIN dbo.Properties p
LEFT JOIN dbo.CustomerProperties cp ON cp.CustomerNumber = c.CustomerNumber AND cp.PropertyNumber = p.PropertyNumber
WHERE p.PropertyShowInCustomer = 1
GO
-- Contracts with the customer's name, the date of the next contract invoice not yet invoiced and
-- the date of the last one invoiced.
CREATE VIEW dbo.v_ContractInformations
AS
SELECT c.ContractID, c.CustomerNumber,
       RTRIM(ISNULL(cu.CustomerName1, N'') + N' ' + ISNULL(cu.CustomerName2, N'')) AS CustomerName,
       c.ContractDateStart, c.ContractDateEnd, c.ContractDescription, c.ContractIsActive,
       (SELECT MIN(ci.InvoiceDate) FROM dbo.ContractInvoices ci
        WHERE ci.ContractID = c.ContractID AND ci.ContractInvoiceInvoiceNumber IS NULL) AS NextInvoiceDate,
       (SELECT MAX(ci.InvoiceDate) FROM dbo.ContractInvoices ci
        WHERE ci.ContractID = c.ContractID AND ci.ContractInvoiceInvoiceNumber IS NOT NULL) AS LastInvoiceDate
FROM dbo.Contracts c
LEFT JOIN dbo.Customers cu ON cu.CustomerNumber = c.CustomerNumber
GO
-- Active contracts that have contract invoices not yet invoiced, with the days from today to the
-- first of them (negative when it is late).
CREATE VIEW dbo.v_ContractInvoicesInvoicable
AS
SELECT c.ContractID, DATEDIFF(day, CONVERT(date, GETDATE()), MIN(ci.InvoiceDate)) AS DateDifference
FROM dbo.Contracts c
INNER JOIN dbo.ContractInvoices ci ON ci.ContractID = c.ContractID
WHERE c.ContractIsActive = 1 AND ci.ContractInvoiceInvoiceNumber IS NULL
GROUP BY c.ContractID
GO
-- Project time: one row per start entry of a start/end pair (the pair shares TimeEntryPairGuid),
-- with its end entry if there is one and the length in seconds.
CREATE VIEW dbo.v_TimeEntries_Projects
AS
SELECT s.TimeEntryID AS TimeEntryID_Start, e.TimeEntryID AS TimeEntryID_End, s.PersonNumber, s.TimeEntryTypeID,
       tt.TimeEntryTypeName, s.TimeEntryDateTime AS TimeEntryDateTime_Start,
       e.TimeEntryDateTime AS TimeEntryDateTime_End,
       DATEDIFF(second, s.TimeEntryDateTime, e.TimeEntryDateTime) AS Duration,
       s.ProjectNumber, p.ProjectName, s.TimeEntryDescription
FROM dbo.TimeEntries s
LEFT JOIN dbo.TimeEntries e ON e.TimeEntryPairGuid = s.TimeEntryPairGuid AND e.TimeEntryStarted = 0
LEFT JOIN dbo.TimeEntryTypes tt ON tt.TimeEntryTypeID = s.TimeEntryTypeID
LEFT JOIN dbo.Projects p ON p.ProjectNumber = s.ProjectNumber
WHERE s.TimeEntryStarted = 1 AND s.TimeEntryPairGuid IS NOT NULL
GO

-- Views read by the reports, which select their rows with formulas on the columns named below.
-- Invoice print (invoice, receipt, payment reminder; invoicenumber): the invoice header with its
-- code descriptions, seller, what is still open, and one row per invoice row (an invoice without
-- rows gives one row with empty row columns).
CREATE VIEW dbo.v_invoice_report1
AS
SELECT i.InvoiceNumber, i.InvoiceDate, i.InvoiceDueDate, i.InvoiceReference, i.InvoiceReferenceV5,
       i.InvoiceBarcode, i.InvoiceVirtualBarcodeVersion5, i.InvoiceBarcodeCode128, i.InvoiceYourReference,
       i.InvoiceOurReference, i.InvoiceNotes, i.PricesIncludeTax,
       i.InvoiceCustomerNumber, i.InvoiceCustomerName1, i.InvoiceCustomerName2, i.InvoiceCustomerAddress1,
       i.InvoiceCustomerAddress2, i.InvoiceCustomerContact, i.InvoiceCustomerVatRegistrationNumber,
       i.InvoiceCustomerEmail, i.InvoiceMemberNumber,
       i.DeliveryCustomerNumber, i.DeliveryCustomerName1, i.DeliveryCustomerName2, i.DeliveryCustomerAddress1,
       i.DeliveryCustomerAddress2, i.DeliveryCustomerContact,
       i.OrderCustomerNumber, i.OrderCustomerName1, i.OrderCustomerName2, i.OrderCustomerAddress1,
       i.OrderCustomerAddress2, i.OrderCustomerContact,
       i.PaymentTermNumber, pt.PaymentTermDescription, pt.PaymentTermDays,
       i.InvoiceMethodNumber, im.InvoiceMethodDescription,
       i.DeliveryMethodNumber, dm.DeliveryMethodDescription,
       i.DeliveryTermNumber, dt.DeliveryTermDescription,
       i.SellerNumber, s.SellerName1, s.SellerName2,
       i.InvoiceSumWithoutTaxes, i.InvoiceSumTax, i.InvoiceSumWithTaxes, i.InvoiceRounding, i.InvoicePaymentSum,
       ISNULL(n.InvoicePenaltySum, 0) AS InvoicePenaltySum,
       i.InvoiceSumWithTaxes - i.InvoicePaymentSum + ISNULL(n.InvoicePenaltySum, 0) AS InvoiceSumOpen,
       r.InvoiceRowNumber, r.ProductCode, r.ProductName, r.InvoiceRowInfo, r.InvoiceRowAmount, r.InvoiceRowUnit,
       r.InvoiceRowPrice, r.InvoiceRowDiscountPercentage, r.InvoiceRowDiscountAmount, r.InvoiceRowTaxPercentage,
       r.InvoiceRowTaxSum, r.InvoiceRowSumWithoutTax, r.InvoiceRowSumWithTax
FROM dbo.Invoices i
LEFT JOIN dbo.InvoiceRows r ON r.InvoiceNumber = i.InvoiceNumber
LEFT JOIN dbo.PaymentTerms pt ON pt.PaymentTermNumber = i.PaymentTermNumber
LEFT JOIN dbo.InvoiceMethods im ON im.InvoiceMethodNumber = i.InvoiceMethodNumber
LEFT JOIN dbo.DeliveryMethods dm ON dm.DeliveryMethodNumber = i.DeliveryMethodNumber
LEFT JOIN dbo.DeliveryTerms dt ON dt.DeliveryTermNumber = i.DeliveryTermNumber
LEFT JOIN dbo.Sellers s ON s.SellerNumber = i.SellerNumber
LEFT JOIN (SELECT InvoiceNumber, SUM(InvoicePenaltyAmount - ISNULL(InvoicePenaltyPaidAmount, 0)) AS InvoicePenaltySum
           FROM dbo.InvoicePenalties
           GROUP BY InvoiceNumber) n ON n.InvoiceNumber = i.InvoiceNumber
GO
-- Member invoice print (invoicenumber): the invoice print rows with the invoiced member's type
-- and age group.
CREATE VIEW dbo.v_invoice_member1
AS
SELECT v.*, c.MemberTypeNumber, mt.MemberTypeDescription, c.MemberAgeGroupNumber, ag.MemberAgeGroupDescription
FROM dbo.v_invoice_report1 v
LEFT JOIN dbo.Customers c ON c.CustomerNumber = v.InvoiceCustomerNumber
LEFT JOIN dbo.MemberTypes mt ON mt.MemberTypeNumber = c.MemberTypeNumber
LEFT JOIN dbo.MemberAgeGroups ag ON ag.MemberAgeGroupNumber = c.MemberAgeGroupNumber
GO
-- Invoice diary (InvoiceDate, InvoiceCustomerName1): one row per invoice.
CREATE VIEW dbo.v_invoicediary_report
AS
SELECT i.InvoiceNumber, i.InvoiceDate, i.InvoiceDueDate, i.InvoiceReference, i.InvoiceCustomerNumber,
       i.InvoiceCustomerName1, i.InvoiceCustomerName2, pt.PaymentTermDescription, im.InvoiceMethodDescription,
       i.InvoiceSumWithoutTaxes, i.InvoiceSumTax, i.InvoiceSumWithTaxes, i.InvoicePaymentSum,
       i.InvoiceSumWithTaxes - i.InvoicePaymentSum AS InvoiceSumOpen, i.InvoicePaymentCompleteDate,
       i.InvoiceStateNotReady, i.InvoiceStateSent, i.InvoiceStatePaymentReminder, i.InvoiceStateInCollection
FROM dbo.Invoices i
LEFT JOIN dbo.PaymentTerms pt ON pt.PaymentTermNumber = i.PaymentTermNumber
LEFT JOIN dbo.InvoiceMethods im ON im.InvoiceMethodNumber = i.InvoiceMethodNumber
GO
-- Invoice diary by account and tax rate (InvoiceDate, InvoiceCustomerName1): the rows of each
-- invoice summed per account and tax percentage.
CREATE VIEW dbo.v_invoicediarytaxes_report
AS
SELECT i.InvoiceNumber, i.InvoiceDate, i.InvoiceCustomerNumber, i.InvoiceCustomerName1, i.InvoiceCustomerName2,
       r.InvoiceRowAccount, a.AccountDescription, r.InvoiceRowTaxPercentage,
       SUM(r.InvoiceRowSumWithoutTax) AS InvoiceRowSumWithoutTax, SUM(r.InvoiceRowTaxSum) AS InvoiceRowTaxSum,
       SUM(r.InvoiceRowSumWithTax) AS InvoiceRowSumWithTax
FROM dbo.Invoices i
INNER JOIN dbo.InvoiceRows r ON r.InvoiceNumber = i.InvoiceNumber
LEFT JOIN dbo.Accounts a ON a.AccountNumber = r.InvoiceRowAccount
GROUP BY i.InvoiceNumber, i.InvoiceDate, i.InvoiceCustomerNumber, i.InvoiceCustomerName1, i.InvoiceCustomerName2,
         r.InvoiceRowAccount, a.AccountDescription, r.InvoiceRowTaxPercentage
GO
-- Invoice diary by cost center (InvoiceDate, InvoiceCustomerName1): the rows of each invoice
-- summed per cost center.
CREATE VIEW dbo.v_invoicediarycostcenter_report1
AS
SELECT i.InvoiceNumber, i.InvoiceDate, i.InvoiceCustomerNumber, i.InvoiceCustomerName1, i.InvoiceCustomerName2,
       r.InvoiceRowCostCenter,
       SUM(r.InvoiceRowSumWithoutTax) AS InvoiceRowSumWithoutTax, SUM(r.InvoiceRowTaxSum) AS InvoiceRowTaxSum,
       SUM(r.InvoiceRowSumWithTax) AS InvoiceRowSumWithTax
FROM dbo.Invoices i
INNER JOIN dbo.InvoiceRows r ON r.InvoiceNumber = i.InvoiceNumber
GROUP BY i.InvoiceNumber, i.InvoiceDate, i.InvoiceCustomerNumber, i.InvoiceCustomerName1, i.InvoiceCustomerName2,
         r.InvoiceRowCostCenter
GO
-- Invoice payments diary (InvoicePaymentDate, InvoiceCustomerName): every payment with its
-- invoice; InvoiceCustomerName is both customer name lines.
CREATE VIEW dbo.v_invoicepayments
AS
SELECT p.InvoicePaymentNumber, p.InvoiceNumber, p.InvoicePaymentDate, p.InvoicePaymentSum, p.BankAccountNumber,
       p.InvoicePaymentIsInvoicePenalty, i.InvoiceDate, i.InvoiceDueDate, i.InvoiceReference,
       i.InvoiceCustomerNumber,
       RTRIM(ISNULL(i.InvoiceCustomerName1, N'') + N' ' + ISNULL(i.InvoiceCustomerName2, N'')) AS InvoiceCustomerName,
       i.InvoiceSumWithTaxes
FROM dbo.InvoicePayments p
INNER JOIN dbo.Invoices i ON i.InvoiceNumber = p.InvoiceNumber
GO
-- Open invoices reports (InvoiceDate, InvoiceCustomerNumber): the invoices that were open on the
-- date given to the last run of dbo.CalculateOpenInvoices, with the amounts as of that date.
CREATE VIEW dbo.v_openinvoices_report
AS
SELECT i.InvoiceNumber, i.InvoiceDate, i.InvoiceDueDate, i.InvoiceReference, i.InvoiceReferenceV5,
       i.InvoiceCustomerNumber, i.InvoiceCustomerName1, i.InvoiceCustomerName2,
       i.InvoiceSumWithoutTaxes, i.InvoiceSumTax, i.InvoiceSumWithTaxes,
       o.InvoicePaymentSum, o.InvoicePenaltySum, o.InvoiceSumOpen, o.CalculationDate,
       DATEDIFF(day, i.InvoiceDueDate, o.CalculationDate) AS DaysOverdue
FROM dbo.CalculatedOpenInvoices o
INNER JOIN dbo.Invoices i ON i.InvoiceNumber = o.InvoiceNumber
GO
-- Customer list and address labels (CustomerNumber, CustomerTypeNumber, sorted by CustomerNumber
-- or CustomerName1); customers are type 0 and members type 1.
CREATE VIEW dbo.v_customerlist
AS
SELECT c.CustomerNumber, c.CustomerTypeNumber, c.CustomerName1, c.CustomerName2, c.CustomerAddress1,
       c.CustomerAddress2, c.CustomerContact, c.CustomerPhone, c.CustomerEmail, c.CustomerWWWAddress,
       c.CustomerVatRegistrationNumber, c.CustomerSince, c.PaymentTermNumber, pt.PaymentTermDescription,
       c.CustomerGroupID, g.CustomerGroupName, c.CustomerInfo
FROM dbo.Customers c
LEFT JOIN dbo.PaymentTerms pt ON pt.PaymentTermNumber = c.PaymentTermNumber
LEFT JOIN dbo.CustomerGroups g ON g.CustomerGroupID = c.CustomerGroupID
GO
-- Member list (CustomerTypeNumber, sorted by CustomerNumber or CustomerName1): customers with
-- their member type and age group.
CREATE VIEW dbo.v_memberlist
AS
SELECT c.CustomerNumber, c.CustomerTypeNumber, c.CustomerName1, c.CustomerName2, c.CustomerAddress1,
       c.CustomerAddress2, c.CustomerContact, c.CustomerPhone, c.CustomerEmail, c.CustomerSince,
       c.MemberTypeNumber, mt.MemberTypeDescription, c.MemberAgeGroupNumber, ag.MemberAgeGroupDescription,
       c.CustomerGroupID, g.CustomerGroupName, c.CustomerInfo
FROM dbo.Customers c
LEFT JOIN dbo.MemberTypes mt ON mt.MemberTypeNumber = c.MemberTypeNumber
LEFT JOIN dbo.MemberAgeGroups ag ON ag.MemberAgeGroupNumber = c.MemberAgeGroupNumber
LEFT JOIN dbo.CustomerGroups g ON g.CustomerGroupID = c.CustomerGroupID
GO

-- Directory where the server writes a backup given without a path (backup and restore forms).
CREATE FUNCTION dbo.GetSqlServerBackupDirectory()
RETURNS nvarchar(4000)
AS
BEGIN
    RETURN CONVERT(nvarchar(4000), SERVERPROPERTY('InstanceDefaultBackupPath'))
END
GO
-- A person's project time from @dtStartDate to @dtEndDate (whole days): per project, the seconds
-- of the finished start/end pairs that began in the range and their percentage of all of them.
CREATE FUNCTION dbo.GetWorkSumProjectInformations (@iPersonNumber int, @dtStartDate date, @dtEndDate date)
RETURNS TABLE
AS
RETURN (
    SELECT w.PersonNumber, p.PersonName1, p.PersonName2, w.ProjectNumber, pr.ProjectName, w.WorkSumAmountSeconds,
           CONVERT(decimal(33, 15), CASE WHEN t.TotalSeconds > 0
                                         THEN 100.0 * w.WorkSumAmountSeconds / t.TotalSeconds
                                         ELSE 0 END) AS ProjectPercentageOfTotal
    FROM (SELECT v.PersonNumber, v.ProjectNumber, SUM(v.Duration) AS WorkSumAmountSeconds
          FROM dbo.v_TimeEntries_Projects v
          WHERE v.PersonNumber = @iPersonNumber AND v.Duration IS NOT NULL
            AND v.TimeEntryDateTime_Start >= @dtStartDate
            AND v.TimeEntryDateTime_Start < DATEADD(day, 1, @dtEndDate)
          GROUP BY v.PersonNumber, v.ProjectNumber) w
    CROSS JOIN (SELECT SUM(v.Duration) AS TotalSeconds
                FROM dbo.v_TimeEntries_Projects v
                WHERE v.PersonNumber = @iPersonNumber AND v.Duration IS NOT NULL
                  AND v.TimeEntryDateTime_Start >= @dtStartDate
                  AND v.TimeEntryDateTime_Start < DATEADD(day, 1, @dtEndDate)) t
    INNER JOIN dbo.Persons p ON p.PersonNumber = w.PersonNumber
    LEFT JOIN dbo.Projects pr ON pr.ProjectNumber = w.ProjectNumber
)
GO
-- Fills dbo.CalculatedOpenInvoices (read through dbo.v_openinvoices_report) with the invoices
-- dated on or before @dtDate that were open on that day: the invoice total less its payments
-- dated by then, plus its penalties dated by then less the penalty payments dated by then.
CREATE PROCEDURE dbo.CalculateOpenInvoices
    @dtDate datetime
AS
BEGIN
    DECLARE @dDate date
    SET @dDate = CONVERT(date, ISNULL(@dtDate, GETDATE()))

    DELETE FROM dbo.CalculatedOpenInvoices

    INSERT INTO dbo.CalculatedOpenInvoices (InvoiceNumber, CalculationDate, InvoicePaymentSum, InvoicePenaltySum, InvoiceSumOpen)
    SELECT x.InvoiceNumber, @dDate, x.PaymentSum, x.PenaltySum, x.InvoiceSumWithTaxes - x.PaymentSum + x.PenaltySum
    FROM (SELECT i.InvoiceNumber, i.InvoiceSumWithTaxes,
                 ISNULL((SELECT SUM(p.InvoicePaymentSum) FROM dbo.InvoicePayments p
                         WHERE p.InvoiceNumber = i.InvoiceNumber AND p.InvoicePaymentIsInvoicePenalty = 0
                           AND p.InvoicePaymentDate <= @dDate), 0) AS PaymentSum,
                 ISNULL((SELECT SUM(n.InvoicePenaltyAmount) FROM dbo.InvoicePenalties n
                         WHERE n.InvoiceNumber = i.InvoiceNumber AND n.InvoicePenaltyDate <= @dDate), 0)
                 - ISNULL((SELECT SUM(p.InvoicePaymentSum) FROM dbo.InvoicePayments p
                           WHERE p.InvoiceNumber = i.InvoiceNumber AND p.InvoicePaymentIsInvoicePenalty = 1
                             AND p.InvoicePaymentDate <= @dDate), 0) AS PenaltySum
          FROM dbo.Invoices i
          WHERE i.InvoiceDate <= @dDate) x
    WHERE x.InvoiceSumWithTaxes - x.PaymentSum + x.PenaltySum <> 0

    RETURN 0
END
GO
-- Logs a change of a product's stock figures; the type's description is copied into the event.
CREATE PROCEDURE dbo.LogProductStockEvent
    @strProductCode varchar(50),
    @iInvoiceNumber int,
    @iSalesOrderNumber int,
    @mProductStockAmountNew money,
    @mProductIncomingAmountNew money,
    @mProductOutgoingAmountNew money,
    @mProductStockAmountOld money,
    @mProductIncomingAmountOld money,
    @mProductOutgoingAmountOld money,
    @iProductStockEventTypeNumber int,
    @iProductStockEventSource int
AS
BEGIN
    INSERT INTO dbo.ProductStockEvents (ProductCode, InvoiceNumber, SalesOrderNumber, ProductStockAmountNew,
                ProductIncomingAmountNew, ProductOutgoingAmountNew, ProductStockAmountOld, ProductIncomingAmountOld,
                ProductOutgoingAmountOld, ProductStockEventTypeNumber, ProductStockEventTypeDescription,
                ProductStockEventSource)
    VALUES (@strProductCode, @iInvoiceNumber, @iSalesOrderNumber, @mProductStockAmountNew,
            @mProductIncomingAmountNew, @mProductOutgoingAmountNew, @mProductStockAmountOld, @mProductIncomingAmountOld,
            @mProductOutgoingAmountOld, @iProductStockEventTypeNumber,
            (SELECT t.ProductStockEventTypeDescription FROM dbo.ProductStockEventTypes t
             WHERE t.ProductStockEventTypeNumber = @iProductStockEventTypeNumber),
            ISNULL(@iProductStockEventSource, 0))

    RETURN 0
END
GO
-- Gives a product a new code: the product row moves to the new code together with its product
-- group links, the invoice, contract invoice and sales order rows and the stock events that name
-- it. Nothing happens when the old code is missing or the new one is taken.
CREATE PROCEDURE dbo.ChangeProductCode
    @strOldProductCode varchar(50),
    @strNewProductCode varchar(50)
AS
BEGIN
    IF @strOldProductCode IS NULL OR @strNewProductCode IS NULL OR @strNewProductCode = ''
        RETURN 0
    IF NOT EXISTS (SELECT * FROM dbo.Products WHERE ProductCode = @strOldProductCode)
        RETURN 0
    IF EXISTS (SELECT * FROM dbo.Products WHERE ProductCode = @strNewProductCode)
        RETURN 0

    INSERT INTO dbo.Products (ProductCode,
            ProductName, ProductPrice, ProductTaxPercentage, ProductStockAmount, CreatedDateTime, CreatedUser,
            EditDateTime, EditUser, ProductUnit, PricesIncludeTax, ProductAccount, ProductIncomingAmount,
            ProductOutgoingAmount, ProductCostCenter, ProductInfo, ProductNetPrice, ProductProfitPercentage,
            ProductEAN)
    SELECT @strNewProductCode,
            ProductName, ProductPrice, ProductTaxPercentage, ProductStockAmount, CreatedDateTime, CreatedUser,
            EditDateTime, EditUser, ProductUnit, PricesIncludeTax, ProductAccount, ProductIncomingAmount,
            ProductOutgoingAmount, ProductCostCenter, ProductInfo, ProductNetPrice, ProductProfitPercentage,
            ProductEAN
    FROM dbo.Products
    WHERE ProductCode = @strOldProductCode

    UPDATE dbo.ProductProductGroups SET ProductCode = @strNewProductCode WHERE ProductCode = @strOldProductCode
    UPDATE dbo.InvoiceRows SET ProductCode = @strNewProductCode WHERE ProductCode = @strOldProductCode
    UPDATE dbo.ContractInvoiceRows SET ProductCode = @strNewProductCode WHERE ProductCode = @strOldProductCode
    UPDATE dbo.SalesOrderRows SET ProductCode = @strNewProductCode WHERE ProductCode = @strOldProductCode
    UPDATE dbo.ProductStockEvents SET ProductCode = @strNewProductCode WHERE ProductCode = @strOldProductCode

    DELETE FROM dbo.Products WHERE ProductCode = @strOldProductCode

    RETURN 0
END
GO
-- Gives a customer or member a new number: the customer row moves to the new number together
-- with its links, pictures, properties, contracts and tasks, and the number is changed wherever
-- invoices, contract invoices, sales orders and purchase invoices copied it. Nothing happens when
-- the old number is missing or the new one is taken.
CREATE PROCEDURE dbo.ChangeCustomerNumber
    @iOldCustomerNumber int,
    @iNewCustomerNumber int
AS
BEGIN
    IF @iOldCustomerNumber IS NULL OR @iNewCustomerNumber IS NULL
        RETURN 0
    IF NOT EXISTS (SELECT * FROM dbo.Customers WHERE CustomerNumber = @iOldCustomerNumber)
        RETURN 0
    IF EXISTS (SELECT * FROM dbo.Customers WHERE CustomerNumber = @iNewCustomerNumber)
        RETURN 0

    INSERT INTO dbo.Customers (CustomerNumber,
            CustomerVatRegistrationNumber, CustomerName1, CustomerName2, CustomerAddress1, CustomerAddress2,
            CustomerContact, CustomerEmail, CustomerPhone, CustomerSince, PaymentTermNumber, CreatedDateTime,
            CreatedUser, EditDateTime, EditUser, CustomerEInvoiceBankAccountBankName,
            CustomerEInvoiceBankAccountBic, CustomerEInvoiceBankAccountIBAN,
            CustomerEInvoiceVatRegistrationNumber, CustomerEInvoiceName, CustomerEInvoiceStreetAddress,
            CustomerEInvoiceCity, CustomerEInvoicePostalCode, CustomerEInvoiceOVT, CustomerEInvoiceOperator,
            CustomerTypeNumber, MemberTypeNumber, InvoiceCustomerName1, InvoiceCustomerName2,
            InvoiceCustomerAddress1, InvoiceCustomerAddress2, InvoiceCustomerContact, CustomerInfo,
            MemberAgeGroupNumber, CustomerGroupID, CustomerInformationChecked, CustomerWWWAddress)
    SELECT @iNewCustomerNumber,
            CustomerVatRegistrationNumber, CustomerName1, CustomerName2, CustomerAddress1, CustomerAddress2,
            CustomerContact, CustomerEmail, CustomerPhone, CustomerSince, PaymentTermNumber, CreatedDateTime,
            CreatedUser, EditDateTime, EditUser, CustomerEInvoiceBankAccountBankName,
            CustomerEInvoiceBankAccountBic, CustomerEInvoiceBankAccountIBAN,
            CustomerEInvoiceVatRegistrationNumber, CustomerEInvoiceName, CustomerEInvoiceStreetAddress,
            CustomerEInvoiceCity, CustomerEInvoicePostalCode, CustomerEInvoiceOVT, CustomerEInvoiceOperator,
            CustomerTypeNumber, MemberTypeNumber, InvoiceCustomerName1, InvoiceCustomerName2,
            InvoiceCustomerAddress1, InvoiceCustomerAddress2, InvoiceCustomerContact, CustomerInfo,
            MemberAgeGroupNumber, CustomerGroupID, CustomerInformationChecked, CustomerWWWAddress
    FROM dbo.Customers
    WHERE CustomerNumber = @iOldCustomerNumber

    UPDATE dbo.CustomerLinks SET CustomerNumber = @iNewCustomerNumber WHERE CustomerNumber = @iOldCustomerNumber
    UPDATE dbo.CustomerPictures SET CustomerNumber = @iNewCustomerNumber WHERE CustomerNumber = @iOldCustomerNumber
    UPDATE dbo.CustomerProperties SET CustomerNumber = @iNewCustomerNumber WHERE CustomerNumber = @iOldCustomerNumber
    UPDATE dbo.Contracts SET CustomerNumber = @iNewCustomerNumber WHERE CustomerNumber = @iOldCustomerNumber
    UPDATE dbo.Tasks SET CustomerNumber = @iNewCustomerNumber WHERE CustomerNumber = @iOldCustomerNumber
    UPDATE dbo.Tasks SET OrderCustomerNumber = @iNewCustomerNumber WHERE OrderCustomerNumber = @iOldCustomerNumber

    UPDATE dbo.Invoices SET InvoiceCustomerNumber = @iNewCustomerNumber WHERE InvoiceCustomerNumber = @iOldCustomerNumber
    UPDATE dbo.Invoices SET DeliveryCustomerNumber = @iNewCustomerNumber WHERE DeliveryCustomerNumber = @iOldCustomerNumber
    UPDATE dbo.Invoices SET OrderCustomerNumber = @iNewCustomerNumber WHERE OrderCustomerNumber = @iOldCustomerNumber
    UPDATE dbo.Invoices SET InvoiceMemberNumber = @iNewCustomerNumber WHERE InvoiceMemberNumber = @iOldCustomerNumber
    UPDATE dbo.Invoices SET DeliveryMemberNumber = @iNewCustomerNumber WHERE DeliveryMemberNumber = @iOldCustomerNumber
    UPDATE dbo.Invoices SET OrderMemberNumber = @iNewCustomerNumber WHERE OrderMemberNumber = @iOldCustomerNumber

    UPDATE dbo.ContractInvoices SET InvoiceCustomerNumber = @iNewCustomerNumber WHERE InvoiceCustomerNumber = @iOldCustomerNumber
    UPDATE dbo.ContractInvoices SET DeliveryCustomerNumber = @iNewCustomerNumber WHERE DeliveryCustomerNumber = @iOldCustomerNumber
    UPDATE dbo.ContractInvoices SET OrderCustomerNumber = @iNewCustomerNumber WHERE OrderCustomerNumber = @iOldCustomerNumber
    UPDATE dbo.ContractInvoices SET InvoiceMemberNumber = @iNewCustomerNumber WHERE InvoiceMemberNumber = @iOldCustomerNumber
    UPDATE dbo.ContractInvoices SET DeliveryMemberNumber = @iNewCustomerNumber WHERE DeliveryMemberNumber = @iOldCustomerNumber
    UPDATE dbo.ContractInvoices SET OrderMemberNumber = @iNewCustomerNumber WHERE OrderMemberNumber = @iOldCustomerNumber

    UPDATE dbo.SalesOrders SET InvoiceCustomerNumber = @iNewCustomerNumber WHERE InvoiceCustomerNumber = @iOldCustomerNumber
    UPDATE dbo.SalesOrders SET DeliveryCustomerNumber = @iNewCustomerNumber WHERE DeliveryCustomerNumber = @iOldCustomerNumber
    UPDATE dbo.SalesOrders SET OrderCustomerNumber = @iNewCustomerNumber WHERE OrderCustomerNumber = @iOldCustomerNumber
    UPDATE dbo.SalesOrders SET InvoiceMemberNumber = @iNewCustomerNumber WHERE InvoiceMemberNumber = @iOldCustomerNumber
    UPDATE dbo.SalesOrders SET DeliveryMemberNumber = @iNewCustomerNumber WHERE DeliveryMemberNumber = @iOldCustomerNumber
    UPDATE dbo.SalesOrders SET OrderMemberNumber = @iNewCustomerNumber WHERE OrderMemberNumber = @iOldCustomerNumber

    UPDATE dbo.PurchaseInvoices SET PurchaseInvoiceCustomerNumber = @iNewCustomerNumber WHERE PurchaseInvoiceCustomerNumber = @iOldCustomerNumber

    DELETE FROM dbo.Customers WHERE CustomerNumber = @iOldCustomerNumber

    RETURN 0
END
GO
-- Gives an invoice a new number; invoices and contract invoices are numbered apart and both
-- callers use this procedure, so each of the two is renumbered where the old number exists and
-- the new one is free. An invoice moves with its rows, taxes, payments and penalties, and the
-- deliveries, tasks, contract invoices and stock events that point to it follow; a contract
-- invoice moves with its rows, taxes and payments. The caller then saves the record again, which
-- recomputes its reference number and barcodes.
CREATE PROCEDURE dbo.ChangeInvoiceNumber
    @iOldInvoiceNumber int,
    @iNewInvoiceNumber int
AS
BEGIN
    IF @iOldInvoiceNumber IS NULL OR @iNewInvoiceNumber IS NULL OR @iOldInvoiceNumber = @iNewInvoiceNumber
        RETURN 0

    IF EXISTS (SELECT * FROM dbo.Invoices WHERE InvoiceNumber = @iOldInvoiceNumber)
       AND NOT EXISTS (SELECT * FROM dbo.Invoices WHERE InvoiceNumber = @iNewInvoiceNumber)
    BEGIN
        INSERT INTO dbo.Invoices (InvoiceNumber,
            InvoiceDate, PaymentTermNumber, InvoiceDueDate, InvoiceYourReference, InvoiceOurReference,
            InvoiceMethodNumber, InvoiceReference, InvoiceBarcode, InvoiceSumWithoutTaxes, InvoiceSumWithTaxes,
            InvoiceSumTax, InvoicePaymentSum, InvoiceNotes, Printed, Locked, InvoiceCustomerNumber,
            InvoiceCustomerName1, InvoiceCustomerName2, InvoiceCustomerAddress1, InvoiceCustomerAddress2,
            InvoiceCustomerContact, InvoiceCustomerVatRegistrationNumber, DeliveryCustomerNumber,
            DeliveryCustomerName1, DeliveryCustomerName2, DeliveryCustomerAddress1, DeliveryCustomerAddress2,
            DeliveryCustomerContact, DeliveryCustomerVatRegistrationNumber, OrderCustomerNumber,
            OrderCustomerName1, OrderCustomerName2, OrderCustomerAddress1, OrderCustomerAddress2,
            OrderCustomerContact, OrderCustomerVatRegistrationNumber, DeliveryMethodNumber, DeliveryTermNumber,
            CreatedDateTime, CreatedUser, EditDateTime, EditUser, SellerNumber, InvoicePaymentCompleteDate,
            PricesIncludeTax, InvoiceVirtualBarcodeVersion5, InvoiceBarcodeCode128, InvoiceCustomerEmail,
            InvoiceMemberNumber, DeliveryMemberNumber, OrderMemberNumber, InvoiceReferenceV5,
            CompanyEInvoiceBankAccountBankName, CompanyEInvoiceBankAccountBic, CompanyEInvoiceBankAccountIBAN,
            CompanyEInvoiceVatRegistrationNumber, CompanyEInvoiceName, CompanyEInvoiceStreetAddress,
            CompanyEInvoiceCity, CompanyEInvoicePostalCode, CompanyEInvoiceOVT, CompanyEInvoiceOperator,
            CustomerEInvoiceBankAccountBankName, CustomerEInvoiceBankAccountBic,
            CustomerEInvoiceBankAccountIBAN, CustomerEInvoiceVatRegistrationNumber, CustomerEInvoiceName,
            CustomerEInvoiceStreetAddress, CustomerEInvoiceCity, CustomerEInvoicePostalCode,
            CustomerEInvoiceOVT, CustomerEInvoiceOperator, CompanyEInvoiceVatObligated, InvoiceStateNotReady,
            InvoiceStateSent, InvoiceStatePaymentReminder, InvoiceStateInCollection, InvoicePenaltySum,
            InvoiceRounding, CompanyEInvoicePhoneNumber, CompanyEInvoiceEmailAddress)
        SELECT @iNewInvoiceNumber,
            InvoiceDate, PaymentTermNumber, InvoiceDueDate, InvoiceYourReference, InvoiceOurReference,
            InvoiceMethodNumber, InvoiceReference, InvoiceBarcode, InvoiceSumWithoutTaxes, InvoiceSumWithTaxes,
            InvoiceSumTax, InvoicePaymentSum, InvoiceNotes, Printed, Locked, InvoiceCustomerNumber,
            InvoiceCustomerName1, InvoiceCustomerName2, InvoiceCustomerAddress1, InvoiceCustomerAddress2,
            InvoiceCustomerContact, InvoiceCustomerVatRegistrationNumber, DeliveryCustomerNumber,
            DeliveryCustomerName1, DeliveryCustomerName2, DeliveryCustomerAddress1, DeliveryCustomerAddress2,
            DeliveryCustomerContact, DeliveryCustomerVatRegistrationNumber, OrderCustomerNumber,
            OrderCustomerName1, OrderCustomerName2, OrderCustomerAddress1, OrderCustomerAddress2,
            OrderCustomerContact, OrderCustomerVatRegistrationNumber, DeliveryMethodNumber, DeliveryTermNumber,
            CreatedDateTime, CreatedUser, EditDateTime, EditUser, SellerNumber, InvoicePaymentCompleteDate,
            PricesIncludeTax, InvoiceVirtualBarcodeVersion5, InvoiceBarcodeCode128, InvoiceCustomerEmail,
            InvoiceMemberNumber, DeliveryMemberNumber, OrderMemberNumber, InvoiceReferenceV5,
            CompanyEInvoiceBankAccountBankName, CompanyEInvoiceBankAccountBic, CompanyEInvoiceBankAccountIBAN,
            CompanyEInvoiceVatRegistrationNumber, CompanyEInvoiceName, CompanyEInvoiceStreetAddress,
            CompanyEInvoiceCity, CompanyEInvoicePostalCode, CompanyEInvoiceOVT, CompanyEInvoiceOperator,
            CustomerEInvoiceBankAccountBankName, CustomerEInvoiceBankAccountBic,
            CustomerEInvoiceBankAccountIBAN, CustomerEInvoiceVatRegistrationNumber, CustomerEInvoiceName,
            CustomerEInvoiceStreetAddress, CustomerEInvoiceCity, CustomerEInvoicePostalCode,
            CustomerEInvoiceOVT, CustomerEInvoiceOperator, CompanyEInvoiceVatObligated, InvoiceStateNotReady,
            InvoiceStateSent, InvoiceStatePaymentReminder, InvoiceStateInCollection, InvoicePenaltySum,
            InvoiceRounding, CompanyEInvoicePhoneNumber, CompanyEInvoiceEmailAddress
        FROM dbo.Invoices
        WHERE InvoiceNumber = @iOldInvoiceNumber

        UPDATE dbo.InvoiceRows SET InvoiceNumber = @iNewInvoiceNumber WHERE InvoiceNumber = @iOldInvoiceNumber
        UPDATE dbo.InvoiceTaxes SET InvoiceNumber = @iNewInvoiceNumber WHERE InvoiceNumber = @iOldInvoiceNumber
        UPDATE dbo.InvoicePayments SET InvoiceNumber = @iNewInvoiceNumber WHERE InvoiceNumber = @iOldInvoiceNumber
        UPDATE dbo.InvoicePenalties SET InvoiceNumber = @iNewInvoiceNumber WHERE InvoiceNumber = @iOldInvoiceNumber
        UPDATE dbo.SalesOrderDeliveries SET InvoiceNumber = @iNewInvoiceNumber WHERE InvoiceNumber = @iOldInvoiceNumber
        UPDATE dbo.Tasks SET InvoiceNumber = @iNewInvoiceNumber WHERE InvoiceNumber = @iOldInvoiceNumber
        UPDATE dbo.ContractInvoices SET ContractInvoiceInvoiceNumber = @iNewInvoiceNumber WHERE ContractInvoiceInvoiceNumber = @iOldInvoiceNumber
        UPDATE dbo.ProductStockEvents SET InvoiceNumber = @iNewInvoiceNumber WHERE InvoiceNumber = @iOldInvoiceNumber
        DELETE FROM dbo.CalculatedOpenInvoices WHERE InvoiceNumber = @iOldInvoiceNumber

        DELETE FROM dbo.Invoices WHERE InvoiceNumber = @iOldInvoiceNumber
    END

    IF EXISTS (SELECT * FROM dbo.ContractInvoices WHERE InvoiceNumber = @iOldInvoiceNumber)
       AND NOT EXISTS (SELECT * FROM dbo.ContractInvoices WHERE InvoiceNumber = @iNewInvoiceNumber)
    BEGIN
        INSERT INTO dbo.ContractInvoices (InvoiceNumber,
            ContractID, ContractInvoiceInvoiceNumber, InvoiceDate, PaymentTermNumber, InvoiceDueDate,
            InvoiceYourReference, InvoiceOurReference, InvoiceMethodNumber, InvoiceReference, InvoiceBarcode,
            InvoiceSumWithoutTaxes, InvoiceSumWithTaxes, InvoiceSumTax, InvoicePaymentSum, InvoiceNotes,
            Printed, Locked, InvoiceCustomerNumber, InvoiceCustomerName1, InvoiceCustomerName2,
            InvoiceCustomerAddress1, InvoiceCustomerAddress2, InvoiceCustomerContact,
            InvoiceCustomerVatRegistrationNumber, DeliveryCustomerNumber, DeliveryCustomerName1,
            DeliveryCustomerName2, DeliveryCustomerAddress1, DeliveryCustomerAddress2, DeliveryCustomerContact,
            DeliveryCustomerVatRegistrationNumber, OrderCustomerNumber, OrderCustomerName1, OrderCustomerName2,
            OrderCustomerAddress1, OrderCustomerAddress2, OrderCustomerContact,
            OrderCustomerVatRegistrationNumber, DeliveryMethodNumber, DeliveryTermNumber, CreatedDateTime,
            CreatedUser, EditDateTime, EditUser, SellerNumber, InvoicePaymentCompleteDate, PricesIncludeTax,
            InvoiceVirtualBarcodeVersion5, InvoiceBarcodeCode128, InvoiceCustomerEmail, InvoiceMemberNumber,
            DeliveryMemberNumber, OrderMemberNumber, InvoiceReferenceV5, CompanyEInvoiceBankAccountBankName,
            CompanyEInvoiceBankAccountBic, CompanyEInvoiceBankAccountIBAN, CompanyEInvoiceVatRegistrationNumber,
            CompanyEInvoiceName, CompanyEInvoiceStreetAddress, CompanyEInvoiceCity, CompanyEInvoicePostalCode,
            CompanyEInvoiceOVT, CompanyEInvoiceOperator, CustomerEInvoiceBankAccountBankName,
            CustomerEInvoiceBankAccountBic, CustomerEInvoiceBankAccountIBAN,
            CustomerEInvoiceVatRegistrationNumber, CustomerEInvoiceName, CustomerEInvoiceStreetAddress,
            CustomerEInvoiceCity, CustomerEInvoicePostalCode, CustomerEInvoiceOVT, CustomerEInvoiceOperator,
            CompanyEInvoiceVatObligated, InvoiceStateNotReady, InvoiceStateSent, InvoiceStatePaymentReminder,
            InvoiceStateInCollection, InvoicePenaltySum, InvoiceRounding)
        SELECT @iNewInvoiceNumber,
            ContractID, ContractInvoiceInvoiceNumber, InvoiceDate, PaymentTermNumber, InvoiceDueDate,
            InvoiceYourReference, InvoiceOurReference, InvoiceMethodNumber, InvoiceReference, InvoiceBarcode,
            InvoiceSumWithoutTaxes, InvoiceSumWithTaxes, InvoiceSumTax, InvoicePaymentSum, InvoiceNotes,
            Printed, Locked, InvoiceCustomerNumber, InvoiceCustomerName1, InvoiceCustomerName2,
            InvoiceCustomerAddress1, InvoiceCustomerAddress2, InvoiceCustomerContact,
            InvoiceCustomerVatRegistrationNumber, DeliveryCustomerNumber, DeliveryCustomerName1,
            DeliveryCustomerName2, DeliveryCustomerAddress1, DeliveryCustomerAddress2, DeliveryCustomerContact,
            DeliveryCustomerVatRegistrationNumber, OrderCustomerNumber, OrderCustomerName1, OrderCustomerName2,
            OrderCustomerAddress1, OrderCustomerAddress2, OrderCustomerContact,
            OrderCustomerVatRegistrationNumber, DeliveryMethodNumber, DeliveryTermNumber, CreatedDateTime,
            CreatedUser, EditDateTime, EditUser, SellerNumber, InvoicePaymentCompleteDate, PricesIncludeTax,
            InvoiceVirtualBarcodeVersion5, InvoiceBarcodeCode128, InvoiceCustomerEmail, InvoiceMemberNumber,
            DeliveryMemberNumber, OrderMemberNumber, InvoiceReferenceV5, CompanyEInvoiceBankAccountBankName,
            CompanyEInvoiceBankAccountBic, CompanyEInvoiceBankAccountIBAN, CompanyEInvoiceVatRegistrationNumber,
            CompanyEInvoiceName, CompanyEInvoiceStreetAddress, CompanyEInvoiceCity, CompanyEInvoicePostalCode,
            CompanyEInvoiceOVT, CompanyEInvoiceOperator, CustomerEInvoiceBankAccountBankName,
            CustomerEInvoiceBankAccountBic, CustomerEInvoiceBankAccountIBAN,
            CustomerEInvoiceVatRegistrationNumber, CustomerEInvoiceName, CustomerEInvoiceStreetAddress,
            CustomerEInvoiceCity, CustomerEInvoicePostalCode, CustomerEInvoiceOVT, CustomerEInvoiceOperator,
            CompanyEInvoiceVatObligated, InvoiceStateNotReady, InvoiceStateSent, InvoiceStatePaymentReminder,
            InvoiceStateInCollection, InvoicePenaltySum, InvoiceRounding
        FROM dbo.ContractInvoices
        WHERE InvoiceNumber = @iOldInvoiceNumber

        UPDATE dbo.ContractInvoiceRows SET InvoiceNumber = @iNewInvoiceNumber WHERE InvoiceNumber = @iOldInvoiceNumber
        UPDATE dbo.ContractInvoiceTaxes SET InvoiceNumber = @iNewInvoiceNumber WHERE InvoiceNumber = @iOldInvoiceNumber
        UPDATE dbo.ContractInvoicePayments SET InvoiceNumber = @iNewInvoiceNumber WHERE InvoiceNumber = @iOldInvoiceNumber

        DELETE FROM dbo.ContractInvoices WHERE InvoiceNumber = @iOldInvoiceNumber
    END

    RETURN 0
END
GO
-- Fills in weekday holiday compensation: for every holiday from @dtTimerangeStart to
-- @dtTimerangeEnd that falls on Monday to Friday, every person in use who has started by then and
-- has no such entry that day gets an automatic start/end pair of type 7 from 08:00, as long as the
-- daily default work time of the person's payroll group.
CREATE PROCEDURE dbo.EvaluateHolidayTimeEntries
    @dtTimerangeStart date,
    @dtTimerangeEnd date
AS
BEGIN
    INSERT INTO dbo.TimeEntries (TimeEntryDateTime, TimeEntryStarted, TimeEntryTypeID, PersonNumber,
                TimeEntryHasBeenDownLoaded, TimeEntryDescription, TimeEntryPairGuid, TimeEntryIsAutomatical)
    SELECT DATEADD(hour, 8, CONVERT(datetime, h.HolidayDate)), 1, 7, p.PersonNumber,
           0, h.HolidayDescription, NEWID(), 1
    FROM dbo.Holidays h
    CROSS JOIN dbo.Persons p
    INNER JOIN dbo.PayrollGroups g ON g.PayrollGroupID = p.PayrollGroupID
    WHERE h.HolidayDate >= @dtTimerangeStart AND h.HolidayDate <= @dtTimerangeEnd
      AND h.HolidayID = (SELECT MIN(h2.HolidayID) FROM dbo.Holidays h2 WHERE h2.HolidayDate = h.HolidayDate)
      AND DATEDIFF(day, CONVERT(date, '19000101'), h.HolidayDate) % 7 < 5
      AND p.PersonInUse = 1
      AND (p.PersonStartDate IS NULL OR p.PersonStartDate <= h.HolidayDate)
      AND g.PayrollGroupDailyDefaultWorkDurationSeconds > 0
      AND NOT EXISTS (SELECT * FROM dbo.TimeEntries t
                      WHERE t.PersonNumber = p.PersonNumber AND t.TimeEntryTypeID = 7
                        AND t.TimeEntryDateTime >= CONVERT(datetime, h.HolidayDate)
                        AND t.TimeEntryDateTime < DATEADD(day, 1, CONVERT(datetime, h.HolidayDate)))

    INSERT INTO dbo.TimeEntries (TimeEntryDateTime, TimeEntryStarted, TimeEntryTypeID, PersonNumber,
                TimeEntryHasBeenDownLoaded, TimeEntryDescription, TimeEntryPairGuid, TimeEntryIsAutomatical)
    SELECT DATEADD(second, g.PayrollGroupDailyDefaultWorkDurationSeconds, s.TimeEntryDateTime), 0, 7, s.PersonNumber,
           0, s.TimeEntryDescription, s.TimeEntryPairGuid, 1
    FROM dbo.TimeEntries s
    INNER JOIN dbo.Persons p ON p.PersonNumber = s.PersonNumber
    INNER JOIN dbo.PayrollGroups g ON g.PayrollGroupID = p.PayrollGroupID
    WHERE s.TimeEntryTypeID = 7 AND s.TimeEntryStarted = 1 AND s.TimeEntryIsAutomatical = 1
      AND s.TimeEntryPairGuid IS NOT NULL
      AND s.TimeEntryDateTime >= CONVERT(datetime, @dtTimerangeStart)
      AND s.TimeEntryDateTime < DATEADD(day, 1, CONVERT(datetime, @dtTimerangeEnd))
      AND NOT EXISTS (SELECT * FROM dbo.TimeEntries e
                      WHERE e.TimeEntryPairGuid = s.TimeEntryPairGuid AND e.TimeEntryStarted = 0)

    RETURN 0
END
GO