-- Amlak database: the tables that RequireClass (the project's shared classes) reads and writes
-- beyond those of 10_tables.sql.
SET NAMES utf8mb4;

-- Who has the program open (UserOperation.CheckUserState / UserOperation.UserOperation):
-- FirstIntialaize writes the row at start, CheckActiveUser refreshes LastActive and ends the
-- session when IsConnected was set to 0, UpdateUserPropertyStateDisConnect sets IsConnected to 0,
-- DeleteOneUserForSelectOtherOperation leaves the row and clears the user's UserEditor / FlagForNerkh claims.
CREATE TABLE IF NOT EXISTS tblUserState (
  UserName VARCHAR(50) NOT NULL PRIMARY KEY,
  IsConnected TINYINT(1) NOT NULL DEFAULT 0,
  ComputerName VARCHAR(100) NULL,
  LoginTime DATETIME NULL,
  LastActive DATETIME NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- The settings a user may edit (DesignClass.LoadEditableData): the three footer texts of printed
-- reports and the folder that backups go to. One row.
CREATE TABLE IF NOT EXISTS tblCustomize (
  Id INT NOT NULL PRIMARY KEY,
  RDownCenter VARCHAR(200) NULL,
  RDownLeft VARCHAR(200) NULL,
  RDownRight VARCHAR(200) NULL,
  SharePathToDefault VARCHAR(500) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- The agency's own details that printed reports carry (CompanyManagement.ManageData): its name,
-- whether the date and the page count are printed, the footer texts. Id is the company id
-- (DesignClass.GetSetIdCoPro, FrmMain's Tag.IdCompany).
CREATE TABLE IF NOT EXISTS tblCoPro (
  Id BIGINT NOT NULL PRIMARY KEY,
  CName VARCHAR(200) NULL,
  IsDate TINYINT(1) NOT NULL DEFAULT 1,
  IsPCount TINYINT(1) NOT NULL DEFAULT 1,
  RDownCenter VARCHAR(200) NULL,
  RDownLeft VARCHAR(200) NULL,
  RDownRight VARCHAR(200) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Designed reports (LoadClass.LoadDSTable.FillDs.FillDtReportFiles_*): IdSoftware is the
-- program's id (15), IdS the form the report belongs to, DefaultIndex other than 0 marks a default.
CREATE TABLE IF NOT EXISTS tblReportFiles (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdSoftware BIGINT NOT NULL,
  IdS VARCHAR(100) NOT NULL,
  DefaultIndex INT NOT NULL DEFAULT 0,
  `Desc` VARCHAR(200) NULL,
  ReportFile LONGBLOB NULL,
  UserName VARCHAR(50) NULL,
  KEY (IdSoftware, IdS)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

INSERT IGNORE INTO tblCustomize (Id, RDownCenter, RDownLeft, RDownRight, SharePathToDefault) VALUES (1, '', '', '', '');
INSERT IGNORE INTO tblCoPro (Id, CName, IsDate, IsPCount, RDownCenter, RDownLeft, RDownRight) VALUES (1, 'مشاور املاك', 1, 1, '', '', '');
