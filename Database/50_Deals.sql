-- Deals and accounting (InputData): the procedures that 30_procedures.sql lacks.
-- MariaDB dialect; the parameter for the caller's @X is p_X, OUTPUT parameters are INOUT.
-- Voucher headings (tblKol): 100 cashiers, 101 persons, 102 experts, 103 expenses, 105 income.
-- Operations (tblSanad.IdOperation, RequireClass.ArrOfOperationSoftWare): 8 rent received,
-- 9 rent paid to the owner, 10 payment to an expert, 11 expense, 12 transfer between cashiers.
DELIMITER $$

-- Edits a property exchange (FrmAddEditSabteChangeMelk.EditData): the deal row, its voucher rows
-- rebuilt, its old payment conditions dropped (the form stores the listed ones again), and the
-- listings' status moved when another listing was chosen.
DROP PROCEDURE IF EXISTS UpdateSabteChangeMelk$$
CREATE PROCEDURE UpdateSabteChangeMelk(
    IN p_Id DECIMAL(18,0),
    IN p_IdSanad DECIMAL(18,0),
    IN p_IdFacilityHome1Old DECIMAL(18,0),
    IN p_IdFacilityHome2Old DECIMAL(18,0),
    IN p_IdFacilityHome1 DECIMAL(18,0),
    IN p_IdFacilityHome2 DECIMAL(18,0),
    IN p_IdPersonsForoshande1 DECIMAL(18,0),
    IN p_IdPersonsForoshande2 DECIMAL(18,0),
    IN p_IdRahgiri VARCHAR(50),
    IN p_IdKarshenas DECIMAL(18,0),
    IN p_DateSabt DATETIME,
    IN p_ShomareSabt VARCHAR(50),
    IN p_PriceVamSabtForoshande1 DECIMAL(18,0),
    IN p_PriceVamSabtForoshande2 DECIMAL(18,0),
    IN p_PriceSabtForoshande1 DECIMAL(18,0),
    IN p_PriceSabtForoshande2 DECIMAL(18,0),
    IN p_PriceSub DECIMAL(18,0),
    IN p_IdNerkhForoshande DECIMAL(18,0),
    IN p_PriceNerkhForoshande DECIMAL(18,0),
    IN p_PriceNerkhSabetForoshande DECIMAL(18,0),
    IN p_IdNerkhKharidar DECIMAL(18,0),
    IN p_PriceNerkhKharidar DECIMAL(18,0),
    IN p_PriceNerkhSabetKharidar DECIMAL(18,0),
    IN p_IdNerkhKarshenas DECIMAL(18,0),
    IN p_PriceNerkhKarshenas DECIMAL(18,0),
    IN p_PriceNerkhSabetKarshenas DECIMAL(18,0),
    IN p_Description VARCHAR(200),
    IN p_Description1 VARCHAR(200),
    IN p_Description2 VARCHAR(200),
    IN p_Description3 VARCHAR(200),
    IN p_Description4 VARCHAR(200),
    IN p_Description5 VARCHAR(200),
    IN p_IdSal VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    IN p_IdOperation DECIMAL(18,0),
    IN p_IdAmlakOperation DECIMAL(18,0),
    IN p_SumAllPriceNerkhKarshenas DECIMAL(18,0),
    IN p_SumAllPriceNerkhSabetKarshenas DECIMAL(18,0),
    IN p_IdKarshenas2 DECIMAL(18,0),
    IN p_IdNerkhKarshenas2 DECIMAL(18,0),
    IN p_PriceNerkhKarshenas2 DECIMAL(18,0),
    IN p_PriceNerkhSabetKarshenas2 DECIMAL(18,0),
    IN p_DescriptionKarBed2 VARCHAR(200),
    IN p_DescriptionKarBes2 VARCHAR(200),
    IN p_IdKarshenas3 DECIMAL(18,0),
    IN p_IdNerkhKarshenas3 DECIMAL(18,0),
    IN p_PriceNerkhKarshenas3 DECIMAL(18,0),
    IN p_PriceNerkhSabetKarshenas3 DECIMAL(18,0),
    IN p_DescriptionKarBed3 VARCHAR(200),
    IN p_DescriptionKarBes3 VARCHAR(200),
    IN p_IdKarshenas4 DECIMAL(18,0),
    IN p_IdNerkhKarshenas4 DECIMAL(18,0),
    IN p_PriceNerkhKarshenas4 DECIMAL(18,0),
    IN p_PriceNerkhSabetKarshenas4 DECIMAL(18,0),
    IN p_DescriptionKarBed4 VARCHAR(200),
    IN p_DescriptionKarBes4 VARCHAR(200),
    IN p_IdKarshenas5 DECIMAL(18,0),
    IN p_IdNerkhKarshenas5 DECIMAL(18,0),
    IN p_PriceNerkhKarshenas5 DECIMAL(18,0),
    IN p_PriceNerkhSabetKarshenas5 DECIMAL(18,0),
    IN p_DescriptionKarBed5 VARCHAR(200),
    IN p_DescriptionKarBes5 VARCHAR(200),
    IN p_IdKarshenas6 DECIMAL(18,0),
    IN p_IdNerkhKarshenas6 DECIMAL(18,0),
    IN p_PriceNerkhKarshenas6 DECIMAL(18,0),
    IN p_PriceNerkhSabetKarshenas6 DECIMAL(18,0),
    IN p_DescriptionKarBed6 VARCHAR(200),
    IN p_DescriptionKarBes6 VARCHAR(200)
)
BEGIN
  UPDATE tblSabteChangeMelk SET
    IdFacilityHome1 = p_IdFacilityHome1, IdFacilityHome2 = p_IdFacilityHome2,
    IdPersonsForoshande1 = p_IdPersonsForoshande1, IdPersonsForoshande2 = p_IdPersonsForoshande2,
    IdRahgiri = p_IdRahgiri, IdKarshenas = p_IdKarshenas, DateSabt = p_DateSabt, ShomareSabt = p_ShomareSabt,
    PriceVamSabtForoshande1 = p_PriceVamSabtForoshande1, PriceVamSabtForoshande2 = p_PriceVamSabtForoshande2,
    PriceSabtForoshande1 = p_PriceSabtForoshande1, PriceSabtForoshande2 = p_PriceSabtForoshande2, PriceSub = p_PriceSub,
    IdNerkhForoshande = p_IdNerkhForoshande, PriceNerkhForoshande = p_PriceNerkhForoshande, PriceNerkhSabetForoshande = p_PriceNerkhSabetForoshande,
    IdNerkhKharidar = p_IdNerkhKharidar, PriceNerkhKharidar = p_PriceNerkhKharidar, PriceNerkhSabetKharidar = p_PriceNerkhSabetKharidar,
    IdNerkhKarshenas = p_IdNerkhKarshenas, PriceNerkhKarshenas = p_PriceNerkhKarshenas, PriceNerkhSabetKarshenas = p_PriceNerkhSabetKarshenas,
    Description = p_Description, IdSal = p_IdSal, MDate = p_MDate, SDate = p_SDate, UserName = p_UserName,
    IdAmlakOperation = p_IdAmlakOperation, UserEditor = NULL
  WHERE Id = p_Id;
  UPDATE tblSanad SET SanadDate = p_DateSabt, IdOperation = p_IdOperation, IdAmlakOperation = p_IdAmlakOperation, IdSal = p_IdSal,
    Description = p_Description, MDate = p_MDate, SDate = p_SDate, UserName = p_UserName
  WHERE Id = p_IdSanad;
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad AND IdCashier IS NULL AND IdSabteChangeMelk = p_Id;
  CALL SanadAddDeal(p_IdSanad, 'ChangeMelk', p_Id, p_IdPersonsForoshande1, p_IdPersonsForoshande2,
    IFNULL(p_PriceNerkhForoshande,0) + IFNULL(p_PriceNerkhSabetForoshande,0), IFNULL(p_PriceNerkhKharidar,0) + IFNULL(p_PriceNerkhSabetKharidar,0),
    p_IdKarshenas, IFNULL(p_PriceNerkhKarshenas,0) + IFNULL(p_PriceNerkhSabetKarshenas,0),
    p_Description1, p_Description2, p_Description3, p_Description4, p_Description5);
  CALL SanadAddKarshenas(p_IdSanad, 'ChangeMelk', p_Id, p_IdPersonsForoshande1, p_IdPersonsForoshande2, p_IdKarshenas2, IFNULL(p_PriceNerkhKarshenas2,0) + IFNULL(p_PriceNerkhSabetKarshenas2,0), p_DescriptionKarBed2, p_DescriptionKarBes2);
  CALL SanadAddKarshenas(p_IdSanad, 'ChangeMelk', p_Id, p_IdPersonsForoshande1, p_IdPersonsForoshande2, p_IdKarshenas3, IFNULL(p_PriceNerkhKarshenas3,0) + IFNULL(p_PriceNerkhSabetKarshenas3,0), p_DescriptionKarBed3, p_DescriptionKarBes3);
  CALL SanadAddKarshenas(p_IdSanad, 'ChangeMelk', p_Id, p_IdPersonsForoshande1, p_IdPersonsForoshande2, p_IdKarshenas4, IFNULL(p_PriceNerkhKarshenas4,0) + IFNULL(p_PriceNerkhSabetKarshenas4,0), p_DescriptionKarBed4, p_DescriptionKarBes4);
  CALL SanadAddKarshenas(p_IdSanad, 'ChangeMelk', p_Id, p_IdPersonsForoshande1, p_IdPersonsForoshande2, p_IdKarshenas5, IFNULL(p_PriceNerkhKarshenas5,0) + IFNULL(p_PriceNerkhSabetKarshenas5,0), p_DescriptionKarBed5, p_DescriptionKarBes5);
  CALL SanadAddKarshenas(p_IdSanad, 'ChangeMelk', p_Id, p_IdPersonsForoshande1, p_IdPersonsForoshande2, p_IdKarshenas6, IFNULL(p_PriceNerkhKarshenas6,0) + IFNULL(p_PriceNerkhSabetKarshenas6,0), p_DescriptionKarBed6, p_DescriptionKarBes6);
  DELETE FROM tblSabteChangeMelkConditions WHERE IdSabteChangeMelk = p_Id;
  UPDATE tblFacilityHome SET IdSaleStatus = 1
    WHERE Id IN (p_IdFacilityHome1Old, p_IdFacilityHome2Old) AND Id NOT IN (p_IdFacilityHome1, p_IdFacilityHome2);
  UPDATE tblFacilityHome SET IdSaleStatus = 2 WHERE Id IN (p_IdFacilityHome1, p_IdFacilityHome2);
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForSabteChangeMelk$$
CREATE PROCEDURE UpdateUserEditorForSabteChangeMelk(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblSabteChangeMelk SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

-- A voucher with one debit and one credit row (the accounting entry forms below).
DROP PROCEDURE IF EXISTS SanadAddTwoRows$$
CREATE PROCEDURE SanadAddTwoRows(
    IN p_IdSanad BIGINT, IN p_Price DECIMAL(18,0), IN p_Description VARCHAR(200),
    IN p_BedKol BIGINT, IN p_BedPersons BIGINT, IN p_BedKarshenas BIGINT, IN p_BedCashier BIGINT, IN p_BedHazine BIGINT,
    IN p_BesKol BIGINT, IN p_BesPersons BIGINT, IN p_BesKarshenas BIGINT, IN p_BesCashier BIGINT,
    IN p_IdPersonForoshandeMoein BIGINT, IN p_IdPersonKharidarMoein BIGINT
)
BEGIN
  INSERT INTO tblSanadDetails (IdSanad, IdKol, Bedehkar, Bestankar, Description, IdPersons, IdKarshenas, IdCashier, IdHazine, IdPersonForoshandeMoein, IdPersonKharidarMoein)
  VALUES (p_IdSanad, p_BedKol, p_Price, 0, p_Description, p_BedPersons, p_BedKarshenas, p_BedCashier, p_BedHazine, p_IdPersonForoshandeMoein, p_IdPersonKharidarMoein);
  INSERT INTO tblSanadDetails (IdSanad, IdKol, Bedehkar, Bestankar, Description, IdPersons, IdKarshenas, IdCashier, IdPersonForoshandeMoein, IdPersonKharidarMoein)
  VALUES (p_IdSanad, p_BesKol, 0, p_Price, p_Description, p_BesPersons, p_BesKarshenas, p_BesCashier, p_IdPersonForoshandeMoein, p_IdPersonKharidarMoein);
END$$

DROP PROCEDURE IF EXISTS SanadNew$$
CREATE PROCEDURE SanadNew(
    IN p_DateSabt DATETIME, IN p_IdOperation DECIMAL(18,0), IN p_IdRelationIdSanad DECIMAL(18,0), IN p_Description VARCHAR(200),
    IN p_IdSal VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    OUT p_IdSanad BIGINT
)
BEGIN
  INSERT INTO tblSanad (SanadDate, IdOperation, IdSal, IdRelationIdSanad, Description, MDate, SDate, UserName)
  VALUES (p_DateSabt, p_IdOperation, p_IdSal, p_IdRelationIdSanad, p_Description, p_MDate, p_SDate, p_UserName);
  SET p_IdSanad = LAST_INSERT_ID();
END$$

-- Rent received from the tenant (FrmNewDaryaftEjare): the cashier is debited and the owner credited
-- (the agency holds the rent for him until it is paid on); both rows keep the owner
-- (IdPersonForoshandeMoein) and the tenant (IdPersonKharidarMoein). The voucher is its own relation
-- (IdRelationIdSanad), so that FrmSanad_DaryaftPardakhtEjare sums it with the payments that settle it.
DROP PROCEDURE IF EXISTS InsertDaryaftEjare$$
CREATE PROCEDURE InsertDaryaftEjare(
    IN p_DateSabt DATETIME, IN p_Description VARCHAR(200), IN p_PriceDaryafti DECIMAL(18,0), IN p_IdCashier DECIMAL(18,0),
    IN p_IdPersonForoshandeMoein DECIMAL(18,0), IN p_IdPersonKharidarMoein DECIMAL(18,0), IN p_IdOperation DECIMAL(18,0),
    IN p_IdSal VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    INOUT p_IdSanadOut DECIMAL(18,0)
)
BEGIN
  DECLARE v_IdSanad BIGINT;
  CALL SanadNew(p_DateSabt, p_IdOperation, NULL, p_Description, p_IdSal, p_MDate, p_SDate, p_UserName, v_IdSanad);
  UPDATE tblSanad SET IdRelationIdSanad = v_IdSanad WHERE Id = v_IdSanad;
  CALL SanadAddTwoRows(v_IdSanad, p_PriceDaryafti, p_Description, 100, NULL, NULL, p_IdCashier, NULL,
    101, p_IdPersonForoshandeMoein, NULL, NULL, p_IdPersonForoshandeMoein, p_IdPersonKharidarMoein);
  SET p_IdSanadOut = v_IdSanad;
END$$

-- Edits rent received (FrmEditDaryaftEjare): the voucher's rows are written again.
DROP PROCEDURE IF EXISTS UpdateDaryaftEjare$$
CREATE PROCEDURE UpdateDaryaftEjare(
    IN p_Id DECIMAL(18,0), IN p_DateSabt DATETIME, IN p_Description VARCHAR(200), IN p_PriceDaryafti DECIMAL(18,0), IN p_IdCashier DECIMAL(18,0),
    IN p_IdPersonForoshandeMoein DECIMAL(18,0), IN p_IdPersonKharidarMoein DECIMAL(18,0),
    IN p_IdSal VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblSanad SET SanadDate = p_DateSabt, Description = p_Description, IdSal = p_IdSal, MDate = p_MDate, SDate = p_SDate, UserName = p_UserName
  WHERE Id = p_Id;
  DELETE FROM tblSanadDetails WHERE IdSanad = p_Id;
  CALL SanadAddTwoRows(p_Id, p_PriceDaryafti, p_Description, 100, NULL, NULL, p_IdCashier, NULL,
    101, p_IdPersonForoshandeMoein, NULL, NULL, p_IdPersonForoshandeMoein, p_IdPersonKharidarMoein);
END$$

-- Rent paid on to the owner (FrmNewPardakhtEjare): the owner is debited, the cashier credited; the
-- voucher points at the rent received it settles (IdRelationIdSanad).
DROP PROCEDURE IF EXISTS InsertPardakhtEjare$$
CREATE PROCEDURE InsertPardakhtEjare(
    IN p_DateSabt DATETIME, IN p_Description VARCHAR(200), IN p_PriceDaryafti DECIMAL(18,0), IN p_IdCashier DECIMAL(18,0),
    IN p_IdPersonForoshandeMoein DECIMAL(18,0), IN p_IdPersonKharidarMoein DECIMAL(18,0), IN p_IdRelationIdSanad DECIMAL(18,0),
    IN p_IdOperation DECIMAL(18,0),
    IN p_IdSal VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    INOUT p_IdSanadOut DECIMAL(18,0)
)
BEGIN
  DECLARE v_IdSanad BIGINT;
  CALL SanadNew(p_DateSabt, p_IdOperation, p_IdRelationIdSanad, p_Description, p_IdSal, p_MDate, p_SDate, p_UserName, v_IdSanad);
  CALL SanadAddTwoRows(v_IdSanad, p_PriceDaryafti, p_Description, 101, p_IdPersonForoshandeMoein, NULL, NULL, NULL,
    100, NULL, NULL, p_IdCashier, p_IdPersonForoshandeMoein, p_IdPersonKharidarMoein);
  SET p_IdSanadOut = v_IdSanad;
END$$

-- Payment to an expert (FrmNewPardakhtKarshenas): the expert's account (102) is debited for the deal
-- whose share is paid (so FrmSanad_PardakhtKarshenas shows what is left of it), the cashier credited.
DROP PROCEDURE IF EXISTS InsertPardakhtKarshenas$$
CREATE PROCEDURE InsertPardakhtKarshenas(
    IN p_DateSabt DATETIME, IN p_Description VARCHAR(200), IN p_PriceDaryafti DECIMAL(18,0), IN p_IdCashier DECIMAL(18,0),
    IN p_IdKarshenas DECIMAL(18,0), IN p_IdOperation DECIMAL(18,0),
    IN p_IdSabteMelk DECIMAL(18,0), IN p_IdSabteChangeMelk DECIMAL(18,0), IN p_IdSabtePhone DECIMAL(18,0), IN p_IdSabteVam DECIMAL(18,0),
    IN p_IdSabteSarGhofli DECIMAL(18,0), IN p_IdSabtePishForoosh DECIMAL(18,0), IN p_IdSabteRahnEjare DECIMAL(18,0),
    IN p_IdSal VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    INOUT p_IdSanadOut DECIMAL(18,0)
)
BEGIN
  DECLARE v_IdSanad BIGINT;
  CALL SanadNew(p_DateSabt, p_IdOperation, NULL, p_Description, p_IdSal, p_MDate, p_SDate, p_UserName, v_IdSanad);
  CALL SanadAddTwoRows(v_IdSanad, p_PriceDaryafti, p_Description, 102, NULL, p_IdKarshenas, NULL, NULL,
    100, NULL, p_IdKarshenas, p_IdCashier, NULL, NULL);
  UPDATE tblSanadDetails SET IdSabteMelk = p_IdSabteMelk, IdSabteChangeMelk = p_IdSabteChangeMelk, IdSabtePhone = p_IdSabtePhone,
    IdSabteVam = p_IdSabteVam, IdSabteSarGhofli = p_IdSabteSarGhofli, IdSabtePishForoosh = p_IdSabtePishForoosh, IdSabteRahnEjare = p_IdSabteRahnEjare
  WHERE IdSanad = v_IdSanad AND IdKol = 102;
  SET p_IdSanadOut = v_IdSanad;
END$$

-- Transfer between cashiers (FrmNewJabejaea_Sandogh): the receiving cashier (D) is debited, the paying one (P) credited.
DROP PROCEDURE IF EXISTS InsertJabejaeaSandogh$$
CREATE PROCEDURE InsertJabejaeaSandogh(
    IN p_DateSabt DATETIME, IN p_Description VARCHAR(200), IN p_PriceDaryafti DECIMAL(18,0),
    IN p_IdCashierP DECIMAL(18,0), IN p_IdCashierD DECIMAL(18,0), IN p_IdOperation DECIMAL(18,0),
    IN p_IdSal VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    INOUT p_IdSanadOut DECIMAL(18,0)
)
BEGIN
  DECLARE v_IdSanad BIGINT;
  CALL SanadNew(p_DateSabt, p_IdOperation, NULL, p_Description, p_IdSal, p_MDate, p_SDate, p_UserName, v_IdSanad);
  CALL SanadAddTwoRows(v_IdSanad, p_PriceDaryafti, p_Description, 100, NULL, NULL, p_IdCashierD, NULL,
    100, NULL, NULL, p_IdCashierP, NULL, NULL);
  SET p_IdSanadOut = v_IdSanad;
END$$

DROP PROCEDURE IF EXISTS UpdateJabejaeaSandogh$$
CREATE PROCEDURE UpdateJabejaeaSandogh(
    IN p_Id DECIMAL(18,0), IN p_DateSabt DATETIME, IN p_Description VARCHAR(200), IN p_PriceDaryafti DECIMAL(18,0),
    IN p_IdCashierP DECIMAL(18,0), IN p_IdCashierD DECIMAL(18,0),
    IN p_IdSal VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblSanad SET SanadDate = p_DateSabt, Description = p_Description, IdSal = p_IdSal, MDate = p_MDate, SDate = p_SDate, UserName = p_UserName
  WHERE Id = p_Id;
  DELETE FROM tblSanadDetails WHERE IdSanad = p_Id;
  CALL SanadAddTwoRows(p_Id, p_PriceDaryafti, p_Description, 100, NULL, NULL, p_IdCashierD, NULL,
    100, NULL, NULL, p_IdCashierP, NULL, NULL);
END$$

-- An expense (FrmSabteMakharej): the expense heading (103, IdHazine) is debited, the cashier credited.
DROP PROCEDURE IF EXISTS InsertMakharej$$
CREATE PROCEDURE InsertMakharej(
    IN p_DateSabt DATETIME, IN p_Description VARCHAR(200), IN p_PriceDaryafti DECIMAL(18,0),
    IN p_IdHazine DECIMAL(18,0), IN p_IdCashier DECIMAL(18,0), IN p_IdOperation DECIMAL(18,0),
    IN p_IdSal VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    INOUT p_IdSanadOut DECIMAL(18,0)
)
BEGIN
  DECLARE v_IdSanad BIGINT;
  CALL SanadNew(p_DateSabt, p_IdOperation, NULL, p_Description, p_IdSal, p_MDate, p_SDate, p_UserName, v_IdSanad);
  CALL SanadAddTwoRows(v_IdSanad, p_PriceDaryafti, p_Description, 103, NULL, NULL, NULL, p_IdHazine,
    100, NULL, NULL, p_IdCashier, NULL, NULL);
  SET p_IdSanadOut = v_IdSanad;
END$$

DROP PROCEDURE IF EXISTS UpdateMakharej$$
CREATE PROCEDURE UpdateMakharej(
    IN p_Id DECIMAL(18,0), IN p_DateSabt DATETIME, IN p_Description VARCHAR(200), IN p_PriceDaryafti DECIMAL(18,0),
    IN p_IdHazine DECIMAL(18,0), IN p_IdCashier DECIMAL(18,0),
    IN p_IdSal VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblSanad SET SanadDate = p_DateSabt, Description = p_Description, IdSal = p_IdSal, MDate = p_MDate, SDate = p_SDate, UserName = p_UserName
  WHERE Id = p_Id;
  DELETE FROM tblSanadDetails WHERE IdSanad = p_Id;
  CALL SanadAddTwoRows(p_Id, p_PriceDaryafti, p_Description, 103, NULL, NULL, NULL, p_IdHazine,
    100, NULL, NULL, p_IdCashier, NULL, NULL);
END$$

DROP PROCEDURE IF EXISTS DeleteMakharej$$
CREATE PROCEDURE DeleteMakharej(
    IN p_IdSanad DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad;
  DELETE FROM tblSanad WHERE Id = p_IdSanad;
END$$

DELIMITER ;
