DELIMITER $$

-- Listings and applicants (InputData): the procedures that the entry forms call and 10_tables.sql/30_procedures.sql lack.
-- The edit forms (FrmEditForosh, FrmEditForoshVam, ...) save a listing through Update<Listing>; the row's UserEditor and IdSaleStatus stay as they are.
-- A property's facilities are written again on an edit: Delete<Link> removes the old rows first.

DROP PROCEDURE IF EXISTS UpdateFacilityHome$$
CREATE PROCEDURE UpdateFacilityHome(
    IN p_Id DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdStreet DECIMAL(18,0),
    IN p_Address VARCHAR(200),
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
    IN p_DateForosh DATETIME,
    IN p_MetrPrice DECIMAL(18,0),
    IN p_Price DECIMAL(18,0),
    IN p_MetrMinPrice DECIMAL(18,0),
    IN p_PriceMin DECIMAL(18,0),
    IN p_Description VARCHAR(200),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblFacilityHome SET
    IdPersons = p_IdPersons,
    IdStreet = p_IdStreet,
    Address = p_Address,
    IdMelkType = p_IdMelkType,
    IdTypeKarbari = p_IdTypeKarbari,
    IdJahat = p_IdJahat,
    IdNama = p_IdNama,
    IdHomeStatus = p_IdHomeStatus,
    Estates = p_Estates,
    Units = p_Units,
    BedRooms = p_BedRooms,
    OfStates = p_OfStates,
    OfUnits = p_OfUnits,
    Area = p_Area,
    Infrastructure = p_Infrastructure,
    Basement = p_Basement,
    Balcony = p_Balcony,
    Eslahi = p_Eslahi,
    Density = p_Density,
    AgeMelk = p_AgeMelk,
    Yard = p_Yard,
    YardFree = p_YardFree,
    Length = p_Length,
    Width = p_Width,
    Okaziyon = p_Okaziyon,
    Vam = p_Vam,
    Sanad = p_Sanad,
    Service = p_Service,
    DateForosh = p_DateForosh,
    MetrPrice = p_MetrPrice,
    Price = p_Price,
    MetrMinPrice = p_MetrMinPrice,
    PriceMin = p_PriceMin,
    Description = p_Description,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteForoshHome$$
CREATE PROCEDURE DeleteForoshHome(
    IN p_IdFacilityHome DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblForoshHome WHERE IdFacilityHome = p_IdFacilityHome;
END$$

DROP PROCEDURE IF EXISTS UpdatePishForoosh$$
CREATE PROCEDURE UpdatePishForoosh(
    IN p_Id DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdStreet DECIMAL(18,0),
    IN p_Address VARCHAR(200),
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
    IN p_Vam DECIMAL(18,0),
    IN p_Sanad VARCHAR(100),
    IN p_Service DOUBLE,
    IN p_DateForosh DATETIME,
    IN p_DateTahvil DATETIME,
    IN p_MetrPrice DECIMAL(18,0),
    IN p_Price DECIMAL(18,0),
    IN p_Description VARCHAR(200),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblPishForoosh SET
    IdPersons = p_IdPersons,
    IdStreet = p_IdStreet,
    Address = p_Address,
    IdMelkType = p_IdMelkType,
    IdTypeKarbari = p_IdTypeKarbari,
    IdJahat = p_IdJahat,
    IdNama = p_IdNama,
    IdHomeStatus = p_IdHomeStatus,
    Estates = p_Estates,
    Units = p_Units,
    BedRooms = p_BedRooms,
    OfStates = p_OfStates,
    OfUnits = p_OfUnits,
    Area = p_Area,
    Infrastructure = p_Infrastructure,
    Basement = p_Basement,
    Balcony = p_Balcony,
    Eslahi = p_Eslahi,
    Density = p_Density,
    AgeMelk = p_AgeMelk,
    Yard = p_Yard,
    YardFree = p_YardFree,
    Length = p_Length,
    Width = p_Width,
    Vam = p_Vam,
    Sanad = p_Sanad,
    Service = p_Service,
    DateForosh = p_DateForosh,
    DateTahvil = p_DateTahvil,
    MetrPrice = p_MetrPrice,
    Price = p_Price,
    Description = p_Description,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeletePishForooshFacility$$
CREATE PROCEDURE DeletePishForooshFacility(
    IN p_IdPishForoosh DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblPishForooshFacility WHERE IdPishForoosh = p_IdPishForoosh;
END$$

DROP PROCEDURE IF EXISTS UpdateRahnEjareFacilityHome$$
CREATE PROCEDURE UpdateRahnEjareFacilityHome(
    IN p_Id DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdStreet DECIMAL(18,0),
    IN p_Address VARCHAR(200),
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
    IN p_DateForosh DATETIME,
    IN p_PriceRahn DECIMAL(18,0),
    IN p_PriceMinRahn DECIMAL(18,0),
    IN p_PriceEjare DECIMAL(18,0),
    IN p_PriceMinEjare DECIMAL(18,0),
    IN p_Description VARCHAR(200),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblRahnEjareFacilityHome SET
    IdPersons = p_IdPersons,
    IdStreet = p_IdStreet,
    Address = p_Address,
    IdMelkType = p_IdMelkType,
    IdTypeKarbari = p_IdTypeKarbari,
    IdJahat = p_IdJahat,
    IdNama = p_IdNama,
    IdHomeStatus = p_IdHomeStatus,
    Estates = p_Estates,
    Units = p_Units,
    BedRooms = p_BedRooms,
    OfStates = p_OfStates,
    OfUnits = p_OfUnits,
    Area = p_Area,
    Infrastructure = p_Infrastructure,
    Basement = p_Basement,
    Balcony = p_Balcony,
    Eslahi = p_Eslahi,
    Density = p_Density,
    AgeMelk = p_AgeMelk,
    Yard = p_Yard,
    YardFree = p_YardFree,
    Length = p_Length,
    Width = p_Width,
    Okaziyon = p_Okaziyon,
    Sanad = p_Sanad,
    Service = p_Service,
    DateForosh = p_DateForosh,
    PriceRahn = p_PriceRahn,
    PriceMinRahn = p_PriceMinRahn,
    PriceEjare = p_PriceEjare,
    PriceMinEjare = p_PriceMinEjare,
    Description = p_Description,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteRahnEjareHome$$
CREATE PROCEDURE DeleteRahnEjareHome(
    IN p_IdRahnEjareFacilityHome DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblRahnEjareHome WHERE IdRahnEjareFacilityHome = p_IdRahnEjareFacilityHome;
END$$

DROP PROCEDURE IF EXISTS UpdateVam$$
CREATE PROCEDURE UpdateVam(
    IN p_Id DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdShobe DECIMAL(18,0),
    IN p_TypeVam DECIMAL(18,0),
    IN p_PriceVam DECIMAL(18,0),
    IN p_PriceGhest DECIMAL(18,0),
    IN p_KolMahGhest DECIMAL(18,0),
    IN p_PriceMin DECIMAL(18,0),
    IN p_PriceMax DECIMAL(18,0),
    IN p_DateOperation DATETIME,
    IN p_Description VARCHAR(200),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblVam SET
    IdPersons = p_IdPersons,
    IdShobe = p_IdShobe,
    TypeVam = p_TypeVam,
    PriceVam = p_PriceVam,
    PriceGhest = p_PriceGhest,
    KolMahGhest = p_KolMahGhest,
    PriceMin = p_PriceMin,
    PriceMax = p_PriceMax,
    DateOperation = p_DateOperation,
    Description = p_Description,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdatePhone$$
CREATE PROCEDURE UpdatePhone(
    IN p_Id DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdStreet DECIMAL(18,0),
    IN p_TelNumber VARCHAR(20),
    IN p_PriceMin DECIMAL(18,0),
    IN p_PriceMax DECIMAL(18,0),
    IN p_DateOperation DATETIME,
    IN p_Description VARCHAR(200),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblPhone SET
    IdPersons = p_IdPersons,
    IdStreet = p_IdStreet,
    TelNumber = p_TelNumber,
    PriceMin = p_PriceMin,
    PriceMax = p_PriceMax,
    DateOperation = p_DateOperation,
    Description = p_Description,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateSarGhofli$$
CREATE PROCEDURE UpdateSarGhofli(
    IN p_Id DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_IdStreet DECIMAL(18,0),
    IN p_Address VARCHAR(200),
    IN p_Area DOUBLE,
    IN p_PriceMin DECIMAL(18,0),
    IN p_PriceMax DECIMAL(18,0),
    IN p_DateOperation DATETIME,
    IN p_Description VARCHAR(200),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblSarGhofli SET
    IdPersons = p_IdPersons,
    IdStreet = p_IdStreet,
    Address = p_Address,
    Area = p_Area,
    PriceMin = p_PriceMin,
    PriceMax = p_PriceMax,
    DateOperation = p_DateOperation,
    Description = p_Description,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateKharidPhone$$
CREATE PROCEDURE UpdateKharidPhone(
    IN p_Id DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_PriceMin DECIMAL(18,0),
    IN p_PriceMax DECIMAL(18,0),
    IN p_DateOperation DATETIME,
    IN p_Description VARCHAR(200),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblKharidPhone SET
    IdPersons = p_IdPersons,
    PriceMin = p_PriceMin,
    PriceMax = p_PriceMax,
    DateOperation = p_DateOperation,
    Description = p_Description,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS UpdateKharidVam$$
CREATE PROCEDURE UpdateKharidVam(
    IN p_Id DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_PriceVamMin DECIMAL(18,0),
    IN p_PriceVamMax DECIMAL(18,0),
    IN p_PriceMin DECIMAL(18,0),
    IN p_PriceMax DECIMAL(18,0),
    IN p_DateOperation DATETIME,
    IN p_Description VARCHAR(200),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblKharidVam SET
    IdPersons = p_IdPersons,
    PriceVamMin = p_PriceVamMin,
    PriceVamMax = p_PriceVamMax,
    PriceMin = p_PriceMin,
    PriceMax = p_PriceMax,
    DateOperation = p_DateOperation,
    Description = p_Description,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

-- FrmEditKharidSarGhofli's EditDataStatic; FrmEditKharidSarGhofli and FrmEditKharidPhone write an applicant's areas again after removing the old ones.
DROP PROCEDURE IF EXISTS UpdateKharidSarGhofli$$
CREATE PROCEDURE UpdateKharidSarGhofli(
    IN p_Id DECIMAL(18,0),
    IN p_IdPersons DECIMAL(18,0),
    IN p_DateOperation DATETIME,
    IN p_AreaMin DOUBLE,
    IN p_AreaMax DOUBLE,
    IN p_Description VARCHAR(200),
    IN p_PriceMin DECIMAL(18,0),
    IN p_PriceMax DECIMAL(18,0),
    IN p_MDate DATETIME,
    IN p_SDate VARCHAR(10),
    IN p_UserName VARCHAR(50)
)
BEGIN
  UPDATE tblKharidSarGhofli SET
    IdPersons = p_IdPersons,
    DateOperation = p_DateOperation,
    AreaMin = p_AreaMin,
    AreaMax = p_AreaMax,
    Description = p_Description,
    PriceMin = p_PriceMin,
    PriceMax = p_PriceMax,
    MDate = p_MDate,
    SDate = p_SDate,
    UserName = p_UserName
  WHERE Id = p_Id;
END$$

DROP PROCEDURE IF EXISTS DeleteMantagheForKharidSarGhofli$$
CREATE PROCEDURE DeleteMantagheForKharidSarGhofli(
    IN p_IdKharidSarGhofli DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblMantagheForKharidSarGhofli WHERE IdKharidSarGhofli = p_IdKharidSarGhofli;
END$$

DROP PROCEDURE IF EXISTS DeleteMantagheForKharidPhone$$
CREATE PROCEDURE DeleteMantagheForKharidPhone(
    IN p_IdKharidPhone DECIMAL(18,0)
)
BEGIN
  DELETE FROM tblMantagheForKharidPhone WHERE IdKharidPhone = p_IdKharidPhone;
END$$

DELIMITER ;
