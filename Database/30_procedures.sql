DELIMITER $$

-- Amlak database: stored procedures. The parameter for the caller's @X is p_X; OUTPUT parameters are INOUT.
-- Procedures called with ExecuteScalar end with SELECT LAST_INSERT_ID() AS Id (the new row's Id).
-- A parameter the caller does not send must be passed as NULL (the deals take up to five extra experts, @IdKarshenas2..6).
-- Deleting a row that other rows still use fails on the foreign keys of 10_tables.sql (the forms report it).

-- ======================================== basic data

DROP PROCEDURE IF EXISTS InsertBank$$
CREATE PROCEDURE InsertBank(
    IN p_Name VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblBank (Name, MDate, SDate, UserName)
  VALUES (p_Name, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertBolvar$$
CREATE PROCEDURE InsertBolvar(
    IN p_IdMantaghe DECIMAL(18,0),
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblBolvar (IdMantaghe, Name, MDate, SDate, UserName)
  VALUES (p_IdMantaghe, p_Name, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertCashier$$
CREATE PROCEDURE InsertCashier(
    IN p_Name VARCHAR(50),
    IN p_Family VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblCashier (Name, Family, MDate, SDate, UserName)
  VALUES (p_Name, p_Family, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertFacilityDetails$$
CREATE PROCEDURE InsertFacilityDetails(
    IN p_IdFacility DECIMAL(18,0),
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblFacilityDetails (IdFacility, Name, MDate, SDate, UserName)
  VALUES (p_IdFacility, p_Name, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertHazine$$
CREATE PROCEDURE InsertHazine(
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblHazine (Name, MDate, SDate, UserName)
  VALUES (p_Name, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertJahat$$
CREATE PROCEDURE InsertJahat(
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblJahat (Name, MDate, SDate, UserName)
  VALUES (p_Name, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertMantaghe$$
CREATE PROCEDURE InsertMantaghe(
    IN p_IdShahr DECIMAL(18,0),
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblMantaghe (IdShahr, Name, MDate, SDate, UserName)
  VALUES (p_IdShahr, p_Name, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertMelkType$$
CREATE PROCEDURE InsertMelkType(
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblMelkType (Name, MDate, SDate, UserName)
  VALUES (p_Name, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertNama$$
CREATE PROCEDURE InsertNama(
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblNama (Name, MDate, SDate, UserName)
  VALUES (p_Name, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertNerkh$$
CREATE PROCEDURE InsertNerkh(
    IN p_IdNerkhGroup DECIMAL(18,0),
    IN p_PriceAz DECIMAL(18,0),
    IN p_PriceTa DECIMAL(18,0),
    IN p_Name DECIMAL(18,4),
    IN p_PriceNerkh DECIMAL(18,0),
    IN p_PriceTajamo DECIMAL(18,0),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblNerkh (IdNerkhGroup, PriceAz, PriceTa, Name, PriceNerkh, PriceTajamo, MDate, SDate, UserName)
  VALUES (p_IdNerkhGroup, p_PriceAz, p_PriceTa, p_Name, p_PriceNerkh, p_PriceTajamo, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertNerkhEjare$$
CREATE PROCEDURE InsertNerkhEjare(
    IN p_SoratKasr VARCHAR(50),
    IN p_MakhrajKasr VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblNerkhEjare (SoratKasr, MakhrajKasr, MDate, SDate, UserName)
  VALUES (p_SoratKasr, p_MakhrajKasr, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertNerkhGroup$$
CREATE PROCEDURE InsertNerkhGroup(
    IN p_Name VARCHAR(50),
    IN p_ActiveDeActive TINYINT(1),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  INSERT INTO tblNerkhGroup (Name, ActiveDeActive, MDate, SDate, UserName, UserEditor)
  VALUES (p_Name, p_ActiveDeActive, p_MDate, p_SDate, p_UserName, p_UserEditor);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertNerkhKarshenas$$
CREATE PROCEDURE InsertNerkhKarshenas(
    IN p_Name DECIMAL(18,4),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblNerkhKarshenas (Name, MDate, SDate, UserName)
  VALUES (p_Name, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertOstan$$
CREATE PROCEDURE InsertOstan(
    IN p_Name VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblOstan (Name, MDate, SDate, UserName)
  VALUES (p_Name, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertShahr$$
CREATE PROCEDURE InsertShahr(
    IN p_IdOstan DECIMAL(18,0),
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblShahr (IdOstan, Name, MDate, SDate, UserName)
  VALUES (p_IdOstan, p_Name, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertShobe$$
CREATE PROCEDURE InsertShobe(
    IN p_IdBank DECIMAL(18,0),
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblShobe (IdBank, Name, MDate, SDate, UserName)
  VALUES (p_IdBank, p_Name, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertStreet$$
CREATE PROCEDURE InsertStreet(
    IN p_IdBolvar DECIMAL(18,0),
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblStreet (IdBolvar, Name, MDate, SDate, UserName)
  VALUES (p_IdBolvar, p_Name, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertTypekarbari$$
CREATE PROCEDURE InsertTypekarbari(
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblTypeKarbari (Name, MDate, SDate, UserName)
  VALUES (p_Name, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS UpdateBank$$
CREATE PROCEDURE UpdateBank(
    IN p_Id DECIMAL(18,0),
    IN p_Name VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblBank SET
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateBolvar$$
CREATE PROCEDURE UpdateBolvar(
    IN p_Id DECIMAL(18,0),
    IN p_IdMantaghe DECIMAL(18,0),
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblBolvar SET
    IdMantaghe = p_IdMantaghe,
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateCashier$$
CREATE PROCEDURE UpdateCashier(
    IN p_Id DECIMAL(18,0),
    IN p_Name VARCHAR(50),
    IN p_Family VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblCashier SET
    Name = p_Name,
    Family = p_Family,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateFacility$$
CREATE PROCEDURE UpdateFacility(
    IN p_Id DECIMAL(18,0),
    IN p_Name VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblFacility SET
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateHazine$$
CREATE PROCEDURE UpdateHazine(
    IN p_Id DECIMAL(18,0),
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblHazine SET
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateJahat$$
CREATE PROCEDURE UpdateJahat(
    IN p_Id DECIMAL(18,0),
    IN p_Name VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblJahat SET
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateKarshenas$$
CREATE PROCEDURE UpdateKarshenas(
    IN p_Id DECIMAL(18,0),
    IN p_Name VARCHAR(50),
    IN p_Family VARCHAR(50),
    IN p_TelNumber1 VARCHAR(20),
    IN p_TelNumber2 VARCHAR(20),
    IN p_FaxNumber VARCHAR(20),
    IN p_Mobil VARCHAR(20),
    IN p_Address VARCHAR(200),
    IN p_Description VARCHAR(300),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblKarshenas SET
    Name = p_Name,
    Family = p_Family,
    TelNumber1 = p_TelNumber1,
    TelNumber2 = p_TelNumber2,
    FaxNumber = p_FaxNumber,
    Mobil = p_Mobil,
    Address = p_Address,
    Description = p_Description,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateMantaghe$$
CREATE PROCEDURE UpdateMantaghe(
    IN p_Id DECIMAL(18,0),
    IN p_IdShahr DECIMAL(18,0),
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblMantaghe SET
    IdShahr = p_IdShahr,
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateMelkType$$
CREATE PROCEDURE UpdateMelkType(
    IN p_Id DECIMAL(18,0),
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblMelkType SET
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateNama$$
CREATE PROCEDURE UpdateNama(
    IN p_Id DECIMAL(18,0),
    IN p_Name VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblNama SET
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateNerkhEjare$$
CREATE PROCEDURE UpdateNerkhEjare(
    IN p_Id DECIMAL(18,0),
    IN p_SoratKasr VARCHAR(50),
    IN p_MakhrajKasr VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblNerkhEjare SET
    SoratKasr = p_SoratKasr,
    MakhrajKasr = p_MakhrajKasr,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateNerkhGroup$$
CREATE PROCEDURE UpdateNerkhGroup(
    IN p_Id DECIMAL(18,0),
    IN p_Name VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblNerkhGroup SET
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateNerkhGroupActiveDeActive$$
CREATE PROCEDURE UpdateNerkhGroupActiveDeActive(
    IN p_Id DECIMAL(18,0),
    IN p_ActiveDeActive TINYINT(1)
)
BEGIN
  UPDATE tblNerkhGroup SET
    ActiveDeActive = p_ActiveDeActive
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateNerkhKarshenas$$
CREATE PROCEDURE UpdateNerkhKarshenas(
    IN p_Id DECIMAL(18,0),
    IN p_Name DECIMAL(18,4),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblNerkhKarshenas SET
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateOstan$$
CREATE PROCEDURE UpdateOstan(
    IN p_Id DECIMAL(18,0),
    IN p_Name VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblOstan SET
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdatePersons$$
CREATE PROCEDURE UpdatePersons(
    IN p_Id DECIMAL(18,0),
    IN p_Name VARCHAR(50),
    IN p_Family VARCHAR(50),
    IN p_TelNumber1 VARCHAR(20),
    IN p_TelNumber2 VARCHAR(20),
    IN p_FaxNumber VARCHAR(20),
    IN p_Mobil VARCHAR(20),
    IN p_Address VARCHAR(200),
    IN p_Description VARCHAR(300),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblPersons SET
    Name = p_Name,
    Family = p_Family,
    TelNumber1 = p_TelNumber1,
    TelNumber2 = p_TelNumber2,
    FaxNumber = p_FaxNumber,
    Mobil = p_Mobil,
    Address = p_Address,
    Description = p_Description,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateShahr$$
CREATE PROCEDURE UpdateShahr(
    IN p_Id DECIMAL(18,0),
    IN p_IdOstan DECIMAL(18,0),
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblShahr SET
    IdOstan = p_IdOstan,
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateShobe$$
CREATE PROCEDURE UpdateShobe(
    IN p_Id DECIMAL(18,0),
    IN p_IdBank DECIMAL(18,0),
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblShobe SET
    IdBank = p_IdBank,
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateStreet$$
CREATE PROCEDURE UpdateStreet(
    IN p_Id DECIMAL(18,0),
    IN p_IdBolvar DECIMAL(18,0),
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblStreet SET
    IdBolvar = p_IdBolvar,
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateTypeKarbari$$
CREATE PROCEDURE UpdateTypeKarbari(
    IN p_Id DECIMAL(18,0),
    IN p_Name VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblTypeKarbari SET
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteBank$$
CREATE PROCEDURE DeleteBank(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblBank WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteBolvar$$
CREATE PROCEDURE DeleteBolvar(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblBolvar WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteCashier$$
CREATE PROCEDURE DeleteCashier(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblCashier WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteFacility$$
CREATE PROCEDURE DeleteFacility(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblFacility WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteFacilityDetails$$
CREATE PROCEDURE DeleteFacilityDetails(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblFacilityDetails WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteKarshenas$$
CREATE PROCEDURE DeleteKarshenas(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblKarshenas WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteMantaghe$$
CREATE PROCEDURE DeleteMantaghe(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblMantaghe WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteMelkType$$
CREATE PROCEDURE DeleteMelkType(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblMelkType WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteNerkh$$
CREATE PROCEDURE DeleteNerkh(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblNerkh WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteNerkhGroup$$
CREATE PROCEDURE DeleteNerkhGroup(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblNerkhGroup WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeletePersons$$
CREATE PROCEDURE DeletePersons(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblPersons WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteShahr$$
CREATE PROCEDURE DeleteShahr(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblShahr WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteShobe$$
CREATE PROCEDURE DeleteShobe(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblShobe WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteStreet$$
CREATE PROCEDURE DeleteStreet(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblStreet WHERE Id = p_Id;
END$$

-- A working year: Id is the Shamsi year (e.g. 1405), StartDay/EndDay its first and last day.
DROP PROCEDURE IF EXISTS InsertSal$$
CREATE PROCEDURE InsertSal(
    IN p_Id VARCHAR(50),
    IN p_StartDay DATETIME,
    IN p_EndDay DATETIME,
    IN p_IsActive TINYINT(1)
)
BEGIN
  INSERT INTO tblSal (Id, StartDay, EndDay, IsActive) VALUES (p_Id, p_StartDay, p_EndDay, p_IsActive);
END$$

-- Renames year PerId to NewId and sets its days and its active flag.
DROP PROCEDURE IF EXISTS UpdateSal$$
CREATE PROCEDURE UpdateSal(
    IN p_NewId VARCHAR(50),
    IN p_PerId VARCHAR(50),
    IN p_StartDay DATETIME,
    IN p_EndDay DATETIME,
    IN p_IsActive TINYINT(1)
)
BEGIN
  UPDATE tblSal SET Id = p_NewId, StartDay = p_StartDay, EndDay = p_EndDay, IsActive = p_IsActive WHERE Id = p_PerId;
END$$

-- The commission-rate form is open (FlagForNerkh = 1) by UserEditorForNerkh; the form clears it on closing.
DROP PROCEDURE IF EXISTS UpdateUserEditorForNerkh$$
CREATE PROCEDURE UpdateUserEditorForNerkh(
    IN p_FlagForNerkh TINYINT(1),
    IN p_UserEditorForNerkh VARCHAR(50)
)
BEGIN
  UPDATE tblSetting SET FlagForNerkh = p_FlagForNerkh, UserEditorForNerkh = p_UserEditorForNerkh WHERE Id = 1;
END$$

-- Records the user who has the final-date form open (NULL: no one).
DROP PROCEDURE IF EXISTS UpdateUserEditorForDateGheti$$
CREATE PROCEDURE UpdateUserEditorForDateGheti(
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblDateGhati SET UserEditor = p_UserEditor WHERE Id = 1;
END$$

-- ======================================== listings and requests

DROP PROCEDURE IF EXISTS InsertFacilityHome$$
CREATE PROCEDURE InsertFacilityHome(
    IN p_Address VARCHAR(200),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdStreet DECIMAL(18,0),
    IN p_IdMelkType DECIMAL(18,0),
    IN p_IdTypeKarbari DECIMAL(18,0),
    IN p_IdJahat DECIMAL(18,0),
    IN p_IdNama DECIMAL(18,0),
    IN p_IdHomeStatus DECIMAL(18,0),
    IN p_Estates DECIMAL(18,0),
    IN p_Units DECIMAL(18,0),
    IN p_BedRooms DECIMAL(18,0),
    IN p_OfStates DECIMAL(18,0),
    IN p_OfUnits DECIMAL(18,0),
    IN p_Area DOUBLE,
    IN p_Infrastructure DOUBLE,
    IN p_Basement DOUBLE,
    IN p_Balcony DOUBLE,
    IN p_Eslahi DOUBLE,
    IN p_Density DOUBLE,
    IN p_AgeMelk DECIMAL(18,0),
    IN p_Yard DOUBLE,
    IN p_YardFree DOUBLE,
    IN p_Length DOUBLE,
    IN p_Width DOUBLE,
    IN p_Okaziyon TINYINT(1),
    IN p_Vam DECIMAL(18,0),
    IN p_Sanad VARCHAR(100),
    IN p_Service DOUBLE,
    IN p_Description VARCHAR(200),
    IN p_DateForosh DATETIME,
    IN p_MetrPrice DECIMAL(18,0),
    IN p_MetrMinPrice DECIMAL(18,0),
    IN p_Price DECIMAL(18,0),
    IN p_PriceMin DECIMAL(18,0),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    IN p_IdSaleStatus DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  INSERT INTO tblFacilityHome (Address, IdPersons, IdStreet, IdMelkType, IdTypeKarbari, IdJahat, IdNama, IdHomeStatus, Estates, Units, BedRooms, OfStates, OfUnits, Area, Infrastructure, Basement, Balcony, Eslahi, Density, AgeMelk, Yard, YardFree, Length, Width, Okaziyon, Vam, Sanad, Service, Description, DateForosh, MetrPrice, MetrMinPrice, Price, PriceMin, MDate, SDate, UserName, IdSaleStatus, UserEditor)
  VALUES (p_Address, p_IdPersons, p_IdStreet, p_IdMelkType, p_IdTypeKarbari, p_IdJahat, p_IdNama, p_IdHomeStatus, p_Estates, p_Units, p_BedRooms, p_OfStates, p_OfUnits, p_Area, p_Infrastructure, p_Basement, p_Balcony, p_Eslahi, p_Density, p_AgeMelk, p_Yard, p_YardFree, p_Length, p_Width, p_Okaziyon, p_Vam, p_Sanad, p_Service, p_Description, p_DateForosh, p_MetrPrice, p_MetrMinPrice, p_Price, p_PriceMin, p_MDate, p_SDate, p_UserName, p_IdSaleStatus, p_UserEditor);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertPishForoosh$$
CREATE PROCEDURE InsertPishForoosh(
    IN p_Address VARCHAR(200),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdStreet DECIMAL(18,0),
    IN p_IdMelkType DECIMAL(18,0),
    IN p_IdTypeKarbari DECIMAL(18,0),
    IN p_IdJahat DECIMAL(18,0),
    IN p_IdNama DECIMAL(18,0),
    IN p_IdHomeStatus DECIMAL(18,0),
    IN p_IdSaleStatus DECIMAL(18,0),
    IN p_Estates DECIMAL(18,0),
    IN p_Units DECIMAL(18,0),
    IN p_BedRooms DECIMAL(18,0),
    IN p_OfStates DECIMAL(18,0),
    IN p_OfUnits DECIMAL(18,0),
    IN p_Area DOUBLE,
    IN p_Infrastructure DOUBLE,
    IN p_Basement DOUBLE,
    IN p_Balcony DOUBLE,
    IN p_Eslahi DOUBLE,
    IN p_Density DOUBLE,
    IN p_AgeMelk DECIMAL(18,0),
    IN p_Yard DOUBLE,
    IN p_YardFree DOUBLE,
    IN p_Length DOUBLE,
    IN p_Width DOUBLE,
    IN p_Vam DECIMAL(18,0),
    IN p_Sanad VARCHAR(100),
    IN p_Service DOUBLE,
    IN p_Description VARCHAR(200),
    IN p_DateForosh DATETIME,
    IN p_DateTahvil DATETIME,
    IN p_MetrPrice DECIMAL(18,0),
    IN p_Price DECIMAL(18,0),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  INSERT INTO tblPishForoosh (Address, IdPersons, IdStreet, IdMelkType, IdTypeKarbari, IdJahat, IdNama, IdHomeStatus, IdSaleStatus, Estates, Units, BedRooms, OfStates, OfUnits, Area, Infrastructure, Basement, Balcony, Eslahi, Density, AgeMelk, Yard, YardFree, Length, Width, Vam, Sanad, Service, Description, DateForosh, DateTahvil, MetrPrice, Price, MDate, SDate, UserName, UserEditor)
  VALUES (p_Address, p_IdPersons, p_IdStreet, p_IdMelkType, p_IdTypeKarbari, p_IdJahat, p_IdNama, p_IdHomeStatus, p_IdSaleStatus, p_Estates, p_Units, p_BedRooms, p_OfStates, p_OfUnits, p_Area, p_Infrastructure, p_Basement, p_Balcony, p_Eslahi, p_Density, p_AgeMelk, p_Yard, p_YardFree, p_Length, p_Width, p_Vam, p_Sanad, p_Service, p_Description, p_DateForosh, p_DateTahvil, p_MetrPrice, p_Price, p_MDate, p_SDate, p_UserName, p_UserEditor);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertRahnEjareFacilityHome$$
CREATE PROCEDURE InsertRahnEjareFacilityHome(
    IN p_Address VARCHAR(200),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdStreet DECIMAL(18,0),
    IN p_IdMelkType DECIMAL(18,0),
    IN p_IdTypeKarbari DECIMAL(18,0),
    IN p_IdJahat DECIMAL(18,0),
    IN p_IdNama DECIMAL(18,0),
    IN p_IdHomeStatus DECIMAL(18,0),
    IN p_Estates DECIMAL(18,0),
    IN p_Units DECIMAL(18,0),
    IN p_BedRooms DECIMAL(18,0),
    IN p_OfStates DECIMAL(18,0),
    IN p_OfUnits DECIMAL(18,0),
    IN p_Area DOUBLE,
    IN p_Infrastructure DOUBLE,
    IN p_Basement DOUBLE,
    IN p_Balcony DOUBLE,
    IN p_Eslahi DOUBLE,
    IN p_Density DOUBLE,
    IN p_AgeMelk DECIMAL(18,0),
    IN p_Yard DOUBLE,
    IN p_YardFree DOUBLE,
    IN p_Length DOUBLE,
    IN p_Width DOUBLE,
    IN p_Okaziyon TINYINT(1),
    IN p_Sanad VARCHAR(100),
    IN p_Service DOUBLE,
    IN p_Description VARCHAR(200),
    IN p_DateForosh DATETIME,
    IN p_PriceEjare DECIMAL(18,0),
    IN p_PriceMinEjare DECIMAL(18,0),
    IN p_PriceRahn DECIMAL(18,0),
    IN p_PriceMinRahn DECIMAL(18,0),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    IN p_IdSaleStatus DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  INSERT INTO tblRahnEjareFacilityHome (Address, IdPersons, IdStreet, IdMelkType, IdTypeKarbari, IdJahat, IdNama, IdHomeStatus, Estates, Units, BedRooms, OfStates, OfUnits, Area, Infrastructure, Basement, Balcony, Eslahi, Density, AgeMelk, Yard, YardFree, Length, Width, Okaziyon, Sanad, Service, Description, DateForosh, PriceEjare, PriceMinEjare, PriceRahn, PriceMinRahn, MDate, SDate, UserName, IdSaleStatus, UserEditor)
  VALUES (p_Address, p_IdPersons, p_IdStreet, p_IdMelkType, p_IdTypeKarbari, p_IdJahat, p_IdNama, p_IdHomeStatus, p_Estates, p_Units, p_BedRooms, p_OfStates, p_OfUnits, p_Area, p_Infrastructure, p_Basement, p_Balcony, p_Eslahi, p_Density, p_AgeMelk, p_Yard, p_YardFree, p_Length, p_Width, p_Okaziyon, p_Sanad, p_Service, p_Description, p_DateForosh, p_PriceEjare, p_PriceMinEjare, p_PriceRahn, p_PriceMinRahn, p_MDate, p_SDate, p_UserName, p_IdSaleStatus, p_UserEditor);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertKharidFacilityHome$$
CREATE PROCEDURE InsertKharidFacilityHome(
    IN p_IdSaleStatus DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_InfrastructureMin DOUBLE,
    IN p_InfrastructureMax DOUBLE,
    IN p_BedRooms DECIMAL(18,0),
    IN p_PriceMin DECIMAL(18,0),
    IN p_PriceMax DECIMAL(18,0),
    IN p_DateKharid DATETIME,
    IN p_Description VARCHAR(200),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  INSERT INTO tblKharidFacilityHome (IdSaleStatus, IdPersons, InfrastructureMin, InfrastructureMax, BedRooms, PriceMin, PriceMax, DateKharid, Description, MDate, SDate, UserName, UserEditor)
  VALUES (p_IdSaleStatus, p_IdPersons, p_InfrastructureMin, p_InfrastructureMax, p_BedRooms, p_PriceMin, p_PriceMax, p_DateKharid, p_Description, p_MDate, p_SDate, p_UserName, p_UserEditor);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertRahnEjareForOrderFacilityHome$$
CREATE PROCEDURE InsertRahnEjareForOrderFacilityHome(
    IN p_IdSaleStatus DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_Infrastructure DOUBLE,
    IN p_BedRooms DECIMAL(18,0),
    IN p_PriceEjareMin DECIMAL(18,0),
    IN p_PriceEjareMax DECIMAL(18,0),
    IN p_PriceRahnMin DECIMAL(18,0),
    IN p_PriceRahnMax DECIMAL(18,0),
    IN p_DateRahnEjare DATETIME,
    IN p_Description VARCHAR(200),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  INSERT INTO tblRahnEjareForOrderFacilityHome (IdSaleStatus, IdPersons, Infrastructure, BedRooms, PriceEjareMin, PriceEjareMax, PriceRahnMin, PriceRahnMax, DateRahnEjare, Description, MDate, SDate, UserName, UserEditor)
  VALUES (p_IdSaleStatus, p_IdPersons, p_Infrastructure, p_BedRooms, p_PriceEjareMin, p_PriceEjareMax, p_PriceRahnMin, p_PriceRahnMax, p_DateRahnEjare, p_Description, p_MDate, p_SDate, p_UserName, p_UserEditor);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertPhone$$
CREATE PROCEDURE InsertPhone(
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdStreet DECIMAL(18,0),
    IN p_TelNumber VARCHAR(20),
    IN p_Description VARCHAR(200),
    IN p_DateOperation DATETIME,
    IN p_PriceMin DECIMAL(18,0),
    IN p_PriceMax DECIMAL(18,0),
    IN p_IdSaleStatus DECIMAL(18,0),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  INSERT INTO tblPhone (IdPersons, IdStreet, TelNumber, Description, DateOperation, PriceMin, PriceMax, IdSaleStatus, MDate, SDate, UserName, UserEditor)
  VALUES (p_IdPersons, p_IdStreet, p_TelNumber, p_Description, p_DateOperation, p_PriceMin, p_PriceMax, p_IdSaleStatus, p_MDate, p_SDate, p_UserName, p_UserEditor);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertSarGhofli$$
CREATE PROCEDURE InsertSarGhofli(
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdStreet DECIMAL(18,0),
    IN p_Address VARCHAR(200),
    IN p_Area DOUBLE,
    IN p_Description VARCHAR(200),
    IN p_DateOperation DATETIME,
    IN p_PriceMin DECIMAL(18,0),
    IN p_PriceMax DECIMAL(18,0),
    IN p_IdSaleStatus DECIMAL(18,0),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  INSERT INTO tblSarGhofli (IdPersons, IdStreet, Address, Area, Description, DateOperation, PriceMin, PriceMax, IdSaleStatus, MDate, SDate, UserName, UserEditor)
  VALUES (p_IdPersons, p_IdStreet, p_Address, p_Area, p_Description, p_DateOperation, p_PriceMin, p_PriceMax, p_IdSaleStatus, p_MDate, p_SDate, p_UserName, p_UserEditor);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertVam$$
CREATE PROCEDURE InsertVam(
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdShobe DECIMAL(18,0),
    IN p_PriceVam DECIMAL(18,0),
    IN p_PriceGhest DECIMAL(18,0),
    IN p_KolMahGhest DECIMAL(18,0),
    IN p_TypeVam DECIMAL(18,0),
    IN p_Description VARCHAR(200),
    IN p_DateOperation DATETIME,
    IN p_PriceMin DECIMAL(18,0),
    IN p_PriceMax DECIMAL(18,0),
    IN p_IdSaleStatus DECIMAL(18,0),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  INSERT INTO tblVam (IdPersons, IdShobe, PriceVam, PriceGhest, KolMahGhest, TypeVam, Description, DateOperation, PriceMin, PriceMax, IdSaleStatus, MDate, SDate, UserName, UserEditor)
  VALUES (p_IdPersons, p_IdShobe, p_PriceVam, p_PriceGhest, p_KolMahGhest, p_TypeVam, p_Description, p_DateOperation, p_PriceMin, p_PriceMax, p_IdSaleStatus, p_MDate, p_SDate, p_UserName, p_UserEditor);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertKharidPhone$$
CREATE PROCEDURE InsertKharidPhone(
    IN p_IdPersons DECIMAL(18,0),
    IN p_Description VARCHAR(200),
    IN p_DateOperation DATETIME,
    IN p_PriceMin DECIMAL(18,0),
    IN p_PriceMax DECIMAL(18,0),
    IN p_IdSaleStatus DECIMAL(18,0),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  INSERT INTO tblKharidPhone (IdPersons, Description, DateOperation, PriceMin, PriceMax, IdSaleStatus, MDate, SDate, UserName, UserEditor)
  VALUES (p_IdPersons, p_Description, p_DateOperation, p_PriceMin, p_PriceMax, p_IdSaleStatus, p_MDate, p_SDate, p_UserName, p_UserEditor);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertKharidSarGhofli$$
CREATE PROCEDURE InsertKharidSarGhofli(
    IN p_IdPersons DECIMAL(18,0),
    IN p_DateOperation DATETIME,
    IN p_AreaMin DOUBLE,
    IN p_AreaMax DOUBLE,
    IN p_Description VARCHAR(200),
    IN p_PriceMin DECIMAL(18,0),
    IN p_PriceMax DECIMAL(18,0),
    IN p_IdSaleStatus DECIMAL(18,0),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  INSERT INTO tblKharidSarGhofli (IdPersons, DateOperation, AreaMin, AreaMax, Description, PriceMin, PriceMax, IdSaleStatus, MDate, SDate, UserName, UserEditor)
  VALUES (p_IdPersons, p_DateOperation, p_AreaMin, p_AreaMax, p_Description, p_PriceMin, p_PriceMax, p_IdSaleStatus, p_MDate, p_SDate, p_UserName, p_UserEditor);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertKharidVam$$
CREATE PROCEDURE InsertKharidVam(
    IN p_IdPersons DECIMAL(18,0),
    IN p_PriceMin DECIMAL(18,0),
    IN p_PriceMax DECIMAL(18,0),
    IN p_PriceVamMin DECIMAL(18,0),
    IN p_PriceVamMax DECIMAL(18,0),
    IN p_Description VARCHAR(200),
    IN p_DateOperation DATETIME,
    IN p_IdSaleStatus DECIMAL(18,0),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  INSERT INTO tblKharidVam (IdPersons, PriceMin, PriceMax, PriceVamMin, PriceVamMax, Description, DateOperation, IdSaleStatus, MDate, SDate, UserName, UserEditor)
  VALUES (p_IdPersons, p_PriceMin, p_PriceMax, p_PriceVamMin, p_PriceVamMax, p_Description, p_DateOperation, p_IdSaleStatus, p_MDate, p_SDate, p_UserName, p_UserEditor);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertForoshHome$$
CREATE PROCEDURE InsertForoshHome(
    IN p_IdFacilityHome DECIMAL(18,0),
    IN p_IdFacility DECIMAL(18,0),
    IN p_IdFacilityDetails DECIMAL(18,0)
)
BEGIN
  INSERT INTO tblForoshHome (IdFacilityHome, IdFacility, IdFacilityDetails)
  VALUES (p_IdFacilityHome, p_IdFacility, p_IdFacilityDetails);
END$$

DROP PROCEDURE IF EXISTS InsertKharidHome$$
CREATE PROCEDURE InsertKharidHome(
    IN p_IdKharidFacilityHome DECIMAL(18,0),
    IN p_IdFacility DECIMAL(18,0),
    IN p_IdFacilityDetails DECIMAL(18,0)
)
BEGIN
  INSERT INTO tblKharidHome (IdKharidFacilityHome, IdFacility, IdFacilityDetails)
  VALUES (p_IdKharidFacilityHome, p_IdFacility, p_IdFacilityDetails);
END$$

DROP PROCEDURE IF EXISTS InsertRahnEjareHome$$
CREATE PROCEDURE InsertRahnEjareHome(
    IN p_IdRahnEjareFacilityHome DECIMAL(18,0),
    IN p_IdFacility DECIMAL(18,0),
    IN p_IdFacilityDetails DECIMAL(18,0)
)
BEGIN
  INSERT INTO tblRahnEjareHome (IdRahnEjareFacilityHome, IdFacility, IdFacilityDetails)
  VALUES (p_IdRahnEjareFacilityHome, p_IdFacility, p_IdFacilityDetails);
END$$

DROP PROCEDURE IF EXISTS InsertRahnEjareForOrderHome$$
CREATE PROCEDURE InsertRahnEjareForOrderHome(
    IN p_IdRahnEjareForOrderFacilityHome DECIMAL(18,0),
    IN p_IdFacility DECIMAL(18,0),
    IN p_IdFacilityDetails DECIMAL(18,0)
)
BEGIN
  INSERT INTO tblRahnEjareForOrderHome (IdRahnEjareForOrderFacilityHome, IdFacility, IdFacilityDetails)
  VALUES (p_IdRahnEjareForOrderFacilityHome, p_IdFacility, p_IdFacilityDetails);
END$$

DROP PROCEDURE IF EXISTS InsertPishForooshFacility$$
CREATE PROCEDURE InsertPishForooshFacility(
    IN p_IdPishForoosh DECIMAL(18,0),
    IN p_IdFacility DECIMAL(18,0),
    IN p_IdFacilityDetails DECIMAL(18,0)
)
BEGIN
  INSERT INTO tblPishForooshFacility (IdPishForoosh, IdFacility, IdFacilityDetails)
  VALUES (p_IdPishForoosh, p_IdFacility, p_IdFacilityDetails);
END$$

DROP PROCEDURE IF EXISTS InsertPishForooshConditions$$
CREATE PROCEDURE InsertPishForooshConditions(
    IN p_IdPishForoosh DECIMAL(18,0),
    IN p_DateStep DATETIME,
    IN p_PriceStep DECIMAL(18,0),
    IN p_IncreaseStep VARCHAR(200)
)
BEGIN
  INSERT INTO tblPishForooshConditions (IdPishForoosh, DateStep, PriceStep, IncreaseStep)
  VALUES (p_IdPishForoosh, p_DateStep, p_PriceStep, IFNULL(p_IncreaseStep, ''));
END$$

DROP PROCEDURE IF EXISTS InsertSabteChangeMelkConditions$$
CREATE PROCEDURE InsertSabteChangeMelkConditions(
    IN p_IdSabteChangeMelk DECIMAL(18,0),
    IN p_DateStep DATETIME,
    IN p_PriceStep DECIMAL(18,0),
    IN p_Descriptions VARCHAR(200)
)
BEGIN
  INSERT INTO tblSabteChangeMelkConditions (IdSabteChangeMelk, DateStep, PriceStep, Descriptions)
  VALUES (p_IdSabteChangeMelk, p_DateStep, p_PriceStep, IFNULL(p_Descriptions, ''));
END$$

DROP PROCEDURE IF EXISTS InsertMantagheForKharid$$
CREATE PROCEDURE InsertMantagheForKharid(
    IN p_IdKharidFacilityHome DECIMAL(18,0),
    IN p_IdStreet DECIMAL(18,0)
)
BEGIN
  INSERT INTO tblMantagheForKharid (IdKharidFacilityHome, IdStreet)
  VALUES (p_IdKharidFacilityHome, p_IdStreet);
END$$

DROP PROCEDURE IF EXISTS InsertMantagheForKharidPhone$$
CREATE PROCEDURE InsertMantagheForKharidPhone(
    IN p_IdKharidPhone DECIMAL(18,0),
    IN p_IdStreet DECIMAL(18,0)
)
BEGIN
  INSERT INTO tblMantagheForKharidPhone (IdKharidPhone, IdStreet)
  VALUES (p_IdKharidPhone, p_IdStreet);
END$$

DROP PROCEDURE IF EXISTS InsertMantagheForKharidSarGhofli$$
CREATE PROCEDURE InsertMantagheForKharidSarGhofli(
    IN p_IdKharidSarGhofli DECIMAL(18,0),
    IN p_IdStreet DECIMAL(18,0)
)
BEGIN
  INSERT INTO tblMantagheForKharidSarGhofli (IdKharidSarGhofli, IdStreet)
  VALUES (p_IdKharidSarGhofli, p_IdStreet);
END$$

DROP PROCEDURE IF EXISTS InsertMantagheForRahnEjareForOrder$$
CREATE PROCEDURE InsertMantagheForRahnEjareForOrder(
    IN p_IdRahnEjareForOrderFacilityHome DECIMAL(18,0),
    IN p_IdStreet DECIMAL(18,0)
)
BEGIN
  INSERT INTO tblMantagheForRahnEjareForOrder (IdRahnEjareForOrderFacilityHome, IdStreet)
  VALUES (p_IdRahnEjareForOrderFacilityHome, p_IdStreet);
END$$

DROP PROCEDURE IF EXISTS InsertMelkTypeForKharid$$
CREATE PROCEDURE InsertMelkTypeForKharid(
    IN p_IdKharidFacilityHome DECIMAL(18,0),
    IN p_IdMelkType DECIMAL(18,0)
)
BEGIN
  INSERT INTO tblMelkTypeForKharid (IdKharidFacilityHome, IdMelkType)
  VALUES (p_IdKharidFacilityHome, p_IdMelkType);
END$$

DROP PROCEDURE IF EXISTS InsertMelkTypeForRahnEjareForOrder$$
CREATE PROCEDURE InsertMelkTypeForRahnEjareForOrder(
    IN p_IdRahnEjareForOrderFacilityHome DECIMAL(18,0),
    IN p_IdMelkType DECIMAL(18,0)
)
BEGIN
  INSERT INTO tblMelkTypeForRahnEjareForOrder (IdRahnEjareForOrderFacilityHome, IdMelkType)
  VALUES (p_IdRahnEjareForOrderFacilityHome, p_IdMelkType);
END$$

DROP PROCEDURE IF EXISTS InsertImageVideo$$
CREATE PROCEDURE InsertImageVideo(
    IN p_IdFacilityHome DECIMAL(18,0),
    IN p_Pic LONGBLOB,
    IN p_FSize VARCHAR(50),
    IN p_FileType VARCHAR(10),
    IN p_MCDate DATETIME,
    IN p_Description VARCHAR(500),
    IN p_Name VARCHAR(255),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblImageVideo (IdFacilityHome, Pic, FSize, FileType, MCDate, Description, Name, MDate, SDate, UserName)
  VALUES (p_IdFacilityHome, p_Pic, p_FSize, p_FileType, p_MCDate, p_Description, p_Name, p_MDate, p_SDate, p_UserName);
END$$

DROP PROCEDURE IF EXISTS InsertImageVideoPishForoosh$$
CREATE PROCEDURE InsertImageVideoPishForoosh(
    IN p_IdPishForoosh DECIMAL(18,0),
    IN p_Pic LONGBLOB,
    IN p_FSize VARCHAR(50),
    IN p_FileType VARCHAR(10),
    IN p_MCDate DATETIME,
    IN p_Description VARCHAR(500),
    IN p_Name VARCHAR(255),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblImageVideoPishForoosh (IdPishForoosh, Pic, FSize, FileType, MCDate, Description, Name, MDate, SDate, UserName)
  VALUES (p_IdPishForoosh, p_Pic, p_FSize, p_FileType, p_MCDate, p_Description, p_Name, p_MDate, p_SDate, p_UserName);
END$$

DROP PROCEDURE IF EXISTS InsertImageVideoRahnEjare$$
CREATE PROCEDURE InsertImageVideoRahnEjare(
    IN p_IdRahnEjareFacilityHome DECIMAL(18,0),
    IN p_Pic LONGBLOB,
    IN p_FSize VARCHAR(50),
    IN p_FileType VARCHAR(10),
    IN p_MCDate DATETIME,
    IN p_Description VARCHAR(500),
    IN p_Name VARCHAR(255),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblImageVideoRahnEjare (IdRahnEjareFacilityHome, Pic, FSize, FileType, MCDate, Description, Name, MDate, SDate, UserName)
  VALUES (p_IdRahnEjareFacilityHome, p_Pic, p_FSize, p_FileType, p_MCDate, p_Description, p_Name, p_MDate, p_SDate, p_UserName);
END$$

DROP PROCEDURE IF EXISTS UpdateKharidFacilityHome$$
CREATE PROCEDURE UpdateKharidFacilityHome(
    IN p_Id DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_BedRooms DECIMAL(18,0),
    IN p_InfrastructureMin DOUBLE,
    IN p_InfrastructureMax DOUBLE,
    IN p_Description VARCHAR(200),
    IN p_DateKharid DATETIME,
    IN p_PriceMin DECIMAL(18,0),
    IN p_PriceMax DECIMAL(18,0),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblKharidFacilityHome SET
    IdPersons = p_IdPersons,
    BedRooms = p_BedRooms,
    InfrastructureMin = p_InfrastructureMin,
    InfrastructureMax = p_InfrastructureMax,
    Description = p_Description,
    DateKharid = p_DateKharid,
    PriceMin = p_PriceMin,
    PriceMax = p_PriceMax,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateRahnEjareForOrderFacilityHome$$
CREATE PROCEDURE UpdateRahnEjareForOrderFacilityHome(
    IN p_Id DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_BedRooms DECIMAL(18,0),
    IN p_Infrastructure DOUBLE,
    IN p_Description VARCHAR(200),
    IN p_DateRahnEjare DATETIME,
    IN p_PriceEjareMin DECIMAL(18,0),
    IN p_PriceEjareMax DECIMAL(18,0),
    IN p_PriceRahnMin DECIMAL(18,0),
    IN p_PriceRahnMax DECIMAL(18,0),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblRahnEjareForOrderFacilityHome SET
    IdPersons = p_IdPersons,
    BedRooms = p_BedRooms,
    Infrastructure = p_Infrastructure,
    Description = p_Description,
    DateRahnEjare = p_DateRahnEjare,
    PriceEjareMin = p_PriceEjareMin,
    PriceEjareMax = p_PriceEjareMax,
    PriceRahnMin = p_PriceRahnMin,
    PriceRahnMax = p_PriceRahnMax,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteFacilityHome$$
CREATE PROCEDURE DeleteFacilityHome(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblForoshHome WHERE IdFacilityHome = p_Id;
  DELETE FROM tblImageVideo WHERE IdFacilityHome = p_Id;
  DELETE FROM tblFacilityHome WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeletePishForoosh$$
CREATE PROCEDURE DeletePishForoosh(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblPishForooshFacility WHERE IdPishForoosh = p_Id;
  DELETE FROM tblPishForooshConditions WHERE IdPishForoosh = p_Id;
  DELETE FROM tblImageVideoPishForoosh WHERE IdPishForoosh = p_Id;
  DELETE FROM tblPishForoosh WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteRahnEjareFacilityHome$$
CREATE PROCEDURE DeleteRahnEjareFacilityHome(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblRahnEjareHome WHERE IdRahnEjareFacilityHome = p_Id;
  DELETE FROM tblImageVideoRahnEjare WHERE IdRahnEjareFacilityHome = p_Id;
  DELETE FROM tblRahnEjareFacilityHome WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteKharidFacilityHome$$
CREATE PROCEDURE DeleteKharidFacilityHome(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblKharidHome WHERE IdKharidFacilityHome = p_Id;
  DELETE FROM tblMantagheForKharid WHERE IdKharidFacilityHome = p_Id;
  DELETE FROM tblMelkTypeForKharid WHERE IdKharidFacilityHome = p_Id;
  DELETE FROM tblKharidFacilityHome WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteRahnEjareForOrderFacilityHome$$
CREATE PROCEDURE DeleteRahnEjareForOrderFacilityHome(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblRahnEjareForOrderHome WHERE IdRahnEjareForOrderFacilityHome = p_Id;
  DELETE FROM tblMantagheForRahnEjareForOrder WHERE IdRahnEjareForOrderFacilityHome = p_Id;
  DELETE FROM tblMelkTypeForRahnEjareForOrder WHERE IdRahnEjareForOrderFacilityHome = p_Id;
  DELETE FROM tblRahnEjareForOrderFacilityHome WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeletePhone$$
CREATE PROCEDURE DeletePhone(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblPhone WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteSarGhofli$$
CREATE PROCEDURE DeleteSarGhofli(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblSarGhofli WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteVam$$
CREATE PROCEDURE DeleteVam(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblVam WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteKharidPhone$$
CREATE PROCEDURE DeleteKharidPhone(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblMantagheForKharidPhone WHERE IdKharidPhone = p_Id;
  DELETE FROM tblKharidPhone WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteKharidSarGhofli$$
CREATE PROCEDURE DeleteKharidSarGhofli(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblMantagheForKharidSarGhofli WHERE IdKharidSarGhofli = p_Id;
  DELETE FROM tblKharidSarGhofli WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteKharidVam$$
CREATE PROCEDURE DeleteKharidVam(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblKharidVam WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteKharidHome$$
CREATE PROCEDURE DeleteKharidHome(
    IN p_IdKharidFacilityHome DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblKharidHome WHERE IdKharidFacilityHome = p_IdKharidFacilityHome;
END$$

DROP PROCEDURE IF EXISTS DeleteMantagheForKharid$$
CREATE PROCEDURE DeleteMantagheForKharid(
    IN p_IdKharidFacilityHome DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblMantagheForKharid WHERE IdKharidFacilityHome = p_IdKharidFacilityHome;
END$$

DROP PROCEDURE IF EXISTS DeleteMelkTypeForKharid$$
CREATE PROCEDURE DeleteMelkTypeForKharid(
    IN p_IdKharidFacilityHome DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblMelkTypeForKharid WHERE IdKharidFacilityHome = p_IdKharidFacilityHome;
END$$

DROP PROCEDURE IF EXISTS DeleteRahnEjareForOrderHome$$
CREATE PROCEDURE DeleteRahnEjareForOrderHome(
    IN p_IdRahnEjareForOrderFacilityHome DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblRahnEjareForOrderHome WHERE IdRahnEjareForOrderFacilityHome = p_IdRahnEjareForOrderFacilityHome;
END$$

DROP PROCEDURE IF EXISTS DeleteMantagheForRahnEjareForOrder$$
CREATE PROCEDURE DeleteMantagheForRahnEjareForOrder(
    IN p_IdRahnEjareForOrderFacilityHome DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblMantagheForRahnEjareForOrder WHERE IdRahnEjareForOrderFacilityHome = p_IdRahnEjareForOrderFacilityHome;
END$$

DROP PROCEDURE IF EXISTS DeleteMelkTypeForRahnEjareForOrder$$
CREATE PROCEDURE DeleteMelkTypeForRahnEjareForOrder(
    IN p_IdRahnEjareForOrderFacilityHome DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblMelkTypeForRahnEjareForOrder WHERE IdRahnEjareForOrderFacilityHome = p_IdRahnEjareForOrderFacilityHome;
END$$

-- ======================================== one editor at a time: UserEditor holds the user who has the row open, NULL when no one

DROP PROCEDURE IF EXISTS UpdateUserEditorForFacilityHome$$
CREATE PROCEDURE UpdateUserEditorForFacilityHome(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblFacilityHome SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForKharidFacilityHome$$
CREATE PROCEDURE UpdateUserEditorForKharidFacilityHome(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblKharidFacilityHome SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForKharidPhone$$
CREATE PROCEDURE UpdateUserEditorForKharidPhone(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblKharidPhone SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForKharidSarGhofli$$
CREATE PROCEDURE UpdateUserEditorForKharidSarGhofli(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblKharidSarGhofli SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForKharidVam$$
CREATE PROCEDURE UpdateUserEditorForKharidVam(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblKharidVam SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForPhone$$
CREATE PROCEDURE UpdateUserEditorForPhone(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblPhone SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForPishForoosh$$
CREATE PROCEDURE UpdateUserEditorForPishForoosh(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblPishForoosh SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForRahnEjare$$
CREATE PROCEDURE UpdateUserEditorForRahnEjare(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblRahnEjareFacilityHome SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForRahnEjareForOrderFacilityHome$$
CREATE PROCEDURE UpdateUserEditorForRahnEjareForOrderFacilityHome(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblRahnEjareForOrderFacilityHome SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForSabteMelk$$
CREATE PROCEDURE UpdateUserEditorForSabteMelk(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblSabteMelk SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForSabtePhone$$
CREATE PROCEDURE UpdateUserEditorForSabtePhone(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblSabtePhone SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForSabtePishForoosh$$
CREATE PROCEDURE UpdateUserEditorForSabtePishForoosh(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblSabtePishForoosh SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForSabteRahNEjare$$
CREATE PROCEDURE UpdateUserEditorForSabteRahNEjare(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblSabteRahnEjare SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForSabteSarGhofli$$
CREATE PROCEDURE UpdateUserEditorForSabteSarGhofli(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblSabteSarGhofli SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForSabteVam$$
CREATE PROCEDURE UpdateUserEditorForSabteVam(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblSabteVam SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForSarGhofli$$
CREATE PROCEDURE UpdateUserEditorForSarGhofli(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblSarGhofli SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateUserEditorForVam$$
CREATE PROCEDURE UpdateUserEditorForVam(
    IN p_Id DECIMAL(18,0),
    IN p_UserEditor VARCHAR(50)
)
BEGIN
  UPDATE tblVam SET UserEditor = p_UserEditor WHERE Id = p_Id;
END$$

-- ======================================== cash vouchers

DROP PROCEDURE IF EXISTS DeleteDaryaftEjare$$
CREATE PROCEDURE DeleteDaryaftEjare(
    IN p_IdSanad DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad;
  DELETE FROM tblSanad WHERE Id = p_IdSanad;
END$$

DROP PROCEDURE IF EXISTS DeleteDaryaftKomisiyoun$$
CREATE PROCEDURE DeleteDaryaftKomisiyoun(
    IN p_IdSanad DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad;
  DELETE FROM tblSanad WHERE Id = p_IdSanad;
END$$

DROP PROCEDURE IF EXISTS DeleteJabejaeaSandogh$$
CREATE PROCEDURE DeleteJabejaeaSandogh(
    IN p_IdSanad DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad;
  DELETE FROM tblSanad WHERE Id = p_IdSanad;
END$$

DROP PROCEDURE IF EXISTS DeletePardakhtEjare$$
CREATE PROCEDURE DeletePardakhtEjare(
    IN p_IdSanad DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad;
  DELETE FROM tblSanad WHERE Id = p_IdSanad;
END$$

DROP PROCEDURE IF EXISTS DeletePardakhtKarshenas$$
CREATE PROCEDURE DeletePardakhtKarshenas(
    IN p_IdSanad DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad;
  DELETE FROM tblSanad WHERE Id = p_IdSanad;
END$$

-- ======================================== accounting helpers (called by the procedures below, not by the program)
-- One voucher row. p_Kind names the deal the row comes from (Melk, ChangeMelk, Phone, Vam, SarGhofli, PishForoosh, RahnEjare).
DROP PROCEDURE IF EXISTS SanadAddRow$$
CREATE PROCEDURE SanadAddRow(
    IN p_IdSanad BIGINT, IN p_IdKol BIGINT, IN p_IdMoein BIGINT, IN p_Bedehkar DECIMAL(18,0), IN p_Bestankar DECIMAL(18,0),
    IN p_Description VARCHAR(200), IN p_IdPersons BIGINT, IN p_IdKarshenas BIGINT, IN p_IdCashier BIGINT, IN p_IdHazine BIGINT,
    IN p_Kind VARCHAR(20), IN p_IdDeal BIGINT, IN p_IdForoshande BIGINT, IN p_IdKharidar BIGINT
)
BEGIN
  IF IFNULL(p_Bedehkar,0) <> 0 OR IFNULL(p_Bestankar,0) <> 0 THEN
    INSERT INTO tblSanadDetails (IdSanad, IdKol, IdMoein, Bedehkar, Bestankar, Description, IdPersons, IdKarshenas, IdCashier, IdHazine,
      IdSabteMelk, IdSabteChangeMelk, IdSabtePhone, IdSabteVam, IdSabteSarGhofli, IdSabtePishForoosh, IdSabteRahnEjare,
      IdPersonForoshandeMoein, IdPersonKharidarMoein)
    VALUES (p_IdSanad, p_IdKol, p_IdMoein, IFNULL(p_Bedehkar,0), IFNULL(p_Bestankar,0), p_Description, p_IdPersons, p_IdKarshenas, p_IdCashier, p_IdHazine,
      IF(p_Kind='Melk',p_IdDeal,NULL), IF(p_Kind='ChangeMelk',p_IdDeal,NULL), IF(p_Kind='Phone',p_IdDeal,NULL), IF(p_Kind='Vam',p_IdDeal,NULL),
      IF(p_Kind='SarGhofli',p_IdDeal,NULL), IF(p_Kind='PishForoosh',p_IdDeal,NULL), IF(p_Kind='RahnEjare',p_IdDeal,NULL),
      p_IdForoshande, p_IdKharidar);
  END IF;
END$$

-- An expert's share of a deal: an expense booked against the expert (Kol 103, debit) and the
-- amount owed to the expert (Kol 102, credit).
DROP PROCEDURE IF EXISTS SanadAddKarshenas$$
CREATE PROCEDURE SanadAddKarshenas(
    IN p_IdSanad BIGINT, IN p_Kind VARCHAR(20), IN p_IdDeal BIGINT, IN p_IdForoshande BIGINT, IN p_IdKharidar BIGINT,
    IN p_IdKarshenas BIGINT, IN p_Price DECIMAL(18,0), IN p_DescriptionBed VARCHAR(200), IN p_DescriptionBes VARCHAR(200)
)
BEGIN
  IF p_IdKarshenas IS NOT NULL AND IFNULL(p_Price,0) <> 0 THEN
    CALL SanadAddRow(p_IdSanad, 103, NULL, p_Price, 0, p_DescriptionBed, NULL, p_IdKarshenas, NULL, NULL, p_Kind, p_IdDeal, p_IdForoshande, p_IdKharidar);
    CALL SanadAddRow(p_IdSanad, 102, NULL, 0, p_Price, p_DescriptionBes, NULL, p_IdKarshenas, NULL, NULL, p_Kind, p_IdDeal, p_IdForoshande, p_IdKharidar);
  END IF;
END$$

-- The rows of a deal's voucher: each party owes its commission (Kol 101, debit) against income
-- (Kol 105: Moein 1 from the seller/owner, Moein 2 from the buyer/tenant); the main expert's share.
DROP PROCEDURE IF EXISTS SanadAddDeal$$
CREATE PROCEDURE SanadAddDeal(
    IN p_IdSanad BIGINT, IN p_Kind VARCHAR(20), IN p_IdDeal BIGINT, IN p_IdForoshande BIGINT, IN p_IdKharidar BIGINT,
    IN p_PriceForoshande DECIMAL(18,0), IN p_PriceKharidar DECIMAL(18,0), IN p_IdKarshenas BIGINT, IN p_PriceKarshenas DECIMAL(18,0),
    IN p_Description1 VARCHAR(200), IN p_Description2 VARCHAR(200), IN p_Description3 VARCHAR(200), IN p_Description4 VARCHAR(200),
    IN p_Description5 VARCHAR(200)
)
BEGIN
  CALL SanadAddRow(p_IdSanad, 101, NULL, p_PriceForoshande, 0, p_Description1, p_IdForoshande, NULL, NULL, NULL, p_Kind, p_IdDeal, p_IdForoshande, p_IdKharidar);
  CALL SanadAddRow(p_IdSanad, 105, 1, 0, p_PriceForoshande, p_Description5, NULL, NULL, NULL, NULL, p_Kind, p_IdDeal, p_IdForoshande, p_IdKharidar);
  CALL SanadAddRow(p_IdSanad, 101, NULL, p_PriceKharidar, 0, p_Description2, p_IdKharidar, NULL, NULL, NULL, p_Kind, p_IdDeal, p_IdForoshande, p_IdKharidar);
  CALL SanadAddRow(p_IdSanad, 105, 2, 0, p_PriceKharidar, p_Description5, NULL, NULL, NULL, NULL, p_Kind, p_IdDeal, p_IdForoshande, p_IdKharidar);
  CALL SanadAddKarshenas(p_IdSanad, p_Kind, p_IdDeal, p_IdForoshande, p_IdKharidar, p_IdKarshenas, p_PriceKarshenas, p_Description3, p_Description4);
END$$

-- ======================================== deals: the deal row, its voucher (tblSanad / tblSanadDetails), the listing closed (its IdSaleStatus moves from the open status to the closed one, see tblSaleStatus)
-- and the buyer's open requests closed; extra experts come as @IdKarshenas2.. @IdKarshenas6 (and the other numbered parameters).

DROP PROCEDURE IF EXISTS InsertSabteMelk$$
CREATE PROCEDURE InsertSabteMelk(
    IN p_IdFacilityHome DECIMAL(18,0),
    IN p_IdPersonsForoshande DECIMAL(18,0),
    IN p_IdPersonsKharidar DECIMAL(18,0),
    IN p_IdRahgiri VARCHAR(50),
    IN p_IdKarshenas DECIMAL(18,0),
    IN p_DateSabt DATETIME,
    IN p_ShomareSabt VARCHAR(50),
    IN p_PriceSabt DECIMAL(18,0),
    IN p_PriceVamSabt DECIMAL(18,0),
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
    IN p_UserEditor VARCHAR(50),
    IN p_IdOperation DECIMAL(18,0),
    IN p_IdAmlakOperation DECIMAL(18,0),
    IN p_SumAllPriceNerkhKarshenas DECIMAL(18,0),
    IN p_SumAllPriceNerkhSabetKarshenas DECIMAL(18,0),
    INOUT p_IdSabtemelkOut DECIMAL(18,0),
    INOUT p_IdSanadOut DECIMAL(18,0),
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
  DECLARE v_Id BIGINT;
  DECLARE v_IdSanad BIGINT;
  INSERT INTO tblSanad (SanadDate, IdOperation, IdAmlakOperation, IdSal, Description, MDate, SDate, UserName)
  VALUES (p_DateSabt, p_IdOperation, p_IdAmlakOperation, p_IdSal, p_Description, p_MDate, p_SDate, p_UserName);
  SET v_IdSanad = LAST_INSERT_ID();
  INSERT INTO tblSabteMelk (IdFacilityHome, IdPersonsForoshande, IdPersonsKharidar, IdRahgiri, IdKarshenas, DateSabt, ShomareSabt, PriceSabt, PriceVamSabt, IdNerkhForoshande, PriceNerkhForoshande, PriceNerkhSabetForoshande, IdNerkhKharidar, PriceNerkhKharidar, PriceNerkhSabetKharidar, IdNerkhKarshenas, PriceNerkhKarshenas, PriceNerkhSabetKarshenas, Description, IdSal, MDate, SDate, UserName, UserEditor, IdAmlakOperation, IdSanad)
  VALUES (p_IdFacilityHome, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdRahgiri, p_IdKarshenas, p_DateSabt, p_ShomareSabt, p_PriceSabt, p_PriceVamSabt, p_IdNerkhForoshande, p_PriceNerkhForoshande, p_PriceNerkhSabetForoshande, p_IdNerkhKharidar, p_PriceNerkhKharidar, p_PriceNerkhSabetKharidar, p_IdNerkhKarshenas, p_PriceNerkhKarshenas, p_PriceNerkhSabetKarshenas, p_Description, p_IdSal, p_MDate, p_SDate, p_UserName, p_UserEditor, p_IdAmlakOperation, v_IdSanad);
  SET v_Id = LAST_INSERT_ID();
  CALL SanadAddDeal(v_IdSanad, 'Melk', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar,
    IFNULL(p_PriceNerkhForoshande,0) + IFNULL(p_PriceNerkhSabetForoshande,0), IFNULL(p_PriceNerkhKharidar,0) + IFNULL(p_PriceNerkhSabetKharidar,0),
    p_IdKarshenas, IFNULL(p_PriceNerkhKarshenas,0) + IFNULL(p_PriceNerkhSabetKarshenas,0),
    p_Description1, p_Description2, p_Description3, p_Description4, p_Description5);
  CALL SanadAddKarshenas(v_IdSanad, 'Melk', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas2, IFNULL(p_PriceNerkhKarshenas2,0) + IFNULL(p_PriceNerkhSabetKarshenas2,0), p_DescriptionKarBed2, p_DescriptionKarBes2);
  CALL SanadAddKarshenas(v_IdSanad, 'Melk', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas3, IFNULL(p_PriceNerkhKarshenas3,0) + IFNULL(p_PriceNerkhSabetKarshenas3,0), p_DescriptionKarBed3, p_DescriptionKarBes3);
  CALL SanadAddKarshenas(v_IdSanad, 'Melk', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas4, IFNULL(p_PriceNerkhKarshenas4,0) + IFNULL(p_PriceNerkhSabetKarshenas4,0), p_DescriptionKarBed4, p_DescriptionKarBes4);
  CALL SanadAddKarshenas(v_IdSanad, 'Melk', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas5, IFNULL(p_PriceNerkhKarshenas5,0) + IFNULL(p_PriceNerkhSabetKarshenas5,0), p_DescriptionKarBed5, p_DescriptionKarBes5);
  CALL SanadAddKarshenas(v_IdSanad, 'Melk', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas6, IFNULL(p_PriceNerkhKarshenas6,0) + IFNULL(p_PriceNerkhSabetKarshenas6,0), p_DescriptionKarBed6, p_DescriptionKarBes6);
  UPDATE tblFacilityHome SET IdSaleStatus = 2 WHERE Id = p_IdFacilityHome;
  UPDATE tblKharidFacilityHome SET IdSaleStatus = 8 WHERE IdPersons = p_IdPersonsKharidar AND IdSaleStatus = 7;
  SET p_IdSabtemelkOut = v_Id;
  SET p_IdSanadOut = v_IdSanad;
END$$

-- Edits the deal and rebuilds its voucher rows; IdXOld / IdPersonsOld are the listing and buyer before the edit.
DROP PROCEDURE IF EXISTS UpdateSabteMelk$$
CREATE PROCEDURE UpdateSabteMelk(
    IN p_Id DECIMAL(18,0),
    IN p_IdSanad DECIMAL(18,0),
    IN p_IdFacilityHomeOld DECIMAL(18,0),
    IN p_IdFacilityHome DECIMAL(18,0),
    IN p_IdPersonsOld DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdPersonsForoshande DECIMAL(18,0),
    IN p_IdPersonsKharidar DECIMAL(18,0),
    IN p_IdRahgiri VARCHAR(50),
    IN p_IdKarshenas DECIMAL(18,0),
    IN p_DateSabt DATETIME,
    IN p_ShomareSabt VARCHAR(50),
    IN p_PriceSabt DECIMAL(18,0),
    IN p_PriceVamSabt DECIMAL(18,0),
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
  UPDATE tblSabteMelk SET
    IdFacilityHome = p_IdFacilityHome,
    IdPersonsForoshande = p_IdPersonsForoshande,
    IdPersonsKharidar = p_IdPersonsKharidar,
    IdRahgiri = p_IdRahgiri,
    IdKarshenas = p_IdKarshenas,
    DateSabt = p_DateSabt,
    ShomareSabt = p_ShomareSabt,
    PriceSabt = p_PriceSabt,
    PriceVamSabt = p_PriceVamSabt,
    IdNerkhForoshande = p_IdNerkhForoshande,
    PriceNerkhForoshande = p_PriceNerkhForoshande,
    PriceNerkhSabetForoshande = p_PriceNerkhSabetForoshande,
    IdNerkhKharidar = p_IdNerkhKharidar,
    PriceNerkhKharidar = p_PriceNerkhKharidar,
    PriceNerkhSabetKharidar = p_PriceNerkhSabetKharidar,
    IdNerkhKarshenas = p_IdNerkhKarshenas,
    PriceNerkhKarshenas = p_PriceNerkhKarshenas,
    PriceNerkhSabetKarshenas = p_PriceNerkhSabetKarshenas,
    Description = p_Description,
    IdSal = p_IdSal,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName,
    IdAmlakOperation = p_IdAmlakOperation,
    UserEditor = NULL
  WHERE Id = p_Id;
  UPDATE tblSanad SET SanadDate = p_DateSabt, IdOperation = p_IdOperation, IdAmlakOperation = p_IdAmlakOperation, IdSal = p_IdSal,
    Description = p_Description, MDate = p_MDate, SDate = p_SDate, UserName = p_UserName
  WHERE Id = p_IdSanad;
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad AND IdCashier IS NULL AND IdSabteMelk = p_Id;
  CALL SanadAddDeal(p_IdSanad, 'Melk', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar,
    IFNULL(p_PriceNerkhForoshande,0) + IFNULL(p_PriceNerkhSabetForoshande,0), IFNULL(p_PriceNerkhKharidar,0) + IFNULL(p_PriceNerkhSabetKharidar,0),
    p_IdKarshenas, IFNULL(p_PriceNerkhKarshenas,0) + IFNULL(p_PriceNerkhSabetKarshenas,0),
    p_Description1, p_Description2, p_Description3, p_Description4, p_Description5);
  CALL SanadAddKarshenas(p_IdSanad, 'Melk', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas2, IFNULL(p_PriceNerkhKarshenas2,0) + IFNULL(p_PriceNerkhSabetKarshenas2,0), p_DescriptionKarBed2, p_DescriptionKarBes2);
  CALL SanadAddKarshenas(p_IdSanad, 'Melk', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas3, IFNULL(p_PriceNerkhKarshenas3,0) + IFNULL(p_PriceNerkhSabetKarshenas3,0), p_DescriptionKarBed3, p_DescriptionKarBes3);
  CALL SanadAddKarshenas(p_IdSanad, 'Melk', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas4, IFNULL(p_PriceNerkhKarshenas4,0) + IFNULL(p_PriceNerkhSabetKarshenas4,0), p_DescriptionKarBed4, p_DescriptionKarBes4);
  CALL SanadAddKarshenas(p_IdSanad, 'Melk', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas5, IFNULL(p_PriceNerkhKarshenas5,0) + IFNULL(p_PriceNerkhSabetKarshenas5,0), p_DescriptionKarBed5, p_DescriptionKarBes5);
  CALL SanadAddKarshenas(p_IdSanad, 'Melk', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas6, IFNULL(p_PriceNerkhKarshenas6,0) + IFNULL(p_PriceNerkhSabetKarshenas6,0), p_DescriptionKarBed6, p_DescriptionKarBes6);
  IF p_IdFacilityHomeOld IS NOT NULL AND p_IdFacilityHomeOld <> p_IdFacilityHome THEN
    UPDATE tblFacilityHome SET IdSaleStatus = 1 WHERE Id = p_IdFacilityHomeOld;
  END IF;
  UPDATE tblFacilityHome SET IdSaleStatus = 2 WHERE Id = p_IdFacilityHome;
  IF p_IdPersonsOld IS NOT NULL AND p_IdPersonsOld <> p_IdPersons THEN
    UPDATE tblKharidFacilityHome SET IdSaleStatus = 7 WHERE IdPersons = p_IdPersonsOld AND IdSaleStatus = 8;
    UPDATE tblKharidFacilityHome SET IdSaleStatus = 8 WHERE IdPersons = p_IdPersons AND IdSaleStatus = 7;
  END IF;
END$$

-- Removes the deal with its voucher and reopens the listing; the caller passes the buyer's person id as @IdKharidFacilityHome.
DROP PROCEDURE IF EXISTS DeleteSabteMelk$$
CREATE PROCEDURE DeleteSabteMelk(
    IN p_IdAmlakOperation DECIMAL(18,0),
    IN p_Id DECIMAL(18,0),
    IN p_IdSanad DECIMAL(18,0),
    IN p_IdFacilityHome DECIMAL(18,0),
    IN p_IdKharidFacilityHome DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad;
  DELETE FROM tblSanad WHERE Id = p_IdSanad;
  DELETE FROM tblSabteMelk WHERE Id = p_Id;
  UPDATE tblFacilityHome SET IdSaleStatus = 1 WHERE Id = p_IdFacilityHome;
  UPDATE tblKharidFacilityHome SET IdSaleStatus = 7 WHERE IdPersons = p_IdKharidFacilityHome AND IdSaleStatus = 8;
END$$

DROP PROCEDURE IF EXISTS InsertSabtePhone$$
CREATE PROCEDURE InsertSabtePhone(
    IN p_IdPhone DECIMAL(18,0),
    IN p_IdPersonsForoshande DECIMAL(18,0),
    IN p_IdPersonsKharidar DECIMAL(18,0),
    IN p_IdKarshenas DECIMAL(18,0),
    IN p_DateSabt DATETIME,
    IN p_ShomareSabt VARCHAR(50),
    IN p_PriceSabt DECIMAL(18,0),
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
    IN p_UserEditor VARCHAR(50),
    IN p_IdOperation DECIMAL(18,0),
    IN p_IdAmlakOperation DECIMAL(18,0),
    IN p_SumAllPriceNerkhKarshenas DECIMAL(18,0),
    IN p_SumAllPriceNerkhSabetKarshenas DECIMAL(18,0),
    INOUT p_IdSabtePhoneOut DECIMAL(18,0),
    INOUT p_IdSanadOut DECIMAL(18,0),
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
  DECLARE v_Id BIGINT;
  DECLARE v_IdSanad BIGINT;
  INSERT INTO tblSanad (SanadDate, IdOperation, IdAmlakOperation, IdSal, Description, MDate, SDate, UserName)
  VALUES (p_DateSabt, p_IdOperation, p_IdAmlakOperation, p_IdSal, p_Description, p_MDate, p_SDate, p_UserName);
  SET v_IdSanad = LAST_INSERT_ID();
  INSERT INTO tblSabtePhone (IdPhone, IdPersonsForoshande, IdPersonsKharidar, IdKarshenas, DateSabt, ShomareSabt, PriceSabt, IdNerkhForoshande, PriceNerkhForoshande, PriceNerkhSabetForoshande, IdNerkhKharidar, PriceNerkhKharidar, PriceNerkhSabetKharidar, IdNerkhKarshenas, PriceNerkhKarshenas, PriceNerkhSabetKarshenas, Description, IdSal, MDate, SDate, UserName, UserEditor, IdAmlakOperation, IdSanad)
  VALUES (p_IdPhone, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas, p_DateSabt, p_ShomareSabt, p_PriceSabt, p_IdNerkhForoshande, p_PriceNerkhForoshande, p_PriceNerkhSabetForoshande, p_IdNerkhKharidar, p_PriceNerkhKharidar, p_PriceNerkhSabetKharidar, p_IdNerkhKarshenas, p_PriceNerkhKarshenas, p_PriceNerkhSabetKarshenas, p_Description, p_IdSal, p_MDate, p_SDate, p_UserName, p_UserEditor, p_IdAmlakOperation, v_IdSanad);
  SET v_Id = LAST_INSERT_ID();
  CALL SanadAddDeal(v_IdSanad, 'Phone', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar,
    IFNULL(p_PriceNerkhForoshande,0) + IFNULL(p_PriceNerkhSabetForoshande,0), IFNULL(p_PriceNerkhKharidar,0) + IFNULL(p_PriceNerkhSabetKharidar,0),
    p_IdKarshenas, IFNULL(p_PriceNerkhKarshenas,0) + IFNULL(p_PriceNerkhSabetKarshenas,0),
    p_Description1, p_Description2, p_Description3, p_Description4, p_Description5);
  CALL SanadAddKarshenas(v_IdSanad, 'Phone', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas2, IFNULL(p_PriceNerkhKarshenas2,0) + IFNULL(p_PriceNerkhSabetKarshenas2,0), p_DescriptionKarBed2, p_DescriptionKarBes2);
  CALL SanadAddKarshenas(v_IdSanad, 'Phone', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas3, IFNULL(p_PriceNerkhKarshenas3,0) + IFNULL(p_PriceNerkhSabetKarshenas3,0), p_DescriptionKarBed3, p_DescriptionKarBes3);
  CALL SanadAddKarshenas(v_IdSanad, 'Phone', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas4, IFNULL(p_PriceNerkhKarshenas4,0) + IFNULL(p_PriceNerkhSabetKarshenas4,0), p_DescriptionKarBed4, p_DescriptionKarBes4);
  CALL SanadAddKarshenas(v_IdSanad, 'Phone', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas5, IFNULL(p_PriceNerkhKarshenas5,0) + IFNULL(p_PriceNerkhSabetKarshenas5,0), p_DescriptionKarBed5, p_DescriptionKarBes5);
  CALL SanadAddKarshenas(v_IdSanad, 'Phone', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas6, IFNULL(p_PriceNerkhKarshenas6,0) + IFNULL(p_PriceNerkhSabetKarshenas6,0), p_DescriptionKarBed6, p_DescriptionKarBes6);
  UPDATE tblPhone SET IdSaleStatus = 2 WHERE Id = p_IdPhone;
  UPDATE tblKharidPhone SET IdSaleStatus = 8 WHERE IdPersons = p_IdPersonsKharidar AND IdSaleStatus = 7;
  SET p_IdSabtePhoneOut = v_Id;
  SET p_IdSanadOut = v_IdSanad;
END$$

-- Edits the deal and rebuilds its voucher rows; IdXOld / IdPersonsOld are the listing and buyer before the edit.
DROP PROCEDURE IF EXISTS UpdateSabtePhone$$
CREATE PROCEDURE UpdateSabtePhone(
    IN p_Id DECIMAL(18,0),
    IN p_IdSanad DECIMAL(18,0),
    IN p_IdPhoneOld DECIMAL(18,0),
    IN p_IdPhone DECIMAL(18,0),
    IN p_IdPersonsOld DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdPersonsForoshande DECIMAL(18,0),
    IN p_IdPersonsKharidar DECIMAL(18,0),
    IN p_IdKarshenas DECIMAL(18,0),
    IN p_DateSabt DATETIME,
    IN p_ShomareSabt VARCHAR(50),
    IN p_PriceSabt DECIMAL(18,0),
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
  UPDATE tblSabtePhone SET
    IdPhone = p_IdPhone,
    IdPersonsForoshande = p_IdPersonsForoshande,
    IdPersonsKharidar = p_IdPersonsKharidar,
    IdKarshenas = p_IdKarshenas,
    DateSabt = p_DateSabt,
    ShomareSabt = p_ShomareSabt,
    PriceSabt = p_PriceSabt,
    IdNerkhForoshande = p_IdNerkhForoshande,
    PriceNerkhForoshande = p_PriceNerkhForoshande,
    PriceNerkhSabetForoshande = p_PriceNerkhSabetForoshande,
    IdNerkhKharidar = p_IdNerkhKharidar,
    PriceNerkhKharidar = p_PriceNerkhKharidar,
    PriceNerkhSabetKharidar = p_PriceNerkhSabetKharidar,
    IdNerkhKarshenas = p_IdNerkhKarshenas,
    PriceNerkhKarshenas = p_PriceNerkhKarshenas,
    PriceNerkhSabetKarshenas = p_PriceNerkhSabetKarshenas,
    Description = p_Description,
    IdSal = p_IdSal,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName,
    IdAmlakOperation = p_IdAmlakOperation,
    UserEditor = NULL
  WHERE Id = p_Id;
  UPDATE tblSanad SET SanadDate = p_DateSabt, IdOperation = p_IdOperation, IdAmlakOperation = p_IdAmlakOperation, IdSal = p_IdSal,
    Description = p_Description, MDate = p_MDate, SDate = p_SDate, UserName = p_UserName
  WHERE Id = p_IdSanad;
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad AND IdCashier IS NULL AND IdSabtePhone = p_Id;
  CALL SanadAddDeal(p_IdSanad, 'Phone', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar,
    IFNULL(p_PriceNerkhForoshande,0) + IFNULL(p_PriceNerkhSabetForoshande,0), IFNULL(p_PriceNerkhKharidar,0) + IFNULL(p_PriceNerkhSabetKharidar,0),
    p_IdKarshenas, IFNULL(p_PriceNerkhKarshenas,0) + IFNULL(p_PriceNerkhSabetKarshenas,0),
    p_Description1, p_Description2, p_Description3, p_Description4, p_Description5);
  CALL SanadAddKarshenas(p_IdSanad, 'Phone', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas2, IFNULL(p_PriceNerkhKarshenas2,0) + IFNULL(p_PriceNerkhSabetKarshenas2,0), p_DescriptionKarBed2, p_DescriptionKarBes2);
  CALL SanadAddKarshenas(p_IdSanad, 'Phone', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas3, IFNULL(p_PriceNerkhKarshenas3,0) + IFNULL(p_PriceNerkhSabetKarshenas3,0), p_DescriptionKarBed3, p_DescriptionKarBes3);
  CALL SanadAddKarshenas(p_IdSanad, 'Phone', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas4, IFNULL(p_PriceNerkhKarshenas4,0) + IFNULL(p_PriceNerkhSabetKarshenas4,0), p_DescriptionKarBed4, p_DescriptionKarBes4);
  CALL SanadAddKarshenas(p_IdSanad, 'Phone', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas5, IFNULL(p_PriceNerkhKarshenas5,0) + IFNULL(p_PriceNerkhSabetKarshenas5,0), p_DescriptionKarBed5, p_DescriptionKarBes5);
  CALL SanadAddKarshenas(p_IdSanad, 'Phone', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas6, IFNULL(p_PriceNerkhKarshenas6,0) + IFNULL(p_PriceNerkhSabetKarshenas6,0), p_DescriptionKarBed6, p_DescriptionKarBes6);
  IF p_IdPhoneOld IS NOT NULL AND p_IdPhoneOld <> p_IdPhone THEN
    UPDATE tblPhone SET IdSaleStatus = 1 WHERE Id = p_IdPhoneOld;
  END IF;
  UPDATE tblPhone SET IdSaleStatus = 2 WHERE Id = p_IdPhone;
  IF p_IdPersonsOld IS NOT NULL AND p_IdPersonsOld <> p_IdPersons THEN
    UPDATE tblKharidPhone SET IdSaleStatus = 7 WHERE IdPersons = p_IdPersonsOld AND IdSaleStatus = 8;
    UPDATE tblKharidPhone SET IdSaleStatus = 8 WHERE IdPersons = p_IdPersons AND IdSaleStatus = 7;
  END IF;
END$$

-- Removes the deal with its voucher and reopens the listing; the caller passes the buyer's person id as @IdKharidPhone.
DROP PROCEDURE IF EXISTS DeleteSabtePhone$$
CREATE PROCEDURE DeleteSabtePhone(
    IN p_IdAmlakOperation DECIMAL(18,0),
    IN p_Id DECIMAL(18,0),
    IN p_IdSanad DECIMAL(18,0),
    IN p_IdPhone DECIMAL(18,0),
    IN p_IdKharidPhone DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad;
  DELETE FROM tblSanad WHERE Id = p_IdSanad;
  DELETE FROM tblSabtePhone WHERE Id = p_Id;
  UPDATE tblPhone SET IdSaleStatus = 1 WHERE Id = p_IdPhone;
  UPDATE tblKharidPhone SET IdSaleStatus = 7 WHERE IdPersons = p_IdKharidPhone AND IdSaleStatus = 8;
END$$

DROP PROCEDURE IF EXISTS InsertSabteVam$$
CREATE PROCEDURE InsertSabteVam(
    IN p_IdVam DECIMAL(18,0),
    IN p_IdPersonsForoshande DECIMAL(18,0),
    IN p_IdPersonsKharidar DECIMAL(18,0),
    IN p_IdKarshenas DECIMAL(18,0),
    IN p_DateSabt DATETIME,
    IN p_ShomareSabt VARCHAR(50),
    IN p_PriceSabt DECIMAL(18,0),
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
    IN p_UserEditor VARCHAR(50),
    IN p_IdOperation DECIMAL(18,0),
    IN p_IdAmlakOperation DECIMAL(18,0),
    IN p_SumAllPriceNerkhKarshenas DECIMAL(18,0),
    IN p_SumAllPriceNerkhSabetKarshenas DECIMAL(18,0),
    INOUT p_IdSabteVamOut DECIMAL(18,0),
    INOUT p_IdSanadOut DECIMAL(18,0),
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
  DECLARE v_Id BIGINT;
  DECLARE v_IdSanad BIGINT;
  INSERT INTO tblSanad (SanadDate, IdOperation, IdAmlakOperation, IdSal, Description, MDate, SDate, UserName)
  VALUES (p_DateSabt, p_IdOperation, p_IdAmlakOperation, p_IdSal, p_Description, p_MDate, p_SDate, p_UserName);
  SET v_IdSanad = LAST_INSERT_ID();
  INSERT INTO tblSabteVam (IdVam, IdPersonsForoshande, IdPersonsKharidar, IdKarshenas, DateSabt, ShomareSabt, PriceSabt, IdNerkhForoshande, PriceNerkhForoshande, PriceNerkhSabetForoshande, IdNerkhKharidar, PriceNerkhKharidar, PriceNerkhSabetKharidar, IdNerkhKarshenas, PriceNerkhKarshenas, PriceNerkhSabetKarshenas, Description, IdSal, MDate, SDate, UserName, UserEditor, IdAmlakOperation, IdSanad)
  VALUES (p_IdVam, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas, p_DateSabt, p_ShomareSabt, p_PriceSabt, p_IdNerkhForoshande, p_PriceNerkhForoshande, p_PriceNerkhSabetForoshande, p_IdNerkhKharidar, p_PriceNerkhKharidar, p_PriceNerkhSabetKharidar, p_IdNerkhKarshenas, p_PriceNerkhKarshenas, p_PriceNerkhSabetKarshenas, p_Description, p_IdSal, p_MDate, p_SDate, p_UserName, p_UserEditor, p_IdAmlakOperation, v_IdSanad);
  SET v_Id = LAST_INSERT_ID();
  CALL SanadAddDeal(v_IdSanad, 'Vam', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar,
    IFNULL(p_PriceNerkhForoshande,0) + IFNULL(p_PriceNerkhSabetForoshande,0), IFNULL(p_PriceNerkhKharidar,0) + IFNULL(p_PriceNerkhSabetKharidar,0),
    p_IdKarshenas, IFNULL(p_PriceNerkhKarshenas,0) + IFNULL(p_PriceNerkhSabetKarshenas,0),
    p_Description1, p_Description2, p_Description3, p_Description4, p_Description5);
  CALL SanadAddKarshenas(v_IdSanad, 'Vam', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas2, IFNULL(p_PriceNerkhKarshenas2,0) + IFNULL(p_PriceNerkhSabetKarshenas2,0), p_DescriptionKarBed2, p_DescriptionKarBes2);
  CALL SanadAddKarshenas(v_IdSanad, 'Vam', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas3, IFNULL(p_PriceNerkhKarshenas3,0) + IFNULL(p_PriceNerkhSabetKarshenas3,0), p_DescriptionKarBed3, p_DescriptionKarBes3);
  CALL SanadAddKarshenas(v_IdSanad, 'Vam', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas4, IFNULL(p_PriceNerkhKarshenas4,0) + IFNULL(p_PriceNerkhSabetKarshenas4,0), p_DescriptionKarBed4, p_DescriptionKarBes4);
  CALL SanadAddKarshenas(v_IdSanad, 'Vam', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas5, IFNULL(p_PriceNerkhKarshenas5,0) + IFNULL(p_PriceNerkhSabetKarshenas5,0), p_DescriptionKarBed5, p_DescriptionKarBes5);
  CALL SanadAddKarshenas(v_IdSanad, 'Vam', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas6, IFNULL(p_PriceNerkhKarshenas6,0) + IFNULL(p_PriceNerkhSabetKarshenas6,0), p_DescriptionKarBed6, p_DescriptionKarBes6);
  UPDATE tblVam SET IdSaleStatus = 2 WHERE Id = p_IdVam;
  UPDATE tblKharidVam SET IdSaleStatus = 8 WHERE IdPersons = p_IdPersonsKharidar AND IdSaleStatus = 7;
  SET p_IdSabteVamOut = v_Id;
  SET p_IdSanadOut = v_IdSanad;
END$$

-- Edits the deal and rebuilds its voucher rows; IdXOld / IdPersonsOld are the listing and buyer before the edit.
DROP PROCEDURE IF EXISTS UpdateSabteVam$$
CREATE PROCEDURE UpdateSabteVam(
    IN p_Id DECIMAL(18,0),
    IN p_IdSanad DECIMAL(18,0),
    IN p_IdVamOld DECIMAL(18,0),
    IN p_IdVam DECIMAL(18,0),
    IN p_IdPersonsOld DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdPersonsForoshande DECIMAL(18,0),
    IN p_IdPersonsKharidar DECIMAL(18,0),
    IN p_IdKarshenas DECIMAL(18,0),
    IN p_DateSabt DATETIME,
    IN p_ShomareSabt VARCHAR(50),
    IN p_PriceSabt DECIMAL(18,0),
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
  UPDATE tblSabteVam SET
    IdVam = p_IdVam,
    IdPersonsForoshande = p_IdPersonsForoshande,
    IdPersonsKharidar = p_IdPersonsKharidar,
    IdKarshenas = p_IdKarshenas,
    DateSabt = p_DateSabt,
    ShomareSabt = p_ShomareSabt,
    PriceSabt = p_PriceSabt,
    IdNerkhForoshande = p_IdNerkhForoshande,
    PriceNerkhForoshande = p_PriceNerkhForoshande,
    PriceNerkhSabetForoshande = p_PriceNerkhSabetForoshande,
    IdNerkhKharidar = p_IdNerkhKharidar,
    PriceNerkhKharidar = p_PriceNerkhKharidar,
    PriceNerkhSabetKharidar = p_PriceNerkhSabetKharidar,
    IdNerkhKarshenas = p_IdNerkhKarshenas,
    PriceNerkhKarshenas = p_PriceNerkhKarshenas,
    PriceNerkhSabetKarshenas = p_PriceNerkhSabetKarshenas,
    Description = p_Description,
    IdSal = p_IdSal,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName,
    IdAmlakOperation = p_IdAmlakOperation,
    UserEditor = NULL
  WHERE Id = p_Id;
  UPDATE tblSanad SET SanadDate = p_DateSabt, IdOperation = p_IdOperation, IdAmlakOperation = p_IdAmlakOperation, IdSal = p_IdSal,
    Description = p_Description, MDate = p_MDate, SDate = p_SDate, UserName = p_UserName
  WHERE Id = p_IdSanad;
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad AND IdCashier IS NULL AND IdSabteVam = p_Id;
  CALL SanadAddDeal(p_IdSanad, 'Vam', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar,
    IFNULL(p_PriceNerkhForoshande,0) + IFNULL(p_PriceNerkhSabetForoshande,0), IFNULL(p_PriceNerkhKharidar,0) + IFNULL(p_PriceNerkhSabetKharidar,0),
    p_IdKarshenas, IFNULL(p_PriceNerkhKarshenas,0) + IFNULL(p_PriceNerkhSabetKarshenas,0),
    p_Description1, p_Description2, p_Description3, p_Description4, p_Description5);
  CALL SanadAddKarshenas(p_IdSanad, 'Vam', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas2, IFNULL(p_PriceNerkhKarshenas2,0) + IFNULL(p_PriceNerkhSabetKarshenas2,0), p_DescriptionKarBed2, p_DescriptionKarBes2);
  CALL SanadAddKarshenas(p_IdSanad, 'Vam', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas3, IFNULL(p_PriceNerkhKarshenas3,0) + IFNULL(p_PriceNerkhSabetKarshenas3,0), p_DescriptionKarBed3, p_DescriptionKarBes3);
  CALL SanadAddKarshenas(p_IdSanad, 'Vam', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas4, IFNULL(p_PriceNerkhKarshenas4,0) + IFNULL(p_PriceNerkhSabetKarshenas4,0), p_DescriptionKarBed4, p_DescriptionKarBes4);
  CALL SanadAddKarshenas(p_IdSanad, 'Vam', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas5, IFNULL(p_PriceNerkhKarshenas5,0) + IFNULL(p_PriceNerkhSabetKarshenas5,0), p_DescriptionKarBed5, p_DescriptionKarBes5);
  CALL SanadAddKarshenas(p_IdSanad, 'Vam', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas6, IFNULL(p_PriceNerkhKarshenas6,0) + IFNULL(p_PriceNerkhSabetKarshenas6,0), p_DescriptionKarBed6, p_DescriptionKarBes6);
  IF p_IdVamOld IS NOT NULL AND p_IdVamOld <> p_IdVam THEN
    UPDATE tblVam SET IdSaleStatus = 1 WHERE Id = p_IdVamOld;
  END IF;
  UPDATE tblVam SET IdSaleStatus = 2 WHERE Id = p_IdVam;
  IF p_IdPersonsOld IS NOT NULL AND p_IdPersonsOld <> p_IdPersons THEN
    UPDATE tblKharidVam SET IdSaleStatus = 7 WHERE IdPersons = p_IdPersonsOld AND IdSaleStatus = 8;
    UPDATE tblKharidVam SET IdSaleStatus = 8 WHERE IdPersons = p_IdPersons AND IdSaleStatus = 7;
  END IF;
END$$

-- Removes the deal with its voucher and reopens the listing; the caller passes the buyer's person id as @IdKharidVam.
DROP PROCEDURE IF EXISTS DeleteSabteVam$$
CREATE PROCEDURE DeleteSabteVam(
    IN p_IdAmlakOperation DECIMAL(18,0),
    IN p_Id DECIMAL(18,0),
    IN p_IdSanad DECIMAL(18,0),
    IN p_IdVam DECIMAL(18,0),
    IN p_IdKharidVam DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad;
  DELETE FROM tblSanad WHERE Id = p_IdSanad;
  DELETE FROM tblSabteVam WHERE Id = p_Id;
  UPDATE tblVam SET IdSaleStatus = 1 WHERE Id = p_IdVam;
  UPDATE tblKharidVam SET IdSaleStatus = 7 WHERE IdPersons = p_IdKharidVam AND IdSaleStatus = 8;
END$$

DROP PROCEDURE IF EXISTS InsertSabteSarGhofli$$
CREATE PROCEDURE InsertSabteSarGhofli(
    IN p_IdSarGhofli DECIMAL(18,0),
    IN p_IdPersonsForoshande DECIMAL(18,0),
    IN p_IdPersonsKharidar DECIMAL(18,0),
    IN p_IdKarshenas DECIMAL(18,0),
    IN p_DateSabt DATETIME,
    IN p_ShomareSabt VARCHAR(50),
    IN p_PriceSabt DECIMAL(18,0),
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
    IN p_UserEditor VARCHAR(50),
    IN p_IdOperation DECIMAL(18,0),
    IN p_IdAmlakOperation DECIMAL(18,0),
    IN p_SumAllPriceNerkhKarshenas DECIMAL(18,0),
    IN p_SumAllPriceNerkhSabetKarshenas DECIMAL(18,0),
    INOUT p_IdSabteSarGhofliOut DECIMAL(18,0),
    INOUT p_IdSanadOut DECIMAL(18,0),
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
  DECLARE v_Id BIGINT;
  DECLARE v_IdSanad BIGINT;
  INSERT INTO tblSanad (SanadDate, IdOperation, IdAmlakOperation, IdSal, Description, MDate, SDate, UserName)
  VALUES (p_DateSabt, p_IdOperation, p_IdAmlakOperation, p_IdSal, p_Description, p_MDate, p_SDate, p_UserName);
  SET v_IdSanad = LAST_INSERT_ID();
  INSERT INTO tblSabteSarGhofli (IdSarGhofli, IdPersonsForoshande, IdPersonsKharidar, IdKarshenas, DateSabt, ShomareSabt, PriceSabt, IdNerkhForoshande, PriceNerkhForoshande, PriceNerkhSabetForoshande, IdNerkhKharidar, PriceNerkhKharidar, PriceNerkhSabetKharidar, IdNerkhKarshenas, PriceNerkhKarshenas, PriceNerkhSabetKarshenas, Description, IdSal, MDate, SDate, UserName, UserEditor, IdAmlakOperation, IdSanad)
  VALUES (p_IdSarGhofli, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas, p_DateSabt, p_ShomareSabt, p_PriceSabt, p_IdNerkhForoshande, p_PriceNerkhForoshande, p_PriceNerkhSabetForoshande, p_IdNerkhKharidar, p_PriceNerkhKharidar, p_PriceNerkhSabetKharidar, p_IdNerkhKarshenas, p_PriceNerkhKarshenas, p_PriceNerkhSabetKarshenas, p_Description, p_IdSal, p_MDate, p_SDate, p_UserName, p_UserEditor, p_IdAmlakOperation, v_IdSanad);
  SET v_Id = LAST_INSERT_ID();
  CALL SanadAddDeal(v_IdSanad, 'SarGhofli', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar,
    IFNULL(p_PriceNerkhForoshande,0) + IFNULL(p_PriceNerkhSabetForoshande,0), IFNULL(p_PriceNerkhKharidar,0) + IFNULL(p_PriceNerkhSabetKharidar,0),
    p_IdKarshenas, IFNULL(p_PriceNerkhKarshenas,0) + IFNULL(p_PriceNerkhSabetKarshenas,0),
    p_Description1, p_Description2, p_Description3, p_Description4, p_Description5);
  CALL SanadAddKarshenas(v_IdSanad, 'SarGhofli', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas2, IFNULL(p_PriceNerkhKarshenas2,0) + IFNULL(p_PriceNerkhSabetKarshenas2,0), p_DescriptionKarBed2, p_DescriptionKarBes2);
  CALL SanadAddKarshenas(v_IdSanad, 'SarGhofli', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas3, IFNULL(p_PriceNerkhKarshenas3,0) + IFNULL(p_PriceNerkhSabetKarshenas3,0), p_DescriptionKarBed3, p_DescriptionKarBes3);
  CALL SanadAddKarshenas(v_IdSanad, 'SarGhofli', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas4, IFNULL(p_PriceNerkhKarshenas4,0) + IFNULL(p_PriceNerkhSabetKarshenas4,0), p_DescriptionKarBed4, p_DescriptionKarBes4);
  CALL SanadAddKarshenas(v_IdSanad, 'SarGhofli', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas5, IFNULL(p_PriceNerkhKarshenas5,0) + IFNULL(p_PriceNerkhSabetKarshenas5,0), p_DescriptionKarBed5, p_DescriptionKarBes5);
  CALL SanadAddKarshenas(v_IdSanad, 'SarGhofli', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas6, IFNULL(p_PriceNerkhKarshenas6,0) + IFNULL(p_PriceNerkhSabetKarshenas6,0), p_DescriptionKarBed6, p_DescriptionKarBes6);
  UPDATE tblSarGhofli SET IdSaleStatus = 6 WHERE Id = p_IdSarGhofli;
  UPDATE tblKharidSarGhofli SET IdSaleStatus = 6 WHERE IdPersons = p_IdPersonsKharidar AND IdSaleStatus = 5;
  SET p_IdSabteSarGhofliOut = v_Id;
  SET p_IdSanadOut = v_IdSanad;
END$$

-- Edits the deal and rebuilds its voucher rows; IdXOld / IdPersonsOld are the listing and buyer before the edit.
DROP PROCEDURE IF EXISTS UpdateSabteSarGhofli$$
CREATE PROCEDURE UpdateSabteSarGhofli(
    IN p_Id DECIMAL(18,0),
    IN p_IdSanad DECIMAL(18,0),
    IN p_IdSarGhofliOld DECIMAL(18,0),
    IN p_IdSarGhofli DECIMAL(18,0),
    IN p_IdPersonsOld DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdPersonsForoshande DECIMAL(18,0),
    IN p_IdPersonsKharidar DECIMAL(18,0),
    IN p_IdKarshenas DECIMAL(18,0),
    IN p_DateSabt DATETIME,
    IN p_ShomareSabt VARCHAR(50),
    IN p_PriceSabt DECIMAL(18,0),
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
  UPDATE tblSabteSarGhofli SET
    IdSarGhofli = p_IdSarGhofli,
    IdPersonsForoshande = p_IdPersonsForoshande,
    IdPersonsKharidar = p_IdPersonsKharidar,
    IdKarshenas = p_IdKarshenas,
    DateSabt = p_DateSabt,
    ShomareSabt = p_ShomareSabt,
    PriceSabt = p_PriceSabt,
    IdNerkhForoshande = p_IdNerkhForoshande,
    PriceNerkhForoshande = p_PriceNerkhForoshande,
    PriceNerkhSabetForoshande = p_PriceNerkhSabetForoshande,
    IdNerkhKharidar = p_IdNerkhKharidar,
    PriceNerkhKharidar = p_PriceNerkhKharidar,
    PriceNerkhSabetKharidar = p_PriceNerkhSabetKharidar,
    IdNerkhKarshenas = p_IdNerkhKarshenas,
    PriceNerkhKarshenas = p_PriceNerkhKarshenas,
    PriceNerkhSabetKarshenas = p_PriceNerkhSabetKarshenas,
    Description = p_Description,
    IdSal = p_IdSal,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName,
    IdAmlakOperation = p_IdAmlakOperation,
    UserEditor = NULL
  WHERE Id = p_Id;
  UPDATE tblSanad SET SanadDate = p_DateSabt, IdOperation = p_IdOperation, IdAmlakOperation = p_IdAmlakOperation, IdSal = p_IdSal,
    Description = p_Description, MDate = p_MDate, SDate = p_SDate, UserName = p_UserName
  WHERE Id = p_IdSanad;
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad AND IdCashier IS NULL AND IdSabteSarGhofli = p_Id;
  CALL SanadAddDeal(p_IdSanad, 'SarGhofli', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar,
    IFNULL(p_PriceNerkhForoshande,0) + IFNULL(p_PriceNerkhSabetForoshande,0), IFNULL(p_PriceNerkhKharidar,0) + IFNULL(p_PriceNerkhSabetKharidar,0),
    p_IdKarshenas, IFNULL(p_PriceNerkhKarshenas,0) + IFNULL(p_PriceNerkhSabetKarshenas,0),
    p_Description1, p_Description2, p_Description3, p_Description4, p_Description5);
  CALL SanadAddKarshenas(p_IdSanad, 'SarGhofli', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas2, IFNULL(p_PriceNerkhKarshenas2,0) + IFNULL(p_PriceNerkhSabetKarshenas2,0), p_DescriptionKarBed2, p_DescriptionKarBes2);
  CALL SanadAddKarshenas(p_IdSanad, 'SarGhofli', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas3, IFNULL(p_PriceNerkhKarshenas3,0) + IFNULL(p_PriceNerkhSabetKarshenas3,0), p_DescriptionKarBed3, p_DescriptionKarBes3);
  CALL SanadAddKarshenas(p_IdSanad, 'SarGhofli', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas4, IFNULL(p_PriceNerkhKarshenas4,0) + IFNULL(p_PriceNerkhSabetKarshenas4,0), p_DescriptionKarBed4, p_DescriptionKarBes4);
  CALL SanadAddKarshenas(p_IdSanad, 'SarGhofli', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas5, IFNULL(p_PriceNerkhKarshenas5,0) + IFNULL(p_PriceNerkhSabetKarshenas5,0), p_DescriptionKarBed5, p_DescriptionKarBes5);
  CALL SanadAddKarshenas(p_IdSanad, 'SarGhofli', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas6, IFNULL(p_PriceNerkhKarshenas6,0) + IFNULL(p_PriceNerkhSabetKarshenas6,0), p_DescriptionKarBed6, p_DescriptionKarBes6);
  IF p_IdSarGhofliOld IS NOT NULL AND p_IdSarGhofliOld <> p_IdSarGhofli THEN
    UPDATE tblSarGhofli SET IdSaleStatus = 5 WHERE Id = p_IdSarGhofliOld;
  END IF;
  UPDATE tblSarGhofli SET IdSaleStatus = 6 WHERE Id = p_IdSarGhofli;
  IF p_IdPersonsOld IS NOT NULL AND p_IdPersonsOld <> p_IdPersons THEN
    UPDATE tblKharidSarGhofli SET IdSaleStatus = 5 WHERE IdPersons = p_IdPersonsOld AND IdSaleStatus = 6;
    UPDATE tblKharidSarGhofli SET IdSaleStatus = 6 WHERE IdPersons = p_IdPersons AND IdSaleStatus = 5;
  END IF;
END$$

-- Removes the deal with its voucher and reopens the listing; the caller passes the buyer's person id as @IdKharidSarGhofli.
DROP PROCEDURE IF EXISTS DeleteSabteSarGhofli$$
CREATE PROCEDURE DeleteSabteSarGhofli(
    IN p_IdAmlakOperation DECIMAL(18,0),
    IN p_Id DECIMAL(18,0),
    IN p_IdSanad DECIMAL(18,0),
    IN p_IdSarGhofli DECIMAL(18,0),
    IN p_IdKharidSarGhofli DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad;
  DELETE FROM tblSanad WHERE Id = p_IdSanad;
  DELETE FROM tblSabteSarGhofli WHERE Id = p_Id;
  UPDATE tblSarGhofli SET IdSaleStatus = 5 WHERE Id = p_IdSarGhofli;
  UPDATE tblKharidSarGhofli SET IdSaleStatus = 5 WHERE IdPersons = p_IdKharidSarGhofli AND IdSaleStatus = 6;
END$$

DROP PROCEDURE IF EXISTS InsertSabtePishForoosh$$
CREATE PROCEDURE InsertSabtePishForoosh(
    IN p_IdPishForoosh DECIMAL(18,0),
    IN p_IdPersonsForoshande DECIMAL(18,0),
    IN p_IdPersonsKharidar DECIMAL(18,0),
    IN p_IdKarshenas DECIMAL(18,0),
    IN p_DateSabt DATETIME,
    IN p_ShomareSabt VARCHAR(50),
    IN p_PriceSabt DECIMAL(18,0),
    IN p_PriceVamSabt DECIMAL(18,0),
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
    IN p_UserEditor VARCHAR(50),
    IN p_IdOperation DECIMAL(18,0),
    IN p_IdAmlakOperation DECIMAL(18,0),
    IN p_SumAllPriceNerkhKarshenas DECIMAL(18,0),
    IN p_SumAllPriceNerkhSabetKarshenas DECIMAL(18,0),
    INOUT p_IdSabtePishForoshOut DECIMAL(18,0),
    INOUT p_IdSanadOut DECIMAL(18,0),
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
  DECLARE v_Id BIGINT;
  DECLARE v_IdSanad BIGINT;
  INSERT INTO tblSanad (SanadDate, IdOperation, IdAmlakOperation, IdSal, Description, MDate, SDate, UserName)
  VALUES (p_DateSabt, p_IdOperation, p_IdAmlakOperation, p_IdSal, p_Description, p_MDate, p_SDate, p_UserName);
  SET v_IdSanad = LAST_INSERT_ID();
  INSERT INTO tblSabtePishForoosh (IdPishForoosh, IdPersonsForoshande, IdPersonsKharidar, IdKarshenas, DateSabt, ShomareSabt, PriceSabt, PriceVamSabt, IdNerkhForoshande, PriceNerkhForoshande, PriceNerkhSabetForoshande, IdNerkhKharidar, PriceNerkhKharidar, PriceNerkhSabetKharidar, IdNerkhKarshenas, PriceNerkhKarshenas, PriceNerkhSabetKarshenas, Description, IdSal, MDate, SDate, UserName, UserEditor, IdAmlakOperation, IdSanad)
  VALUES (p_IdPishForoosh, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas, p_DateSabt, p_ShomareSabt, p_PriceSabt, p_PriceVamSabt, p_IdNerkhForoshande, p_PriceNerkhForoshande, p_PriceNerkhSabetForoshande, p_IdNerkhKharidar, p_PriceNerkhKharidar, p_PriceNerkhSabetKharidar, p_IdNerkhKarshenas, p_PriceNerkhKarshenas, p_PriceNerkhSabetKarshenas, p_Description, p_IdSal, p_MDate, p_SDate, p_UserName, p_UserEditor, p_IdAmlakOperation, v_IdSanad);
  SET v_Id = LAST_INSERT_ID();
  CALL SanadAddDeal(v_IdSanad, 'PishForoosh', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar,
    IFNULL(p_PriceNerkhForoshande,0) + IFNULL(p_PriceNerkhSabetForoshande,0), IFNULL(p_PriceNerkhKharidar,0) + IFNULL(p_PriceNerkhSabetKharidar,0),
    p_IdKarshenas, IFNULL(p_PriceNerkhKarshenas,0) + IFNULL(p_PriceNerkhSabetKarshenas,0),
    p_Description1, p_Description2, p_Description3, p_Description4, p_Description5);
  CALL SanadAddKarshenas(v_IdSanad, 'PishForoosh', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas2, IFNULL(p_PriceNerkhKarshenas2,0) + IFNULL(p_PriceNerkhSabetKarshenas2,0), p_DescriptionKarBed2, p_DescriptionKarBes2);
  CALL SanadAddKarshenas(v_IdSanad, 'PishForoosh', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas3, IFNULL(p_PriceNerkhKarshenas3,0) + IFNULL(p_PriceNerkhSabetKarshenas3,0), p_DescriptionKarBed3, p_DescriptionKarBes3);
  CALL SanadAddKarshenas(v_IdSanad, 'PishForoosh', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas4, IFNULL(p_PriceNerkhKarshenas4,0) + IFNULL(p_PriceNerkhSabetKarshenas4,0), p_DescriptionKarBed4, p_DescriptionKarBes4);
  CALL SanadAddKarshenas(v_IdSanad, 'PishForoosh', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas5, IFNULL(p_PriceNerkhKarshenas5,0) + IFNULL(p_PriceNerkhSabetKarshenas5,0), p_DescriptionKarBed5, p_DescriptionKarBes5);
  CALL SanadAddKarshenas(v_IdSanad, 'PishForoosh', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas6, IFNULL(p_PriceNerkhKarshenas6,0) + IFNULL(p_PriceNerkhSabetKarshenas6,0), p_DescriptionKarBed6, p_DescriptionKarBes6);
  UPDATE tblPishForoosh SET IdSaleStatus = 2 WHERE Id = p_IdPishForoosh;
  UPDATE tblKharidFacilityHome SET IdSaleStatus = 8 WHERE IdPersons = p_IdPersonsKharidar AND IdSaleStatus = 7;
  SET p_IdSabtePishForoshOut = v_Id;
  SET p_IdSanadOut = v_IdSanad;
END$$

-- Edits the deal and rebuilds its voucher rows; IdXOld / IdPersonsOld are the listing and buyer before the edit.
DROP PROCEDURE IF EXISTS UpdateSabtePishForoosh$$
CREATE PROCEDURE UpdateSabtePishForoosh(
    IN p_Id DECIMAL(18,0),
    IN p_IdSanad DECIMAL(18,0),
    IN p_IdPishForooshOld DECIMAL(18,0),
    IN p_IdPishForoosh DECIMAL(18,0),
    IN p_IdPersonsOld DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdPersonsForoshande DECIMAL(18,0),
    IN p_IdPersonsKharidar DECIMAL(18,0),
    IN p_IdKarshenas DECIMAL(18,0),
    IN p_DateSabt DATETIME,
    IN p_ShomareSabt VARCHAR(50),
    IN p_PriceSabt DECIMAL(18,0),
    IN p_PriceVamSabt DECIMAL(18,0),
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
  UPDATE tblSabtePishForoosh SET
    IdPishForoosh = p_IdPishForoosh,
    IdPersonsForoshande = p_IdPersonsForoshande,
    IdPersonsKharidar = p_IdPersonsKharidar,
    IdKarshenas = p_IdKarshenas,
    DateSabt = p_DateSabt,
    ShomareSabt = p_ShomareSabt,
    PriceSabt = p_PriceSabt,
    PriceVamSabt = p_PriceVamSabt,
    IdNerkhForoshande = p_IdNerkhForoshande,
    PriceNerkhForoshande = p_PriceNerkhForoshande,
    PriceNerkhSabetForoshande = p_PriceNerkhSabetForoshande,
    IdNerkhKharidar = p_IdNerkhKharidar,
    PriceNerkhKharidar = p_PriceNerkhKharidar,
    PriceNerkhSabetKharidar = p_PriceNerkhSabetKharidar,
    IdNerkhKarshenas = p_IdNerkhKarshenas,
    PriceNerkhKarshenas = p_PriceNerkhKarshenas,
    PriceNerkhSabetKarshenas = p_PriceNerkhSabetKarshenas,
    Description = p_Description,
    IdSal = p_IdSal,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName,
    IdAmlakOperation = p_IdAmlakOperation,
    UserEditor = NULL
  WHERE Id = p_Id;
  UPDATE tblSanad SET SanadDate = p_DateSabt, IdOperation = p_IdOperation, IdAmlakOperation = p_IdAmlakOperation, IdSal = p_IdSal,
    Description = p_Description, MDate = p_MDate, SDate = p_SDate, UserName = p_UserName
  WHERE Id = p_IdSanad;
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad AND IdCashier IS NULL AND IdSabtePishForoosh = p_Id;
  CALL SanadAddDeal(p_IdSanad, 'PishForoosh', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar,
    IFNULL(p_PriceNerkhForoshande,0) + IFNULL(p_PriceNerkhSabetForoshande,0), IFNULL(p_PriceNerkhKharidar,0) + IFNULL(p_PriceNerkhSabetKharidar,0),
    p_IdKarshenas, IFNULL(p_PriceNerkhKarshenas,0) + IFNULL(p_PriceNerkhSabetKarshenas,0),
    p_Description1, p_Description2, p_Description3, p_Description4, p_Description5);
  CALL SanadAddKarshenas(p_IdSanad, 'PishForoosh', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas2, IFNULL(p_PriceNerkhKarshenas2,0) + IFNULL(p_PriceNerkhSabetKarshenas2,0), p_DescriptionKarBed2, p_DescriptionKarBes2);
  CALL SanadAddKarshenas(p_IdSanad, 'PishForoosh', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas3, IFNULL(p_PriceNerkhKarshenas3,0) + IFNULL(p_PriceNerkhSabetKarshenas3,0), p_DescriptionKarBed3, p_DescriptionKarBes3);
  CALL SanadAddKarshenas(p_IdSanad, 'PishForoosh', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas4, IFNULL(p_PriceNerkhKarshenas4,0) + IFNULL(p_PriceNerkhSabetKarshenas4,0), p_DescriptionKarBed4, p_DescriptionKarBes4);
  CALL SanadAddKarshenas(p_IdSanad, 'PishForoosh', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas5, IFNULL(p_PriceNerkhKarshenas5,0) + IFNULL(p_PriceNerkhSabetKarshenas5,0), p_DescriptionKarBed5, p_DescriptionKarBes5);
  CALL SanadAddKarshenas(p_IdSanad, 'PishForoosh', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas6, IFNULL(p_PriceNerkhKarshenas6,0) + IFNULL(p_PriceNerkhSabetKarshenas6,0), p_DescriptionKarBed6, p_DescriptionKarBes6);
  IF p_IdPishForooshOld IS NOT NULL AND p_IdPishForooshOld <> p_IdPishForoosh THEN
    UPDATE tblPishForoosh SET IdSaleStatus = 1 WHERE Id = p_IdPishForooshOld;
  END IF;
  UPDATE tblPishForoosh SET IdSaleStatus = 2 WHERE Id = p_IdPishForoosh;
  IF p_IdPersonsOld IS NOT NULL AND p_IdPersonsOld <> p_IdPersons THEN
    UPDATE tblKharidFacilityHome SET IdSaleStatus = 7 WHERE IdPersons = p_IdPersonsOld AND IdSaleStatus = 8;
    UPDATE tblKharidFacilityHome SET IdSaleStatus = 8 WHERE IdPersons = p_IdPersons AND IdSaleStatus = 7;
  END IF;
END$$

-- Removes the deal with its voucher and reopens the listing; the caller passes the buyer's person id as @IdKharidFacilityHome.
DROP PROCEDURE IF EXISTS DeleteSabtePishForoosh$$
CREATE PROCEDURE DeleteSabtePishForoosh(
    IN p_IdAmlakOperation DECIMAL(18,0),
    IN p_Id DECIMAL(18,0),
    IN p_IdSanad DECIMAL(18,0),
    IN p_IdPishForoosh DECIMAL(18,0),
    IN p_IdKharidFacilityHome DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad;
  DELETE FROM tblSanad WHERE Id = p_IdSanad;
  DELETE FROM tblSabtePishForoosh WHERE Id = p_Id;
  UPDATE tblPishForoosh SET IdSaleStatus = 1 WHERE Id = p_IdPishForoosh;
  UPDATE tblKharidFacilityHome SET IdSaleStatus = 7 WHERE IdPersons = p_IdKharidFacilityHome AND IdSaleStatus = 8;
END$$

DROP PROCEDURE IF EXISTS InsertSabteRahnEjare$$
CREATE PROCEDURE InsertSabteRahnEjare(
    IN p_IdRahnEjareFacilityHome DECIMAL(18,0),
    IN p_IdPersonsForoshande DECIMAL(18,0),
    IN p_IdPersonsKharidar DECIMAL(18,0),
    IN p_IdKarshenas DECIMAL(18,0),
    IN p_DateSabt DATETIME,
    IN p_ShomareSabt VARCHAR(50),
    IN p_PriceSabtRahn DECIMAL(18,0),
    IN p_PriceSabtEjare DECIMAL(18,0),
    IN p_IdNerkhForoshande DECIMAL(18,0),
    IN p_PriceNerkhForoshande DECIMAL(18,0),
    IN p_IdNerkhEjareForoshande DECIMAL(18,0),
    IN p_PriceNerkhEjareForoshande DECIMAL(18,0),
    IN p_PriceNerkhSabetForoshande DECIMAL(18,0),
    IN p_IdNerkhKharidar DECIMAL(18,0),
    IN p_PriceNerkhKharidar DECIMAL(18,0),
    IN p_IdNerkhEjareKharidar DECIMAL(18,0),
    IN p_PriceNerkhEjareKharidar DECIMAL(18,0),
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
    IN p_UserEditor VARCHAR(50),
    IN p_IdOperation DECIMAL(18,0),
    IN p_IdAmlakOperation DECIMAL(18,0),
    IN p_SumAllPriceNerkhKarshenas DECIMAL(18,0),
    IN p_SumAllPriceNerkhSabetKarshenas DECIMAL(18,0),
    INOUT p_IdSabteRahnEjareOut DECIMAL(18,0),
    INOUT p_IdSanadOut DECIMAL(18,0),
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
  DECLARE v_Id BIGINT;
  DECLARE v_IdSanad BIGINT;
  INSERT INTO tblSanad (SanadDate, IdOperation, IdAmlakOperation, IdSal, Description, MDate, SDate, UserName)
  VALUES (p_DateSabt, p_IdOperation, p_IdAmlakOperation, p_IdSal, p_Description, p_MDate, p_SDate, p_UserName);
  SET v_IdSanad = LAST_INSERT_ID();
  INSERT INTO tblSabteRahnEjare (IdRahnEjareFacilityHome, IdPersonsForoshande, IdPersonsKharidar, IdKarshenas, DateSabt, ShomareSabt, PriceSabtRahn, PriceSabtEjare, IdNerkhForoshande, PriceNerkhForoshande, IdNerkhEjareForoshande, PriceNerkhEjareForoshande, PriceNerkhSabetForoshande, IdNerkhKharidar, PriceNerkhKharidar, IdNerkhEjareKharidar, PriceNerkhEjareKharidar, PriceNerkhSabetKharidar, IdNerkhKarshenas, PriceNerkhKarshenas, PriceNerkhSabetKarshenas, Description, IdSal, MDate, SDate, UserName, UserEditor, IdAmlakOperation, IdSanad)
  VALUES (p_IdRahnEjareFacilityHome, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas, p_DateSabt, p_ShomareSabt, p_PriceSabtRahn, p_PriceSabtEjare, p_IdNerkhForoshande, p_PriceNerkhForoshande, p_IdNerkhEjareForoshande, p_PriceNerkhEjareForoshande, p_PriceNerkhSabetForoshande, p_IdNerkhKharidar, p_PriceNerkhKharidar, p_IdNerkhEjareKharidar, p_PriceNerkhEjareKharidar, p_PriceNerkhSabetKharidar, p_IdNerkhKarshenas, p_PriceNerkhKarshenas, p_PriceNerkhSabetKarshenas, p_Description, p_IdSal, p_MDate, p_SDate, p_UserName, p_UserEditor, p_IdAmlakOperation, v_IdSanad);
  SET v_Id = LAST_INSERT_ID();
  CALL SanadAddDeal(v_IdSanad, 'RahnEjare', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar,
    IFNULL(p_PriceNerkhForoshande,0) + IFNULL(p_PriceNerkhSabetForoshande,0) + IFNULL(p_PriceNerkhEjareForoshande,0), IFNULL(p_PriceNerkhKharidar,0) + IFNULL(p_PriceNerkhSabetKharidar,0) + IFNULL(p_PriceNerkhEjareKharidar,0),
    p_IdKarshenas, IFNULL(p_PriceNerkhKarshenas,0) + IFNULL(p_PriceNerkhSabetKarshenas,0),
    p_Description1, p_Description2, p_Description3, p_Description4, p_Description5);
  CALL SanadAddKarshenas(v_IdSanad, 'RahnEjare', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas2, IFNULL(p_PriceNerkhKarshenas2,0) + IFNULL(p_PriceNerkhSabetKarshenas2,0), p_DescriptionKarBed2, p_DescriptionKarBes2);
  CALL SanadAddKarshenas(v_IdSanad, 'RahnEjare', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas3, IFNULL(p_PriceNerkhKarshenas3,0) + IFNULL(p_PriceNerkhSabetKarshenas3,0), p_DescriptionKarBed3, p_DescriptionKarBes3);
  CALL SanadAddKarshenas(v_IdSanad, 'RahnEjare', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas4, IFNULL(p_PriceNerkhKarshenas4,0) + IFNULL(p_PriceNerkhSabetKarshenas4,0), p_DescriptionKarBed4, p_DescriptionKarBes4);
  CALL SanadAddKarshenas(v_IdSanad, 'RahnEjare', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas5, IFNULL(p_PriceNerkhKarshenas5,0) + IFNULL(p_PriceNerkhSabetKarshenas5,0), p_DescriptionKarBed5, p_DescriptionKarBes5);
  CALL SanadAddKarshenas(v_IdSanad, 'RahnEjare', v_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas6, IFNULL(p_PriceNerkhKarshenas6,0) + IFNULL(p_PriceNerkhSabetKarshenas6,0), p_DescriptionKarBed6, p_DescriptionKarBes6);
  UPDATE tblRahnEjareFacilityHome SET IdSaleStatus = 10 WHERE Id = p_IdRahnEjareFacilityHome;
  UPDATE tblRahnEjareForOrderFacilityHome SET IdSaleStatus = 10 WHERE IdPersons = p_IdPersonsKharidar AND IdSaleStatus = 9;
  SET p_IdSabteRahnEjareOut = v_Id;
  SET p_IdSanadOut = v_IdSanad;
END$$

-- Edits the deal and rebuilds its voucher rows; IdXOld / IdPersonsOld are the listing and buyer before the edit.
DROP PROCEDURE IF EXISTS UpdateSabteRahnEjare$$
CREATE PROCEDURE UpdateSabteRahnEjare(
    IN p_Id DECIMAL(18,0),
    IN p_IdSanad DECIMAL(18,0),
    IN p_IdRahnEjareFacilityHomeOld DECIMAL(18,0),
    IN p_IdRahnEjareFacilityHome DECIMAL(18,0),
    IN p_IdPersonsOld DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdPersonsForoshande DECIMAL(18,0),
    IN p_IdPersonsKharidar DECIMAL(18,0),
    IN p_IdKarshenas DECIMAL(18,0),
    IN p_DateSabt DATETIME,
    IN p_ShomareSabt VARCHAR(50),
    IN p_PriceSabtRahn DECIMAL(18,0),
    IN p_PriceSabtEjare DECIMAL(18,0),
    IN p_IdNerkhForoshande DECIMAL(18,0),
    IN p_PriceNerkhForoshande DECIMAL(18,0),
    IN p_IdNerkhEjareForoshande DECIMAL(18,0),
    IN p_PriceNerkhEjareForoshande DECIMAL(18,0),
    IN p_PriceNerkhSabetForoshande DECIMAL(18,0),
    IN p_IdNerkhKharidar DECIMAL(18,0),
    IN p_PriceNerkhKharidar DECIMAL(18,0),
    IN p_IdNerkhEjareKharidar DECIMAL(18,0),
    IN p_PriceNerkhEjareKharidar DECIMAL(18,0),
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
  UPDATE tblSabteRahnEjare SET
    IdRahnEjareFacilityHome = p_IdRahnEjareFacilityHome,
    IdPersonsForoshande = p_IdPersonsForoshande,
    IdPersonsKharidar = p_IdPersonsKharidar,
    IdKarshenas = p_IdKarshenas,
    DateSabt = p_DateSabt,
    ShomareSabt = p_ShomareSabt,
    PriceSabtRahn = p_PriceSabtRahn,
    PriceSabtEjare = p_PriceSabtEjare,
    IdNerkhForoshande = p_IdNerkhForoshande,
    PriceNerkhForoshande = p_PriceNerkhForoshande,
    IdNerkhEjareForoshande = p_IdNerkhEjareForoshande,
    PriceNerkhEjareForoshande = p_PriceNerkhEjareForoshande,
    PriceNerkhSabetForoshande = p_PriceNerkhSabetForoshande,
    IdNerkhKharidar = p_IdNerkhKharidar,
    PriceNerkhKharidar = p_PriceNerkhKharidar,
    IdNerkhEjareKharidar = p_IdNerkhEjareKharidar,
    PriceNerkhEjareKharidar = p_PriceNerkhEjareKharidar,
    PriceNerkhSabetKharidar = p_PriceNerkhSabetKharidar,
    IdNerkhKarshenas = p_IdNerkhKarshenas,
    PriceNerkhKarshenas = p_PriceNerkhKarshenas,
    PriceNerkhSabetKarshenas = p_PriceNerkhSabetKarshenas,
    Description = p_Description,
    IdSal = p_IdSal,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName,
    IdAmlakOperation = p_IdAmlakOperation,
    UserEditor = NULL
  WHERE Id = p_Id;
  UPDATE tblSanad SET SanadDate = p_DateSabt, IdOperation = p_IdOperation, IdAmlakOperation = p_IdAmlakOperation, IdSal = p_IdSal,
    Description = p_Description, MDate = p_MDate, SDate = p_SDate, UserName = p_UserName
  WHERE Id = p_IdSanad;
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad AND IdCashier IS NULL AND IdSabteRahnEjare = p_Id;
  CALL SanadAddDeal(p_IdSanad, 'RahnEjare', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar,
    IFNULL(p_PriceNerkhForoshande,0) + IFNULL(p_PriceNerkhSabetForoshande,0) + IFNULL(p_PriceNerkhEjareForoshande,0), IFNULL(p_PriceNerkhKharidar,0) + IFNULL(p_PriceNerkhSabetKharidar,0) + IFNULL(p_PriceNerkhEjareKharidar,0),
    p_IdKarshenas, IFNULL(p_PriceNerkhKarshenas,0) + IFNULL(p_PriceNerkhSabetKarshenas,0),
    p_Description1, p_Description2, p_Description3, p_Description4, p_Description5);
  CALL SanadAddKarshenas(p_IdSanad, 'RahnEjare', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas2, IFNULL(p_PriceNerkhKarshenas2,0) + IFNULL(p_PriceNerkhSabetKarshenas2,0), p_DescriptionKarBed2, p_DescriptionKarBes2);
  CALL SanadAddKarshenas(p_IdSanad, 'RahnEjare', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas3, IFNULL(p_PriceNerkhKarshenas3,0) + IFNULL(p_PriceNerkhSabetKarshenas3,0), p_DescriptionKarBed3, p_DescriptionKarBes3);
  CALL SanadAddKarshenas(p_IdSanad, 'RahnEjare', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas4, IFNULL(p_PriceNerkhKarshenas4,0) + IFNULL(p_PriceNerkhSabetKarshenas4,0), p_DescriptionKarBed4, p_DescriptionKarBes4);
  CALL SanadAddKarshenas(p_IdSanad, 'RahnEjare', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas5, IFNULL(p_PriceNerkhKarshenas5,0) + IFNULL(p_PriceNerkhSabetKarshenas5,0), p_DescriptionKarBed5, p_DescriptionKarBes5);
  CALL SanadAddKarshenas(p_IdSanad, 'RahnEjare', p_Id, p_IdPersonsForoshande, p_IdPersonsKharidar, p_IdKarshenas6, IFNULL(p_PriceNerkhKarshenas6,0) + IFNULL(p_PriceNerkhSabetKarshenas6,0), p_DescriptionKarBed6, p_DescriptionKarBes6);
  IF p_IdRahnEjareFacilityHomeOld IS NOT NULL AND p_IdRahnEjareFacilityHomeOld <> p_IdRahnEjareFacilityHome THEN
    UPDATE tblRahnEjareFacilityHome SET IdSaleStatus = 9 WHERE Id = p_IdRahnEjareFacilityHomeOld;
  END IF;
  UPDATE tblRahnEjareFacilityHome SET IdSaleStatus = 10 WHERE Id = p_IdRahnEjareFacilityHome;
  IF p_IdPersonsOld IS NOT NULL AND p_IdPersonsOld <> p_IdPersons THEN
    UPDATE tblRahnEjareForOrderFacilityHome SET IdSaleStatus = 9 WHERE IdPersons = p_IdPersonsOld AND IdSaleStatus = 10;
    UPDATE tblRahnEjareForOrderFacilityHome SET IdSaleStatus = 10 WHERE IdPersons = p_IdPersons AND IdSaleStatus = 9;
  END IF;
END$$

-- Removes the deal with its voucher and reopens the listing; the caller passes the buyer's person id as @IdRahnEjareForOrderFacilityHome.
DROP PROCEDURE IF EXISTS DeleteSabteRahnEjare$$
CREATE PROCEDURE DeleteSabteRahnEjare(
    IN p_IdAmlakOperation DECIMAL(18,0),
    IN p_Id DECIMAL(18,0),
    IN p_IdSanad DECIMAL(18,0),
    IN p_IdRahnEjareFacilityHome DECIMAL(18,0),
    IN p_IdRahnEjareForOrderFacilityHome DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad;
  DELETE FROM tblSanad WHERE Id = p_IdSanad;
  DELETE FROM tblSabteRahnEjare WHERE Id = p_Id;
  UPDATE tblRahnEjareFacilityHome SET IdSaleStatus = 9 WHERE Id = p_IdRahnEjareFacilityHome;
  UPDATE tblRahnEjareForOrderFacilityHome SET IdSaleStatus = 9 WHERE IdPersons = p_IdRahnEjareForOrderFacilityHome AND IdSaleStatus = 10;
END$$

-- Exchange: owner 1 pays the seller's commission, owner 2 the buyer's; both properties are closed.
DROP PROCEDURE IF EXISTS InsertSabteChangeMelk$$
CREATE PROCEDURE InsertSabteChangeMelk(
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
    IN p_UserEditor VARCHAR(50),
    IN p_IdOperation DECIMAL(18,0),
    IN p_IdAmlakOperation DECIMAL(18,0),
    IN p_SumAllPriceNerkhKarshenas DECIMAL(18,0),
    IN p_SumAllPriceNerkhSabetKarshenas DECIMAL(18,0),
    INOUT p_IdSabteChangeMelkOut DECIMAL(18,0),
    INOUT p_IdSanadOut DECIMAL(18,0),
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
  DECLARE v_Id BIGINT;
  DECLARE v_IdSanad BIGINT;
  INSERT INTO tblSanad (SanadDate, IdOperation, IdAmlakOperation, IdSal, Description, MDate, SDate, UserName)
  VALUES (p_DateSabt, p_IdOperation, p_IdAmlakOperation, p_IdSal, p_Description, p_MDate, p_SDate, p_UserName);
  SET v_IdSanad = LAST_INSERT_ID();
  INSERT INTO tblSabteChangeMelk (IdFacilityHome1, IdFacilityHome2, IdPersonsForoshande1, IdPersonsForoshande2, IdRahgiri, IdKarshenas, DateSabt, ShomareSabt, PriceVamSabtForoshande1, PriceVamSabtForoshande2, PriceSabtForoshande1, PriceSabtForoshande2, PriceSub, IdNerkhForoshande, PriceNerkhForoshande, PriceNerkhSabetForoshande, IdNerkhKharidar, PriceNerkhKharidar, PriceNerkhSabetKharidar, IdNerkhKarshenas, PriceNerkhKarshenas, PriceNerkhSabetKarshenas, Description, IdSal, MDate, SDate, UserName, UserEditor, IdAmlakOperation, IdSanad)
  VALUES (p_IdFacilityHome1, p_IdFacilityHome2, p_IdPersonsForoshande1, p_IdPersonsForoshande2, p_IdRahgiri, p_IdKarshenas, p_DateSabt, p_ShomareSabt, p_PriceVamSabtForoshande1, p_PriceVamSabtForoshande2, p_PriceSabtForoshande1, p_PriceSabtForoshande2, p_PriceSub, p_IdNerkhForoshande, p_PriceNerkhForoshande, p_PriceNerkhSabetForoshande, p_IdNerkhKharidar, p_PriceNerkhKharidar, p_PriceNerkhSabetKharidar, p_IdNerkhKarshenas, p_PriceNerkhKarshenas, p_PriceNerkhSabetKarshenas, p_Description, p_IdSal, p_MDate, p_SDate, p_UserName, p_UserEditor, p_IdAmlakOperation, v_IdSanad);
  SET v_Id = LAST_INSERT_ID();
  CALL SanadAddDeal(v_IdSanad, 'ChangeMelk', v_Id, p_IdPersonsForoshande1, p_IdPersonsForoshande2,
    IFNULL(p_PriceNerkhForoshande,0) + IFNULL(p_PriceNerkhSabetForoshande,0), IFNULL(p_PriceNerkhKharidar,0) + IFNULL(p_PriceNerkhSabetKharidar,0),
    p_IdKarshenas, IFNULL(p_PriceNerkhKarshenas,0) + IFNULL(p_PriceNerkhSabetKarshenas,0),
    p_Description1, p_Description2, p_Description3, p_Description4, p_Description5);
  CALL SanadAddKarshenas(v_IdSanad, 'ChangeMelk', v_Id, p_IdPersonsForoshande1, p_IdPersonsForoshande2, p_IdKarshenas2, IFNULL(p_PriceNerkhKarshenas2,0) + IFNULL(p_PriceNerkhSabetKarshenas2,0), p_DescriptionKarBed2, p_DescriptionKarBes2);
  CALL SanadAddKarshenas(v_IdSanad, 'ChangeMelk', v_Id, p_IdPersonsForoshande1, p_IdPersonsForoshande2, p_IdKarshenas3, IFNULL(p_PriceNerkhKarshenas3,0) + IFNULL(p_PriceNerkhSabetKarshenas3,0), p_DescriptionKarBed3, p_DescriptionKarBes3);
  CALL SanadAddKarshenas(v_IdSanad, 'ChangeMelk', v_Id, p_IdPersonsForoshande1, p_IdPersonsForoshande2, p_IdKarshenas4, IFNULL(p_PriceNerkhKarshenas4,0) + IFNULL(p_PriceNerkhSabetKarshenas4,0), p_DescriptionKarBed4, p_DescriptionKarBes4);
  CALL SanadAddKarshenas(v_IdSanad, 'ChangeMelk', v_Id, p_IdPersonsForoshande1, p_IdPersonsForoshande2, p_IdKarshenas5, IFNULL(p_PriceNerkhKarshenas5,0) + IFNULL(p_PriceNerkhSabetKarshenas5,0), p_DescriptionKarBed5, p_DescriptionKarBes5);
  CALL SanadAddKarshenas(v_IdSanad, 'ChangeMelk', v_Id, p_IdPersonsForoshande1, p_IdPersonsForoshande2, p_IdKarshenas6, IFNULL(p_PriceNerkhKarshenas6,0) + IFNULL(p_PriceNerkhSabetKarshenas6,0), p_DescriptionKarBed6, p_DescriptionKarBes6);
  UPDATE tblFacilityHome SET IdSaleStatus = 2 WHERE Id IN (p_IdFacilityHome1, p_IdFacilityHome2);
  SET p_IdSabteChangeMelkOut = v_Id;
  SET p_IdSanadOut = v_IdSanad;
END$$

DROP PROCEDURE IF EXISTS DeleteSabteChangeMelk$$
CREATE PROCEDURE DeleteSabteChangeMelk(
    IN p_IdAmlakOperation DECIMAL(18,0),
    IN p_Id DECIMAL(18,0),
    IN p_IdSanad DECIMAL(18,0),
    IN p_IdFacilityHome1 DECIMAL(18,0),
    IN p_IdFacilityHome2 DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblSanadDetails WHERE IdSanad = p_IdSanad;
  DELETE FROM tblSanad WHERE Id = p_IdSanad;
  DELETE FROM tblSabteChangeMelkConditions WHERE IdSabteChangeMelk = p_Id;
  DELETE FROM tblSabteChangeMelk WHERE Id = p_Id;
  UPDATE tblFacilityHome SET IdSaleStatus = 1 WHERE Id IN (p_IdFacilityHome1, p_IdFacilityHome2);
END$$

-- Commission received from a person for a deal: the cashier is debited, the person credited.
DROP PROCEDURE IF EXISTS InsertDaryaftKomisiyoun$$
CREATE PROCEDURE InsertDaryaftKomisiyoun(
    IN p_DateSabt DATETIME,
    IN p_Description VARCHAR(200),
    IN p_PriceDaryafti DECIMAL(18,0),
    IN p_IdSabteMelk DECIMAL(18,0),
    IN p_IdSabteChangeMelk DECIMAL(18,0),
    IN p_IdSabtePhone DECIMAL(18,0),
    IN p_IdSabteVam DECIMAL(18,0),
    IN p_IdSabteSarGhofli DECIMAL(18,0),
    IN p_IdSabtePishForoosh DECIMAL(18,0),
    IN p_IdSabteRahnEjare DECIMAL(18,0),
    IN p_IdHazine DECIMAL(18,0),
    IN p_IdCashier DECIMAL(18,0),
    IN p_IdKarshenas DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdPersonForoshandeMoein DECIMAL(18,0),
    IN p_IdPersonKharidarMoein DECIMAL(18,0),
    IN p_IdPersonKarshenasMoein DECIMAL(18,0),
    IN p_IdSal VARCHAR(50),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50),
    IN p_UserEditor VARCHAR(50),
    IN p_IdOperation DECIMAL(18,0),
    INOUT p_IdSanadOut DECIMAL(18,0)
)
BEGIN
  DECLARE v_IdSanad BIGINT;
  INSERT INTO tblSanad (SanadDate, IdOperation, IdSal, Description, MDate, SDate, UserName, UserEditor)
  VALUES (p_DateSabt, p_IdOperation, p_IdSal, p_Description, p_MDate, p_SDate, p_UserName, p_UserEditor);
  SET v_IdSanad = LAST_INSERT_ID();
  INSERT INTO tblSanadDetails (IdSanad, IdKol, Bedehkar, Bestankar, Description, IdCashier,
    IdSabteMelk, IdSabteChangeMelk, IdSabtePhone, IdSabteVam, IdSabteSarGhofli, IdSabtePishForoosh, IdSabteRahnEjare,
    IdPersonForoshandeMoein, IdPersonKharidarMoein)
  VALUES (v_IdSanad, 100, p_PriceDaryafti, 0, p_Description, p_IdCashier,
    p_IdSabteMelk, p_IdSabteChangeMelk, p_IdSabtePhone, p_IdSabteVam, p_IdSabteSarGhofli, p_IdSabtePishForoosh, p_IdSabteRahnEjare,
    p_IdPersonForoshandeMoein, p_IdPersonKharidarMoein);
  INSERT INTO tblSanadDetails (IdSanad, IdKol, Bedehkar, Bestankar, Description, IdPersons, IdKarshenas, IdHazine,
    IdSabteMelk, IdSabteChangeMelk, IdSabtePhone, IdSabteVam, IdSabteSarGhofli, IdSabtePishForoosh, IdSabteRahnEjare,
    IdPersonForoshandeMoein, IdPersonKharidarMoein)
  VALUES (v_IdSanad, 101, 0, p_PriceDaryafti, p_Description, p_IdPersons, p_IdKarshenas, p_IdHazine,
    p_IdSabteMelk, p_IdSabteChangeMelk, p_IdSabtePhone, p_IdSabteVam, p_IdSabteSarGhofli, p_IdSabtePishForoosh, p_IdSabteRahnEjare,
    p_IdPersonForoshandeMoein, p_IdPersonKharidarMoein);
  SET p_IdSanadOut = v_IdSanad;
END$$
DELIMITER ;
