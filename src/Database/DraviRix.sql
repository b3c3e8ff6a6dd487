-- DraviRix database schema, plain T-SQL. The seed rows let a new database log in:
-- configuration password "password", user "admin" with password "admin".
CREATE TABLE [pConfiguration] (
    [ConfigurationKey] nvarchar(50) NOT NULL PRIMARY KEY,
    [ConfigurationValue] nvarchar(255) NULL,
    [ConfigurationDescription] nvarchar(255) NULL
);
CREATE TABLE [pUser] (
    [UserID] uniqueidentifier NOT NULL PRIMARY KEY,
    [UserName] nvarchar(50) NOT NULL,
    [UserPassword] nvarchar(50) NOT NULL,
    [UserIsActive] bit NOT NULL
);
CREATE TABLE [pProduct] (
    [ProductID] uniqueidentifier NOT NULL PRIMARY KEY,
    [ProductCode] nvarchar(50) NOT NULL,
    [ProductName] nvarchar(100) NOT NULL,
    [ProductDescription] nvarchar(255) NULL,
    [ProductCategory] nvarchar(50) NULL,
    [ProductIsSerial] bit NOT NULL,
    [ProductIsActive] bit NOT NULL,
    [ProductCreated] datetime NULL,
    [ProductModified] datetime NULL
);
CREATE TABLE [pPicking] (
    [PickingID] uniqueidentifier NOT NULL PRIMARY KEY,
    [PickingOrderNumber] nvarchar(50) NULL,
    [PickingProductNumber] nvarchar(50) NULL,
    [PickingSerialNumber] nvarchar(50) NULL,
    [PickingQuantity] int NULL,
    [PickingCreatedDate] datetime NULL,
    [PickingModifiedDate] datetime NULL,
    [UserID] uniqueidentifier NULL,
    [PickingGroupID] uniqueidentifier NULL
);
CREATE TABLE [pStocktake] (
    [StocktakeID] uniqueidentifier NOT NULL PRIMARY KEY,
    [StocktakeLocation] nvarchar(50) NULL,
    [StocktakeProductNumber] nvarchar(50) NULL,
    [StocktakeSerialNumber] nvarchar(50) NULL,
    [StocktakeQuantity] int NULL,
    [StocktakeCreatedDate] datetime NULL,
    [StocktakeModifiedDate] datetime NULL,
    [UserID] uniqueidentifier NULL,
    [StocktakeGroupID] uniqueidentifier NULL,
    [StocktakeIsActive] bit NOT NULL
);
CREATE TABLE [pDelivery] (
    [DeliveryID] uniqueidentifier NOT NULL PRIMARY KEY,
    [DeliveryConNumber] nvarchar(50) NULL,
    [DeliveryOrderNumber] nvarchar(50) NULL,
    [DeliveryCreatedDate] datetime NULL,
    [UserID] uniqueidentifier NULL
);
CREATE TABLE [pLabel] (
    [LabelID] uniqueidentifier NOT NULL PRIMARY KEY,
    [LabelCreatedDate] datetime NULL,
    [LabelIsPrinted] bit NOT NULL
);
INSERT INTO [pConfiguration] ([ConfigurationKey], [ConfigurationValue], [ConfigurationDescription])
    VALUES ('Password', 'password', 'Configuration password');
INSERT INTO [pUser] ([UserID], [UserName], [UserPassword], [UserIsActive])
    VALUES ('6F9619FF-8B86-D011-B42D-00C04FC964FF', 'admin', 'admin', 1);
