-- The schema of a DataDesign design database (T-SQL, run as sqlcmd -i runs it: GO ends a batch).
-- It creates database DataDesign with the tables the DAL classes and IDClass use and the rows the
-- program needs to start: project 1, operator 1 (admin, password admin, administrator right |R0)
-- and the system parameters CurrentLangue and CurrentProvider (ids of ProgramLangue and ProviderInfo).
CREATE DATABASE DataDesign
GO
USE DataDesign
GO
CREATE TABLE ProjectInfo (
    ProjectID int NOT NULL PRIMARY KEY,
    ProjectName varchar(60) NULL,
    ProjectTime datetime NULL);

CREATE TABLE OperatorInfo (
    OperatorID int NOT NULL PRIMARY KEY,
    OperatorName varchar(20) NULL,
    OperatorPWD varchar(100) NULL,
    OperatorRight varchar(200) NULL);

CREATE TABLE SysParamaters (
    ParamaterID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ParamaterName varchar(30) NOT NULL UNIQUE,
    ParamaterValue varchar(200) NULL,
    ParamaterDesc varchar(100) NULL);

CREATE TABLE TableType (
    TypeID int NOT NULL PRIMARY KEY,
    TypeName varchar(60) NULL,
    Note varchar(60) NULL);

CREATE TABLE TableInfo (
    TableID int NOT NULL PRIMARY KEY,
    TableName varchar(60) NULL,
    TableDesc varchar(100) NULL,
    TypeID int NULL,
    Note varchar(200) NULL);

CREATE TABLE ColumnInfo (
    ColumnId int NOT NULL PRIMARY KEY,
    ColumnName varchar(100) NULL,
    ColumnDesc varchar(100) NULL,
    DataType varchar(30) NULL,
    DataLen int NULL,
    DataPLen int NULL,
    DataDecLen int NULL,
    IsIdentity bit NULL,
    IdStart int NULL,
    StepLen int NULL,
    IsKey bit NULL,
    IsFKey bit NULL,
    ForeignColumn int NULL,
    ForeignTable int NULL,
    TableId int NULL,
    IsIndex bit NULL,
    IsUnIQue bit NULL,
    DefaultValue varchar(100) NULL,
    AllowNull bit NULL,
    Note varchar(100) NULL);

CREATE TABLE DataType (
    RecordId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    TypeName varchar(60) NULL,
    AllowKey bit NULL,
    AllowIndex bit NULL,
    AllowIdentity bit NULL,
    AllowNull bit NULL,
    AllowUnIQue bit NULL,
    D_Len int NULL,
    D_DecLen int NULL,
    D_PLen int NULL,
    D_Value varchar(60) NULL,
    AllowLen bit NULL,
    AllowDec bit NULL,
    Max_Len int NULL,
    Max_DecLen int NULL,
    Max_Plen int NULL,
    Min_Len int NULL,
    Min_DecLen int NULL,
    Min_Plen int NULL,
    Note varchar(100) NULL);

CREATE TABLE ProgramLangue (
    RecordId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    LangueName varchar(30) NULL,
    Note varchar(100) NULL);

CREATE TABLE ProviderInfo (
    RecordId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ProviderName varchar(30) NULL,
    Note varchar(100) NULL);

CREATE TABLE DataTypeList (
    RecordId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    LangueId int NULL,
    DataTypeId int NULL,
    LangueType varchar(60) NULL,
    ProviderType varchar(60) NULL,
    ProviderId int NULL);

CREATE TABLE TempletType (
    TypeId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    TypeName varchar(60) NULL,
    Note varchar(60) NULL);

CREATE TABLE CodeTemplet (
    RecordId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    TempletName varchar(100) NULL,
    TempletFile text NULL,
    TypeId int NULL);

CREATE TABLE IdTable (
    RecId int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    IdName varchar(60) NOT NULL,
    IdType tinyint NULL,
    MaxID int NULL,
    YYYY int NULL,
    MM int NULL,
    DD int NULL,
    LastTime datetime NULL,
    StationId varchar(60) NULL,
    IsPublic bit NULL);
GO
INSERT INTO ProjectInfo (ProjectID, ProjectName, ProjectTime) VALUES (1, 'DataDesign', GETDATE());
-- The password is stored as OperatorDAL.EncryptPWD('admin') stores it.
INSERT INTO OperatorInfo (OperatorID, OperatorName, OperatorPWD, OperatorRight) VALUES (1, 'admin', '85C66A1946FD15387ED3FDE484E9A0FC4F9D89473A6D939A', '|R0');
INSERT INTO SysParamaters (ParamaterName, ParamaterValue, ParamaterDesc) VALUES ('CurrentLangue', '1', 'RecordId of the current ProgramLangue');
INSERT INTO SysParamaters (ParamaterName, ParamaterValue, ParamaterDesc) VALUES ('CurrentProvider', '1', 'RecordId of the current ProviderInfo');
GO
-- Operator 1 exists, so the next operator id that IDClass hands out is 2.
INSERT INTO IdTable (IdName, IdType, MaxID, YYYY, MM, DD, LastTime, StationId, IsPublic) VALUES ('OperatorId', 0, 2, 0, 0, 0, GETDATE(), '', 0);
GO
