-- Tables, function and procedure of the Melranex server database that the server manager uses
-- (setupStatus runs this through SMO after DVSBDATABASE.sql; "DVPro" is replaced by the name
-- of the database chosen in setup).
USE [DVPro]
GO
CREATE TABLE FolderStructure (
  FolderID char(10) NOT NULL PRIMARY KEY,
  FolderName nvarchar(255) NOT NULL,
  ParentID char(10) NULL)
GO
-- OCR_Flag: 0 not marked for OCR, 1 waiting for OCR, 2 OCR failed, 3 waiting again, 4 OCRed.
-- FileFrom: 'S' scanned, 'I' imported.
CREATE TABLE Container (
  FileID char(10) NOT NULL PRIMARY KEY,
  FileName nvarchar(255) NOT NULL,
  FolderID char(10) NULL,
  FileSize bigint NOT NULL DEFAULT 0,
  FileFrom char(1) NOT NULL DEFAULT 'I',
  FileCreatedDate datetime NOT NULL DEFAULT GETDATE(),
  FileModifiedDate datetime NOT NULL DEFAULT GETDATE(),
  OCR_Flag int NOT NULL DEFAULT 0)
GO
-- A version's FileID starts with the 10 characters of its document's FileID.
CREATE TABLE FileVersion (
  FileID varchar(20) NOT NULL PRIMARY KEY,
  FilePath nvarchar(500) NOT NULL)
GO
CREATE TABLE UserMaster (
  UserID char(6) NOT NULL PRIMARY KEY,
  UserName nvarchar(100) NOT NULL,
  Passward nvarchar(255) NULL,
  Login char(1) NOT NULL DEFAULT '0',
  ComputerName nvarchar(100) NULL,
  IPaddress varchar(50) NULL,
  LogInTime datetime NULL,
  UserSetting ntext NULL)
GO
INSERT INTO UserMaster (UserID, UserName, Login) VALUES ('UR0001', 'admin', '0')
GO
CREATE TABLE Setting (
  CompanyName nvarchar(255) NULL,
  UserSetting ntext NULL,
  OCREnable int NOT NULL DEFAULT 0)
GO
INSERT INTO Setting (CompanyName) VALUES ('')
GO
CREATE TABLE IconMaster (
  Icon image NULL,
  IconType char(1) NOT NULL)
GO
CREATE TABLE ADR (
  ADRID char(6) NOT NULL PRIMARY KEY,
  ADRNAME nvarchar(255) NOT NULL,
  ADRfile image NULL,
  ADRTHUMBNAIL image NULL)
GO
CREATE TABLE TemplateMaster (
  TemplateID char(10) NOT NULL PRIMARY KEY,
  TemplateName nvarchar(255) NULL)
GO
INSERT INTO TemplateMaster (TemplateID, TemplateName) VALUES ('AT00000005', 'Audit')
GO
CREATE TABLE AuditTemplate (
  AuditTempID char(10) NOT NULL PRIMARY KEY,
  AuditTempName nvarchar(255) NULL)
GO
INSERT INTO AuditTemplate (AuditTempID, AuditTempName) VALUES ('AT00000005', 'Audit')
GO
-- Path of a file or folder: "<ids>><names>", each the folder chain from the top joined by "\",
-- e.g. "FO00000001\FL00000007>Invoices\March.pdf". @STATE is kept for callers ('N', 'X').
CREATE FUNCTION dbo.ABSOLUTENAMEPATH (@ID char(10), @STATE char(1))
RETURNS nvarchar(4000)
AS
BEGIN
  DECLARE @idPath nvarchar(4000), @namePath nvarchar(4000), @folder char(10)
  SELECT @idPath = RTRIM(FileID), @namePath = FileName, @folder = FolderID FROM Container WHERE FileID = @ID
  IF @idPath IS NULL
    SELECT @idPath = RTRIM(FolderID), @namePath = FolderName, @folder = ParentID FROM FolderStructure WHERE FolderID = @ID
  WHILE @folder IS NOT NULL
    SELECT @idPath = RTRIM(FolderID) + '\' + @idPath, @namePath = FolderName + '\' + @namePath, @folder = ParentID
      FROM FolderStructure WHERE FolderID = @folder
  RETURN ISNULL(@idPath, '') + '>' + ISNULL(@namePath, '')
END
GO
-- @TYPE 5: counts (NAME, CNT); 1 OCRed, 2 waiting, 3 failed, 4 not marked: the files.
CREATE PROCEDURE dbo.FillOCRSummary (@TYPE int)
AS
BEGIN
  IF @TYPE = 5
    SELECT CASE WHEN OCR_Flag = 4 THEN 'OCRED'
                WHEN OCR_Flag IN (1, 3) AND FileFrom = 'S' THEN 'SCANOCR'
                WHEN OCR_Flag IN (1, 3) THEN 'IMPORTOCR'
                WHEN OCR_Flag = 2 THEN 'FAILURE'
                WHEN FileFrom = 'S' THEN 'DONOTOCRSCAN'
                ELSE 'DONOTOCRIMPORT' END AS NAME, COUNT(*) AS CNT
      FROM Container
     GROUP BY CASE WHEN OCR_Flag = 4 THEN 'OCRED'
                WHEN OCR_Flag IN (1, 3) AND FileFrom = 'S' THEN 'SCANOCR'
                WHEN OCR_Flag IN (1, 3) THEN 'IMPORTOCR'
                WHEN OCR_Flag = 2 THEN 'FAILURE'
                WHEN FileFrom = 'S' THEN 'DONOTOCRSCAN'
                ELSE 'DONOTOCRIMPORT' END
  ELSE
    SELECT FileID AS FILEID, FileName AS NAME, dbo.ABSOLUTENAMEPATH(FileID, 'N') AS LOCATION,
           FileSize AS SIZE, FileFrom AS FILEFROM
      FROM Container
     WHERE (@TYPE = 1 AND OCR_Flag = 4) OR (@TYPE = 2 AND OCR_Flag IN (1, 3))
        OR (@TYPE = 3 AND OCR_Flag = 2) OR (@TYPE = 4 AND OCR_Flag = 0)
END
GO
