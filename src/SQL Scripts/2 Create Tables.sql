-- The program's tables at database version 2020.09.1401.0 and the rows it needs before the first
-- log-on. Column names and types follow the FieldName/FieldType constants of the data classes
-- (clsDbq*.vb, clsDbx*.vb), nullability their typed tables. One batch: the first-run code sends the
-- whole file as one command, so it holds no GO.
CREATE TABLE [qCompanyTradingName] (
    [CompanyTradingNameID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [CompanyID] BIGINT NOT NULL,
    [TradingNameID] BIGINT NOT NULL
);
CREATE TABLE [qItem] (
    [ItemID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [ItemCode] VARCHAR(100) NOT NULL,
    [ItemDescription] VARCHAR(MAX) NOT NULL,
    [ItemPrice] MONEY NOT NULL,
    [ItemNote] VARCHAR(MAX) NOT NULL,
    [ItemIsActive] BIT NOT NULL,
    [CompanyID] BIGINT NOT NULL,
    [WarrantyID] BIGINT NOT NULL,
    [LeadTimeID] BIGINT NOT NULL,
    [ItemIsTaxable] BIT NOT NULL,
    [ItemTypeID] BIGINT NULL,
    [ItemImage] IMAGE NULL,
    [ItemBrochureLink] NVARCHAR(MAX) NULL
);
CREATE TABLE [qItemType] (
    [ItemTypeID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [ItemTypeName] VARCHAR(255) NOT NULL
);
CREATE TABLE [qLeadTime] (
    [LeadTimeID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [LeadTimeDescription] VARCHAR(255) NOT NULL,
    [LeadTimeIsActive] BIT NOT NULL
);
CREATE TABLE [qMessageTemplate] (
    [MessageTemplateID] INT IDENTITY(1,1) PRIMARY KEY,
    [Name] NVARCHAR(255) NOT NULL,
    [Message] VARCHAR(MAX) NOT NULL,
    [MessageTypeID] INT NOT NULL DEFAULT 1
);
CREATE TABLE [qMessageType] (
    [MessageTypeID] INT NOT NULL PRIMARY KEY,
    [Name] NVARCHAR(200) NULL
);
CREATE TABLE [qPayment] (
    [PaymentID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [PaymentDescription] VARCHAR(255) NOT NULL,
    [PaymentIsActive] BIT NOT NULL
);
CREATE TABLE [qQuote] (
    [QuoteID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [QuoteNo] VARCHAR(100) NOT NULL,
    [QuoteDescription] VARCHAR(MAX) NULL,
    [QuoteDateTime] DATETIME NOT NULL,
    [QuoteColourLetterHead] BIT NOT NULL,
    [QuotePrintTermsConditions] BIT NOT NULL,
    [QuoteIsVerbal] BIT NOT NULL,
    [QuoteGST] MONEY NULL,
    [QuoteFreight] MONEY NULL,
    [QuoteProfIndemnity] VARCHAR(MAX) NULL,
    [QuoteCurrencyVariation] VARCHAR(MAX) NULL,
    [QuoteLostTo] VARCHAR(255) NULL,
    [qQuoteCustomerCompanyCompanyID] BIGINT NOT NULL,
    [qCustomerContactContactID] BIGINT NOT NULL,
    [qEmployeeContactContactID] BIGINT NOT NULL,
    [QuoteIsActive] BIT NOT NULL,
    [StageID] BIGINT NOT NULL,
    [ReferralID] BIGINT NOT NULL,
    [PaymentID] BIGINT NOT NULL,
    [TradingNameID] BIGINT NOT NULL,
    [QuoteEstConversionDate] DATETIME NULL,
    [QuoteEstSuccessRate] SMALLINT NOT NULL,
    [QuoteActConversionDate] DATETIME NULL,
    [QuoteHeader] VARCHAR(MAX) NULL,
    [ParentID] BIGINT NULL,
    [RevisionNo] INT NULL,
    [RevisionIsActive] BIT NOT NULL DEFAULT 1
);
CREATE TABLE [qQuoteFollowup] (
    [QuoteFollowupID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [QuoteFollowupNote] VARCHAR(MAX) NOT NULL,
    [QuoteFollowupPerson] VARCHAR(255) NOT NULL,
    [QuoteID] BIGINT NOT NULL,
    [QuoteFollowupDate] VARCHAR(50) NOT NULL,
    [QuoteFollowupTime] VARCHAR(50) NOT NULL
);
CREATE TABLE [qQuoteItem] (
    [QuoteItemID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [QuoteItemDescription] VARCHAR(MAX) NOT NULL,
    [QuoteItemPrice] MONEY NOT NULL,
    [QuoteItemQty] INT NOT NULL,
    [ItemID] BIGINT NOT NULL,
    [QuoteID] BIGINT NOT NULL,
    [QuoteSectionID] BIGINT NULL,
    [qLeadLeadTimeID] BIGINT NULL,
    [Notes] VARCHAR(MAX) NULL
);
CREATE TABLE [qQuoteSection] (
    [QuoteSectionID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [QuoteID] BIGINT NULL,
    [QuoteSectionDesc] VARCHAR(MAX) NULL,
    [QuoteSectionSubTotal] MONEY NULL,
    [QuoteSectionCode] NCHAR(16) NULL,
    [HideQuoteItemPrice] BIT NOT NULL DEFAULT 0
);
CREATE TABLE [qReferral] (
    [ReferralID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [ReferralDescription] VARCHAR(255) NOT NULL,
    [ReferralIsActive] BIT NOT NULL
);
CREATE TABLE [qStage] (
    [StageID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [StageDescription] VARCHAR(255) NOT NULL,
    [StageIsActive] BIT NOT NULL
);
CREATE TABLE [qTradingNames] (
    [TradingNameID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [TradingNameDescription] VARCHAR(255) NOT NULL,
    [CompanyID] BIGINT NOT NULL,
    [TradingNameCode] VARCHAR(50) NOT NULL
);
CREATE TABLE [qUserContact] (
    [UserContactID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [ContactID] BIGINT NOT NULL,
    [UserID] BIGINT NOT NULL
);
CREATE TABLE [qWarranty] (
    [WarrantyID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [WarrantyDescription] VARCHAR(255) NOT NULL,
    [WarrantyIsActive] BIT NOT NULL
);
CREATE TABLE [xAddressTypes] (
    [AddressTypeID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [AddressTypeName] VARCHAR(255) NOT NULL,
    [AddressTypeShow] BIT NOT NULL
);
CREATE TABLE [xAddresses] (
    [AddressID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [AddressLine1] VARCHAR(255) NOT NULL,
    [AddressLine2] VARCHAR(255) NOT NULL,
    [SuburbID] BIGINT NOT NULL,
    [StateID] BIGINT NOT NULL,
    [AddressTypeID] BIGINT NOT NULL,
    [PostcodeID] BIGINT NOT NULL,
    [CountryID] BIGINT NOT NULL,
    [CompanyID] BIGINT NOT NULL
);
CREATE TABLE [xAttachment] (
    [AttachmentID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [ForeignID] SMALLINT NOT NULL,
    [AttachmentFileName] VARCHAR(MAX) NOT NULL,
    [AttachmentTypeID] BIGINT NOT NULL
);
CREATE TABLE [xAttachmentType] (
    [AttachmentTypeID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [AttachmentTypeDescription] VARCHAR(255) NOT NULL
);
CREATE TABLE [xCompanies] (
    [CompanyID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [CompanyCode] VARCHAR(100) NOT NULL,
    [CompanyName] VARCHAR(255) NOT NULL,
    [CompanyABN] VARCHAR(50) NOT NULL,
    [CompanyDate] DATETIME NOT NULL,
    [CompanyIsActive] BIT NOT NULL,
    [CompanyNote] VARCHAR(MAX) NOT NULL,
    [CompanyTypeID] BIGINT NOT NULL,
    [CompanyWebsite] VARCHAR(255) NOT NULL
);
CREATE TABLE [xCompanyTypes] (
    [CompanyTypeID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [CompanyTypeName] VARCHAR(255) NOT NULL,
    [CompanyTypeShow] BIT NOT NULL
);
CREATE TABLE [xConfigurations] (
    [ConfigurationKey] VARCHAR(100) NOT NULL,
    [ConfigurationPC] VARCHAR(100) NOT NULL,
    [ConfigurationValue] VARCHAR(MAX) NOT NULL,
    PRIMARY KEY ([ConfigurationKey], [ConfigurationPC])
);
CREATE TABLE [xContacts] (
    [ContactID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [ContactCode] VARCHAR(100) NOT NULL,
    [ContactPosition] VARCHAR(255) NOT NULL,
    [ContactFirstName] VARCHAR(255) NOT NULL,
    [ContactLastName] VARCHAR(255) NOT NULL,
    [ContactInitials] VARCHAR(50) NOT NULL,
    [ContactPhone1] VARCHAR(50) NOT NULL,
    [ContactPhone2] VARCHAR(50) NOT NULL,
    [ContactMobile] VARCHAR(50) NOT NULL,
    [ContactFax] VARCHAR(50) NOT NULL,
    [ContactEmail] VARCHAR(255) NOT NULL,
    [ContactNote] VARCHAR(MAX) NOT NULL,
    [ContactIsActive] BIT NOT NULL,
    [SalutationID] BIGINT NOT NULL,
    [CompanyID] BIGINT NOT NULL,
    [DepartmentID] BIGINT NOT NULL,
    [ContactPicture] IMAGE NULL
);
CREATE TABLE [xCountries] (
    [CountryID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [CountryName] VARCHAR(255) NOT NULL,
    [CountryCode] VARCHAR(50) NOT NULL
);
CREATE TABLE [xDBVersion] (
    [Property] NVARCHAR(50) NOT NULL PRIMARY KEY,
    [Value] NVARCHAR(200) NOT NULL
);
CREATE TABLE [xDefaults] (
    [DefaultID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [DefaultKey] VARCHAR(255) NOT NULL,
    [DefaultValue] VARCHAR(MAX) NOT NULL
);
CREATE TABLE [xDepartment] (
    [DepartmentID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [DepartmentCode] VARCHAR(100) NOT NULL,
    [DepartmentName] VARCHAR(255) NOT NULL
);
CREATE TABLE [xErrorLogging] (
    [LogId] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [LogDescription] VARCHAR(MAX) NOT NULL,
    [LogDate] DATETIME NOT NULL,
    [LogUser] VARCHAR(255) NOT NULL
);
CREATE TABLE [xLicenseServer] (
    [LicenseServerKey] VARCHAR(255) NOT NULL PRIMARY KEY,
    [LicenseServerValue] VARCHAR(MAX) NOT NULL,
    [LicenseServerDate] DATETIME NOT NULL
);
CREATE TABLE [xLicenses] (
    [LicenseKey] VARCHAR(255) NOT NULL PRIMARY KEY,
    [LicenseValue] VARCHAR(MAX) NOT NULL,
    [LicenseDate] DATETIME NOT NULL
);
CREATE TABLE [xPostcodes] (
    [PostcodeID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [PostcodeNumber] VARCHAR(50) NOT NULL
);
CREATE TABLE [xPrivileges] (
    [PrivilegeID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [PrivilegeLevel] INT NOT NULL,
    [PrivilegeDescription] VARCHAR(255) NOT NULL
);
CREATE TABLE [xSalutation] (
    [SalutationID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [SalutationName] VARCHAR(100) NOT NULL
);
CREATE TABLE [xStates] (
    [StateID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [StateName] VARCHAR(100) NOT NULL
);
CREATE TABLE [xStatus] (
    [StatusID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [StatusName] VARCHAR(255) NOT NULL
);
CREATE TABLE [xSuburbs] (
    [SuburbID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [SuburbName] VARCHAR(255) NOT NULL
);
CREATE TABLE [xUsers] (
    [UserID] BIGINT IDENTITY(1,1) PRIMARY KEY,
    [UserName] VARCHAR(100) NOT NULL,
    [UserPassword] VARCHAR(255) NOT NULL,
    [UserIsActive] BIT NOT NULL,
    [PrivilegeID] BIGINT NOT NULL
);
INSERT INTO [xDBVersion] ([Property], [Value]) VALUES ('DatabaseVersion', '2020.09.1401.0');
INSERT INTO [qMessageType] ([MessageTypeID], [Name]) VALUES (1, 'Quote Email Body');
INSERT INTO [qMessageType] ([MessageTypeID], [Name]) VALUES (2, 'Email Template');
INSERT INTO [xConfigurations] ([ConfigurationKey], [ConfigurationPC], [ConfigurationValue]) VALUES ('GST', '', '10');
INSERT INTO [xConfigurations] ([ConfigurationKey], [ConfigurationPC], [ConfigurationValue]) VALUES ('Freight', '', '0');
INSERT INTO [xConfigurations] ([ConfigurationKey], [ConfigurationPC], [ConfigurationValue]) VALUES ('Currency Variation', '', '');
INSERT INTO [xConfigurations] ([ConfigurationKey], [ConfigurationPC], [ConfigurationValue]) VALUES ('Professional Indemnity', '', '');
INSERT INTO [xConfigurations] ([ConfigurationKey], [ConfigurationPC], [ConfigurationValue]) VALUES ('Report PDF Path', '', '');
INSERT INTO [xConfigurations] ([ConfigurationKey], [ConfigurationPC], [ConfigurationValue]) VALUES ('ItemImageMaxWidth', '', '0');
INSERT INTO [xConfigurations] ([ConfigurationKey], [ConfigurationPC], [ConfigurationValue]) VALUES ('ItemImageMaxHeight', '', '100');
INSERT INTO [xPrivileges] ([PrivilegeLevel], [PrivilegeDescription]) VALUES (1, 'Administrator');
INSERT INTO [xUsers] ([UserName], [UserPassword], [UserIsActive], [PrivilegeID]) VALUES ('admin', 'admin', 1, 1);
