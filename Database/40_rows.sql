-- Amlak database: the rows a fresh install needs.
SET NAMES utf8mb4;

-- The working year 1405 (1405/01/01 = 2026-03-21 .. 1405/12/29 = 2027-03-20).
INSERT INTO tblSal (Id, StartDay, EndDay, IsActive) VALUES ('1405', '2026-03-21', '2027-03-20', 1);

-- Single-row settings: no one has the commission-rate form or the final-date form open.
INSERT INTO tblSetting (Id, FlagForNerkh, UserEditorForNerkh) VALUES (1, 0, NULL);
INSERT INTO tblDateGhati (Id, DateGhati, UserEditor) VALUES (1, NULL, NULL);

-- Accounting headings that the vouchers and the reports use (IdKol 100, 101, 102, 103, 105).
INSERT INTO tblKol (Id, Name) VALUES
  (100, 'صندوق'),
  (101, 'اشخاص'),
  (102, 'كارشناسان'),
  (103, 'هزينه ها'),
  (105, 'درآمدها');
INSERT INTO tblMoein (Id, IdKol, Name) VALUES
  (1, 105, 'كميسيون فروشنده'),
  (2, 105, 'كميسيون خريدار');

-- Status of listings and requests. The forms list: for sale 1 (and 3, 4), buyers 7, goodwill 5,
-- rent 9; a deal moves a row to the closed status beside it (2, 8, 6, 10) and its removal back.
INSERT INTO tblSaleStatus (Id, Name) VALUES
  (1, 'فروشي'),
  (2, 'فروخته شده'),
  (3, 'معاوضه'),
  (4, 'فروش يا معاوضه'),
  (5, 'سرقفلي'),
  (6, 'واگذار شده'),
  (7, 'متقاضي'),
  (8, 'خريداري شده'),
  (9, 'رهن و اجاره'),
  (10, 'اجاره داده شده');

-- Kinds of a loan (tblVam.TypeVam).
INSERT INTO tblTypeVam (Id, Name) VALUES (1, 'مسكن'), (2, 'ساير');

-- Condition of a building (tblFacilityHome.IdHomeStatus).
INSERT INTO tblHomeStatus (Name) VALUES ('نوساز'), ('قديمي'), ('كلنگي');

-- The administrator: user name 'admin', password 'admin' stored as WinAppXml's Encrypt.PassportCrypt
-- gives it (SHA-256 as upper-case hex); no permission rows, so every menu is allowed.
INSERT INTO tblUsers (UserName, Password, canChangePass) VALUES ('admin', UPPER(SHA2('admin', 256)), 1);
