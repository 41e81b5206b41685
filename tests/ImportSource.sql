-- An outside database for the import jobs (FrmGetTableList): tables with keys, an identity,
-- defaults and columns of several types, given to the SQL Server stand-in after DataDesign.sql.
CREATE DATABASE ImportSource
GO
USE ImportSource
GO
CREATE TABLE Customer (
    CustomerId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    CustomerName varchar(50) NOT NULL,
    Credit decimal(10,2) NULL DEFAULT 0,
    Active bit NOT NULL DEFAULT 1,
    CreatedAt datetime NULL DEFAULT GETDATE());

CREATE TABLE Orders (
    OrderId int IDENTITY(100,1) NOT NULL PRIMARY KEY,
    CustomerId int NOT NULL,
    OrderNo nvarchar(20) NULL,
    Amount money NULL DEFAULT 0,
    Note text NULL);

CREATE TABLE Product (
    ProductCode char(10) NOT NULL PRIMARY KEY,
    Title varchar(100) NULL DEFAULT 'new',
    Price numeric(8,2) NULL,
    Stock smallint NULL DEFAULT 0);
GO
