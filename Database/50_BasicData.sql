DELIMITER $$

-- Amlak database: the procedures that the basic-data forms written for BasicData call and that
-- 30_procedures.sql does not hold: adding persons, experts and facilities, editing a facility
-- detail, and deleting from the lists whose delete procedure no given code names.
-- The parameter for the caller's @X is p_X; Insert... end with SELECT LAST_INSERT_ID() AS Id.

DROP PROCEDURE IF EXISTS InsertPersons$$
CREATE PROCEDURE InsertPersons(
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
  INSERT INTO tblPersons (Name, Family, TelNumber1, TelNumber2, FaxNumber, Mobil, Address, Description, MDate, SDate, UserName)
  VALUES (p_Name, p_Family, p_TelNumber1, p_TelNumber2, p_FaxNumber, p_Mobil, p_Address, p_Description, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS InsertKarshenas$$
CREATE PROCEDURE InsertKarshenas(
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
  INSERT INTO tblKarshenas (Name, Family, TelNumber1, TelNumber2, FaxNumber, Mobil, Address, Description, MDate, SDate, UserName)
  VALUES (p_Name, p_Family, p_TelNumber1, p_TelNumber2, p_FaxNumber, p_Mobil, p_Address, p_Description, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

-- TypeFacility: 1 a choice (yes/no), 2 a list of details.
DROP PROCEDURE IF EXISTS InsertFacility$$
CREATE PROCEDURE InsertFacility(
    IN p_Name VARCHAR(100),
    IN p_TypeFacility INT,
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  INSERT INTO tblFacility (Name, TypeFacility, MDate, SDate, UserName)
  VALUES (p_Name, p_TypeFacility, p_MDate, p_SDate, p_UserName);
  SELECT LAST_INSERT_ID() AS Id;
END$$

DROP PROCEDURE IF EXISTS UpdateFacilityDetails$$
CREATE PROCEDURE UpdateFacilityDetails(
    IN p_Id DECIMAL(18,0),
    IN p_IdFacility DECIMAL(18,0),
    IN p_Name VARCHAR(100),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblFacilityDetails SET
    IdFacility = p_IdFacility,
    Name = p_Name,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteSal$$
CREATE PROCEDURE DeleteSal(
    IN p_Id VARCHAR(50)
)
BEGIN
  DELETE FROM tblSal WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteOstan$$
CREATE PROCEDURE DeleteOstan(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblOstan WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteNama$$
CREATE PROCEDURE DeleteNama(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblNama WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteTypeKarbari$$
CREATE PROCEDURE DeleteTypeKarbari(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblTypeKarbari WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteJahat$$
CREATE PROCEDURE DeleteJahat(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblJahat WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteHazine$$
CREATE PROCEDURE DeleteHazine(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblHazine WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteNerkhEjare$$
CREATE PROCEDURE DeleteNerkhEjare(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblNerkhEjare WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteNerkhKarshenas$$
CREATE PROCEDURE DeleteNerkhKarshenas(
    IN p_Id DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblNerkhKarshenas WHERE Id = p_Id;
END$$

DELIMITER ;
