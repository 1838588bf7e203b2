-- Tables the Virtual Printer program and the InterfaceDefinition library read and write.

-- Print queue: one row per report to print on the print server named in VirtualServer.
CREATE TABLE NETCOM_PrintSpooler_Virtual (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    IDReport int NULL,
    Name nvarchar(255) NULL,
    Qry nvarchar(1000) NULL,
    Qry2 nvarchar(1000) NULL,
    Qry3 nvarchar(1000) NULL,
    Qry4 nvarchar(1000) NULL,
    Qry5 nvarchar(1000) NULL,
    Copies int NULL,
    QryType int NULL,
    StartPage int NULL,
    EndPage int NULL,
    TargetPrinter nvarchar(255) NULL,
    RAWFileData ntext NULL,
    VirtualServer nvarchar(100) NULL
);

-- Registered print servers and their printer mappings (XML).
CREATE TABLE NETCOM_VirtualServers (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    VirtualServer nvarchar(100) NULL,
    Description nvarchar(100) NULL,
    IPAdress nvarchar(50) NULL,
    DateForDelete datetime NULL,
    Active bit NULL,
    Mappings ntext NULL,
    MappingsDate datetime NULL
);

-- Report templates with their selection formulas.
CREATE TABLE PRINT_Report (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Name nvarchar(255) NULL,
    Report image NULL,
    Datum datetime NULL,
    Report_Qry nvarchar(max) NULL,
    Report_Qry_Test nvarchar(max) NULL
);

CREATE TABLE PRINT_Report_Subreports (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ID_Report int NULL,
    Report_Name nvarchar(255) NULL,
    Report_Qry nvarchar(max) NULL
);

-- DMS attachments.
CREATE TABLE FILES (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Soubor image NULL
);
