-- Amlak database: tables (MariaDB 10.11 dialect), worked out from the callers in 0*/src/*.vb.
-- Ids are BIGINT AUTO_INCREMENT (the callers send them as SqlDbType.Decimal).
-- MDate is the Gregorian date of the entry (DATETIME), SDate the same day as a Shamsi string
-- 'yyyy/mm/dd' (VARCHAR(10)), UserName the user who entered the row. UserEditor holds the user
-- name of whoever has the row open for editing (NULL when no one does).
-- Money is DECIMAL(18,0) (Rial); areas and lengths sent as SqlDbType.Real are FLOAT.

SET NAMES utf8mb4;

-- ---------------------------------------------------------------- users, years, settings
-- Password holds WinAppXml.ProjectSecurity.Encrypt.PassportCrypt of the password (SHA-256, 64 upper-case hex digits).
CREATE TABLE tblUsers (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  UserName VARCHAR(50) NOT NULL UNIQUE,
  Password VARCHAR(255) NULL,
  canChangePass TINYINT(1) NOT NULL DEFAULT 1
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Rows with MenuName: a user's rights on a menu item (WinAppXml's MainFormPermissions; no row = allowed).
-- Rows with IdStore: a property type (tblMelkType.Id) the user may see (FrmMelkType).
CREATE TABLE tblUserPermissionsStore (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  UserName VARCHAR(50) NOT NULL,
  MenuName VARCHAR(100) NULL,
  CanShow TINYINT(1) NULL,
  CanNew TINYINT(1) NULL,
  CanEdit TINYINT(1) NULL,
  CanDelete TINYINT(1) NULL,
  IdStore BIGINT NULL,
  KEY (UserName)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE tblSal (
  Id VARCHAR(50) NOT NULL PRIMARY KEY,
  StartDay DATETIME NULL,
  EndDay DATETIME NULL,
  IsActive TINYINT(1) NOT NULL DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- One row: the commission-rate form's one-editor-at-a-time flag.
CREATE TABLE tblSetting (
  Id INT NOT NULL PRIMARY KEY,
  FlagForNerkh TINYINT(1) NOT NULL DEFAULT 0,
  UserEditorForNerkh VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- One row: the final (closing) date and the user who has its form open.
CREATE TABLE tblDateGhati (
  Id INT NOT NULL PRIMARY KEY,
  DateGhati DATETIME NULL,
  UserEditor VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE tblPathSoftware (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Name VARCHAR(100) NULL,
  Path VARCHAR(500) NULL,
  UserName VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE tblMelkProperties (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Masahat FLOAT NULL,
  Tedad INT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- ---------------------------------------------------------------- simple look-ups
CREATE TABLE tblOstan (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, Name VARCHAR(50) NOT NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblShahr (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdOstan BIGINT NOT NULL, Name VARCHAR(100) NOT NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL, KEY (IdOstan)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblMantaghe (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdShahr BIGINT NOT NULL, Name VARCHAR(100) NOT NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL, KEY (IdShahr)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblBolvar (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdMantaghe BIGINT NOT NULL, Name VARCHAR(100) NOT NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL, KEY (IdMantaghe)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblStreet (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdBolvar BIGINT NOT NULL, Name VARCHAR(100) NOT NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL, KEY (IdBolvar)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE tblMelkType (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, Name VARCHAR(100) NOT NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblNama (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, Name VARCHAR(100) NOT NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblTypeKarbari (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, Name VARCHAR(100) NOT NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblJahat (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, Name VARCHAR(100) NOT NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblHomeStatus (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, Name VARCHAR(100) NOT NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
-- Status of a listing or a request (1 = open, 2 = closed by a deal; see 40_rows.sql).
CREATE TABLE tblSaleStatus (Id BIGINT NOT NULL PRIMARY KEY, Name VARCHAR(100) NOT NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblTypeVam (Id BIGINT NOT NULL PRIMARY KEY, Name VARCHAR(100) NOT NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- TypeFacility: 1 a choice (yes/no), 2 a list of details. ViewFacility: the detail is offered in searches.
CREATE TABLE tblFacility (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, Name VARCHAR(100) NOT NULL, TypeFacility INT NOT NULL DEFAULT 2,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblFacilityDetails (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdFacility BIGINT NOT NULL, Name VARCHAR(100) NOT NULL, ViewFacility TINYINT(1) NOT NULL DEFAULT 1,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL, KEY (IdFacility)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE tblBank (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, Name VARCHAR(50) NOT NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblShobe (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdBank BIGINT NOT NULL, Name VARCHAR(100) NOT NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL, KEY (IdBank)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblCashier (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, Name VARCHAR(50) NOT NULL, Family VARCHAR(50) NOT NULL DEFAULT '',
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblHazine (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, Name VARCHAR(100) NOT NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE tblPersons (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, Name VARCHAR(50) NOT NULL DEFAULT '', Family VARCHAR(50) NOT NULL DEFAULT '',
  TelNumber1 VARCHAR(20) NOT NULL DEFAULT '', TelNumber2 VARCHAR(20) NOT NULL DEFAULT '', FaxNumber VARCHAR(20) NOT NULL DEFAULT '', Mobil VARCHAR(20) NOT NULL DEFAULT '',
  Address VARCHAR(200) NOT NULL DEFAULT '', Description VARCHAR(300) NOT NULL DEFAULT '',
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblKarshenas (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, Name VARCHAR(50) NOT NULL DEFAULT '', Family VARCHAR(50) NOT NULL DEFAULT '',
  TelNumber1 VARCHAR(20) NOT NULL DEFAULT '', TelNumber2 VARCHAR(20) NOT NULL DEFAULT '', FaxNumber VARCHAR(20) NOT NULL DEFAULT '', Mobil VARCHAR(20) NOT NULL DEFAULT '',
  Address VARCHAR(200) NOT NULL DEFAULT '', Description VARCHAR(300) NOT NULL DEFAULT '',
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- ---------------------------------------------------------------- commission rates
CREATE TABLE tblNerkhGroup (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, Name VARCHAR(50) NOT NULL,
  ActiveDeActive TINYINT(1) NOT NULL DEFAULT 1, UserEditor VARCHAR(50) NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
-- Name is the rate (percent) of the band PriceAz..PriceTa; PriceNerkh the commission of the band, PriceTajamo the running total.
CREATE TABLE tblNerkh (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdNerkhGroup BIGINT NOT NULL,
  PriceAz DECIMAL(18,0) NULL, PriceTa DECIMAL(18,0) NULL, Name DECIMAL(18,4) NULL,
  PriceNerkh DECIMAL(18,0) NULL, PriceTajamo DECIMAL(18,0) NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL, KEY (IdNerkhGroup)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
-- Rent commission as a fraction SoratKasr/MakhrajKasr.
CREATE TABLE tblNerkhEjare (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, SoratKasr VARCHAR(50) NULL, MakhrajKasr VARCHAR(50) NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
-- Name is the expert's share (percent).
CREATE TABLE tblNerkhKarshenas (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, Name DECIMAL(18,4) NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- ---------------------------------------------------------------- listings, requests and deals (columns = the Insert procedure's parameters)
CREATE TABLE tblFacilityHome (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Address VARCHAR(200) NOT NULL DEFAULT '',
  IdPersons BIGINT NULL,
  IdStreet BIGINT NULL,
  IdMelkType BIGINT NULL,
  IdTypeKarbari BIGINT NULL,
  IdJahat BIGINT NULL,
  IdNama BIGINT NULL,
  IdHomeStatus BIGINT NULL,
  Estates DECIMAL(18,0) NULL,
  Units DECIMAL(18,0) NULL,
  BedRooms DECIMAL(18,0) NULL,
  OfStates DECIMAL(18,0) NULL,
  OfUnits DECIMAL(18,0) NULL,
  Area FLOAT NULL,
  Infrastructure FLOAT NULL,
  Basement FLOAT NULL,
  Balcony FLOAT NULL,
  Eslahi FLOAT NULL,
  Density FLOAT NULL,
  AgeMelk DECIMAL(18,0) NULL,
  Yard FLOAT NULL,
  YardFree FLOAT NULL,
  Length FLOAT NULL,
  Width FLOAT NULL,
  Okaziyon TINYINT(1) NULL,
  Vam DECIMAL(18,0) NULL,
  Sanad VARCHAR(100) NOT NULL DEFAULT '',
  Service FLOAT NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  DateForosh DATETIME NULL,
  MetrPrice DECIMAL(18,0) NULL,
  MetrMinPrice DECIMAL(18,0) NULL,
  Price DECIMAL(18,0) NULL,
  PriceMin DECIMAL(18,0) NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  IdSaleStatus BIGINT NULL,
  UserEditor VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblPishForoosh (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Address VARCHAR(200) NOT NULL DEFAULT '',
  IdPersons BIGINT NULL,
  IdStreet BIGINT NULL,
  IdMelkType BIGINT NULL,
  IdTypeKarbari BIGINT NULL,
  IdJahat BIGINT NULL,
  IdNama BIGINT NULL,
  IdHomeStatus BIGINT NULL,
  IdSaleStatus BIGINT NULL,
  Estates DECIMAL(18,0) NULL,
  Units DECIMAL(18,0) NULL,
  BedRooms DECIMAL(18,0) NULL,
  OfStates DECIMAL(18,0) NULL,
  OfUnits DECIMAL(18,0) NULL,
  Area FLOAT NULL,
  Infrastructure FLOAT NULL,
  Basement FLOAT NULL,
  Balcony FLOAT NULL,
  Eslahi FLOAT NULL,
  Density FLOAT NULL,
  AgeMelk DECIMAL(18,0) NULL,
  Yard FLOAT NULL,
  YardFree FLOAT NULL,
  Length FLOAT NULL,
  Width FLOAT NULL,
  Vam DECIMAL(18,0) NULL,
  Sanad VARCHAR(100) NOT NULL DEFAULT '',
  Service FLOAT NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  DateForosh DATETIME NULL,
  DateTahvil DATETIME NULL,
  MetrPrice DECIMAL(18,0) NULL,
  Price DECIMAL(18,0) NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblRahnEjareFacilityHome (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Address VARCHAR(200) NOT NULL DEFAULT '',
  IdPersons BIGINT NULL,
  IdStreet BIGINT NULL,
  IdMelkType BIGINT NULL,
  IdTypeKarbari BIGINT NULL,
  IdJahat BIGINT NULL,
  IdNama BIGINT NULL,
  IdHomeStatus BIGINT NULL,
  Estates DECIMAL(18,0) NULL,
  Units DECIMAL(18,0) NULL,
  BedRooms DECIMAL(18,0) NULL,
  OfStates DECIMAL(18,0) NULL,
  OfUnits DECIMAL(18,0) NULL,
  Area FLOAT NULL,
  Infrastructure FLOAT NULL,
  Basement FLOAT NULL,
  Balcony FLOAT NULL,
  Eslahi FLOAT NULL,
  Density FLOAT NULL,
  AgeMelk DECIMAL(18,0) NULL,
  Yard FLOAT NULL,
  YardFree FLOAT NULL,
  Length FLOAT NULL,
  Width FLOAT NULL,
  Okaziyon TINYINT(1) NULL,
  Sanad VARCHAR(100) NOT NULL DEFAULT '',
  Service FLOAT NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  DateForosh DATETIME NULL,
  PriceEjare DECIMAL(18,0) NULL,
  PriceMinEjare DECIMAL(18,0) NULL,
  PriceRahn DECIMAL(18,0) NULL,
  PriceMinRahn DECIMAL(18,0) NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  IdSaleStatus BIGINT NULL,
  UserEditor VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblKharidFacilityHome (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdSaleStatus BIGINT NULL,
  IdPersons BIGINT NULL,
  InfrastructureMin FLOAT NULL,
  InfrastructureMax FLOAT NULL,
  BedRooms DECIMAL(18,0) NULL,
  PriceMin DECIMAL(18,0) NULL,
  PriceMax DECIMAL(18,0) NULL,
  DateKharid DATETIME NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblRahnEjareForOrderFacilityHome (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdSaleStatus BIGINT NULL,
  IdPersons BIGINT NULL,
  Infrastructure FLOAT NULL,
  BedRooms DECIMAL(18,0) NULL,
  PriceEjareMin DECIMAL(18,0) NULL,
  PriceEjareMax DECIMAL(18,0) NULL,
  PriceRahnMin DECIMAL(18,0) NULL,
  PriceRahnMax DECIMAL(18,0) NULL,
  DateRahnEjare DATETIME NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblPhone (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdPersons BIGINT NULL,
  IdStreet BIGINT NULL,
  TelNumber VARCHAR(20) NOT NULL DEFAULT '',
  Description VARCHAR(200) NOT NULL DEFAULT '',
  DateOperation DATETIME NULL,
  PriceMin DECIMAL(18,0) NULL,
  PriceMax DECIMAL(18,0) NULL,
  IdSaleStatus BIGINT NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblSarGhofli (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdPersons BIGINT NULL,
  IdStreet BIGINT NULL,
  Address VARCHAR(200) NOT NULL DEFAULT '',
  Area FLOAT NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  DateOperation DATETIME NULL,
  PriceMin DECIMAL(18,0) NULL,
  PriceMax DECIMAL(18,0) NULL,
  IdSaleStatus BIGINT NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblVam (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdPersons BIGINT NULL,
  IdShobe BIGINT NULL,
  PriceVam DECIMAL(18,0) NULL,
  PriceGhest DECIMAL(18,0) NULL,
  KolMahGhest DECIMAL(18,0) NULL,
  TypeVam DECIMAL(18,0) NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  DateOperation DATETIME NULL,
  PriceMin DECIMAL(18,0) NULL,
  PriceMax DECIMAL(18,0) NULL,
  IdSaleStatus BIGINT NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblKharidPhone (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdPersons BIGINT NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  DateOperation DATETIME NULL,
  PriceMin DECIMAL(18,0) NULL,
  PriceMax DECIMAL(18,0) NULL,
  IdSaleStatus BIGINT NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblKharidSarGhofli (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdPersons BIGINT NULL,
  DateOperation DATETIME NULL,
  AreaMin FLOAT NULL,
  AreaMax FLOAT NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  PriceMin DECIMAL(18,0) NULL,
  PriceMax DECIMAL(18,0) NULL,
  IdSaleStatus BIGINT NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblKharidVam (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdPersons BIGINT NULL,
  PriceMin DECIMAL(18,0) NULL,
  PriceMax DECIMAL(18,0) NULL,
  PriceVamMin DECIMAL(18,0) NULL,
  PriceVamMax DECIMAL(18,0) NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  DateOperation DATETIME NULL,
  IdSaleStatus BIGINT NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblSabteMelk (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdFacilityHome BIGINT NULL,
  IdPersonsForoshande BIGINT NULL,
  IdPersonsKharidar BIGINT NULL,
  IdRahgiri VARCHAR(50) NOT NULL DEFAULT '',
  IdKarshenas BIGINT NULL,
  DateSabt DATETIME NULL,
  ShomareSabt VARCHAR(50) NOT NULL DEFAULT '',
  PriceSabt DECIMAL(18,0) NULL,
  PriceVamSabt DECIMAL(18,0) NULL,
  IdNerkhForoshande BIGINT NULL,
  PriceNerkhForoshande DECIMAL(18,0) NULL,
  PriceNerkhSabetForoshande DECIMAL(18,0) NULL,
  IdNerkhKharidar BIGINT NULL,
  PriceNerkhKharidar DECIMAL(18,0) NULL,
  PriceNerkhSabetKharidar DECIMAL(18,0) NULL,
  IdNerkhKarshenas BIGINT NULL,
  PriceNerkhKarshenas DECIMAL(18,0) NULL,
  PriceNerkhSabetKarshenas DECIMAL(18,0) NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  IdSal VARCHAR(50) NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL,
  IdAmlakOperation BIGINT NULL,
  IdSanad BIGINT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblSabteChangeMelk (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdFacilityHome1 BIGINT NULL,
  IdFacilityHome2 BIGINT NULL,
  IdPersonsForoshande1 BIGINT NULL,
  IdPersonsForoshande2 BIGINT NULL,
  IdRahgiri VARCHAR(50) NOT NULL DEFAULT '',
  IdKarshenas BIGINT NULL,
  DateSabt DATETIME NULL,
  ShomareSabt VARCHAR(50) NOT NULL DEFAULT '',
  PriceVamSabtForoshande1 DECIMAL(18,0) NULL,
  PriceVamSabtForoshande2 DECIMAL(18,0) NULL,
  PriceSabtForoshande1 DECIMAL(18,0) NULL,
  PriceSabtForoshande2 DECIMAL(18,0) NULL,
  PriceSub DECIMAL(18,0) NULL,
  IdNerkhForoshande BIGINT NULL,
  PriceNerkhForoshande DECIMAL(18,0) NULL,
  PriceNerkhSabetForoshande DECIMAL(18,0) NULL,
  IdNerkhKharidar BIGINT NULL,
  PriceNerkhKharidar DECIMAL(18,0) NULL,
  PriceNerkhSabetKharidar DECIMAL(18,0) NULL,
  IdNerkhKarshenas BIGINT NULL,
  PriceNerkhKarshenas DECIMAL(18,0) NULL,
  PriceNerkhSabetKarshenas DECIMAL(18,0) NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  IdSal VARCHAR(50) NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL,
  IdAmlakOperation BIGINT NULL,
  IdSanad BIGINT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblSabtePhone (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdPhone BIGINT NULL,
  IdPersonsForoshande BIGINT NULL,
  IdPersonsKharidar BIGINT NULL,
  IdKarshenas BIGINT NULL,
  DateSabt DATETIME NULL,
  ShomareSabt VARCHAR(50) NOT NULL DEFAULT '',
  PriceSabt DECIMAL(18,0) NULL,
  IdNerkhForoshande BIGINT NULL,
  PriceNerkhForoshande DECIMAL(18,0) NULL,
  PriceNerkhSabetForoshande DECIMAL(18,0) NULL,
  IdNerkhKharidar BIGINT NULL,
  PriceNerkhKharidar DECIMAL(18,0) NULL,
  PriceNerkhSabetKharidar DECIMAL(18,0) NULL,
  IdNerkhKarshenas BIGINT NULL,
  PriceNerkhKarshenas DECIMAL(18,0) NULL,
  PriceNerkhSabetKarshenas DECIMAL(18,0) NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  IdSal VARCHAR(50) NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL,
  IdAmlakOperation BIGINT NULL,
  IdSanad BIGINT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblSabteVam (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdVam BIGINT NULL,
  IdPersonsForoshande BIGINT NULL,
  IdPersonsKharidar BIGINT NULL,
  IdKarshenas BIGINT NULL,
  DateSabt DATETIME NULL,
  ShomareSabt VARCHAR(50) NOT NULL DEFAULT '',
  PriceSabt DECIMAL(18,0) NULL,
  IdNerkhForoshande BIGINT NULL,
  PriceNerkhForoshande DECIMAL(18,0) NULL,
  PriceNerkhSabetForoshande DECIMAL(18,0) NULL,
  IdNerkhKharidar BIGINT NULL,
  PriceNerkhKharidar DECIMAL(18,0) NULL,
  PriceNerkhSabetKharidar DECIMAL(18,0) NULL,
  IdNerkhKarshenas BIGINT NULL,
  PriceNerkhKarshenas DECIMAL(18,0) NULL,
  PriceNerkhSabetKarshenas DECIMAL(18,0) NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  IdSal VARCHAR(50) NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL,
  IdAmlakOperation BIGINT NULL,
  IdSanad BIGINT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblSabteSarGhofli (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdSarGhofli BIGINT NULL,
  IdPersonsForoshande BIGINT NULL,
  IdPersonsKharidar BIGINT NULL,
  IdKarshenas BIGINT NULL,
  DateSabt DATETIME NULL,
  ShomareSabt VARCHAR(50) NOT NULL DEFAULT '',
  PriceSabt DECIMAL(18,0) NULL,
  IdNerkhForoshande BIGINT NULL,
  PriceNerkhForoshande DECIMAL(18,0) NULL,
  PriceNerkhSabetForoshande DECIMAL(18,0) NULL,
  IdNerkhKharidar BIGINT NULL,
  PriceNerkhKharidar DECIMAL(18,0) NULL,
  PriceNerkhSabetKharidar DECIMAL(18,0) NULL,
  IdNerkhKarshenas BIGINT NULL,
  PriceNerkhKarshenas DECIMAL(18,0) NULL,
  PriceNerkhSabetKarshenas DECIMAL(18,0) NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  IdSal VARCHAR(50) NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL,
  IdAmlakOperation BIGINT NULL,
  IdSanad BIGINT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblSabtePishForoosh (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdPishForoosh BIGINT NULL,
  IdPersonsForoshande BIGINT NULL,
  IdPersonsKharidar BIGINT NULL,
  IdKarshenas BIGINT NULL,
  DateSabt DATETIME NULL,
  ShomareSabt VARCHAR(50) NOT NULL DEFAULT '',
  PriceSabt DECIMAL(18,0) NULL,
  PriceVamSabt DECIMAL(18,0) NULL,
  IdNerkhForoshande BIGINT NULL,
  PriceNerkhForoshande DECIMAL(18,0) NULL,
  PriceNerkhSabetForoshande DECIMAL(18,0) NULL,
  IdNerkhKharidar BIGINT NULL,
  PriceNerkhKharidar DECIMAL(18,0) NULL,
  PriceNerkhSabetKharidar DECIMAL(18,0) NULL,
  IdNerkhKarshenas BIGINT NULL,
  PriceNerkhKarshenas DECIMAL(18,0) NULL,
  PriceNerkhSabetKarshenas DECIMAL(18,0) NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  IdSal VARCHAR(50) NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL,
  IdAmlakOperation BIGINT NULL,
  IdSanad BIGINT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblSabteRahnEjare (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdRahnEjareFacilityHome BIGINT NULL,
  IdPersonsForoshande BIGINT NULL,
  IdPersonsKharidar BIGINT NULL,
  IdKarshenas BIGINT NULL,
  DateSabt DATETIME NULL,
  ShomareSabt VARCHAR(50) NOT NULL DEFAULT '',
  PriceSabtRahn DECIMAL(18,0) NULL,
  PriceSabtEjare DECIMAL(18,0) NULL,
  IdNerkhForoshande BIGINT NULL,
  PriceNerkhForoshande DECIMAL(18,0) NULL,
  IdNerkhEjareForoshande BIGINT NULL,
  PriceNerkhEjareForoshande DECIMAL(18,0) NULL,
  PriceNerkhSabetForoshande DECIMAL(18,0) NULL,
  IdNerkhKharidar BIGINT NULL,
  PriceNerkhKharidar DECIMAL(18,0) NULL,
  IdNerkhEjareKharidar BIGINT NULL,
  PriceNerkhEjareKharidar DECIMAL(18,0) NULL,
  PriceNerkhSabetKharidar DECIMAL(18,0) NULL,
  IdNerkhKarshenas BIGINT NULL,
  PriceNerkhKarshenas DECIMAL(18,0) NULL,
  PriceNerkhSabetKarshenas DECIMAL(18,0) NULL,
  Description VARCHAR(200) NOT NULL DEFAULT '',
  IdSal VARCHAR(50) NULL,
  MDate DATETIME NULL,
  SDate VARCHAR(10) NULL,
  UserName VARCHAR(50) NULL,
  UserEditor VARCHAR(50) NULL,
  IdAmlakOperation BIGINT NULL,
  IdSanad BIGINT NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- ---------------------------------------------------------------- details of listings and requests
-- Facilities (tblFacility / tblFacilityDetails) of a listing or request.
CREATE TABLE tblForoshHome (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdFacilityHome BIGINT NOT NULL,
  IdFacility BIGINT NULL, IdFacilityDetails BIGINT NULL, KEY (IdFacilityHome)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblPishForooshFacility (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdPishForoosh BIGINT NOT NULL,
  IdFacility BIGINT NULL, IdFacilityDetails BIGINT NULL, KEY (IdPishForoosh)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblRahnEjareHome (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdRahnEjareFacilityHome BIGINT NOT NULL,
  IdFacility BIGINT NULL, IdFacilityDetails BIGINT NULL, KEY (IdRahnEjareFacilityHome)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblKharidHome (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdKharidFacilityHome BIGINT NOT NULL,
  IdFacility BIGINT NULL, IdFacilityDetails BIGINT NULL, KEY (IdKharidFacilityHome)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblRahnEjareForOrderHome (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdRahnEjareForOrderFacilityHome BIGINT NOT NULL,
  IdFacility BIGINT NULL, IdFacilityDetails BIGINT NULL, KEY (IdRahnEjareForOrderFacilityHome)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
-- Streets (areas) and property types that a request asks for.
CREATE TABLE tblMantagheForKharid (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdKharidFacilityHome BIGINT NOT NULL,
  IdStreet BIGINT NOT NULL, KEY (IdKharidFacilityHome)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblMantagheForKharidPhone (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdKharidPhone BIGINT NOT NULL,
  IdStreet BIGINT NOT NULL, KEY (IdKharidPhone)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblMantagheForKharidSarGhofli (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdKharidSarGhofli BIGINT NOT NULL,
  IdStreet BIGINT NOT NULL, KEY (IdKharidSarGhofli)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblMantagheForRahnEjareForOrder (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdRahnEjareForOrderFacilityHome BIGINT NOT NULL,
  IdStreet BIGINT NOT NULL, KEY (IdRahnEjareForOrderFacilityHome)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblMelkTypeForKharid (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdKharidFacilityHome BIGINT NOT NULL,
  IdMelkType BIGINT NOT NULL, KEY (IdKharidFacilityHome)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblMelkTypeForRahnEjareForOrder (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdRahnEjareForOrderFacilityHome BIGINT NOT NULL,
  IdMelkType BIGINT NOT NULL, KEY (IdRahnEjareForOrderFacilityHome)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
-- Pictures and videos of a listing (Pic holds the file's bytes).
CREATE TABLE tblImageVideo (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdFacilityHome BIGINT NOT NULL, Pic LONGBLOB NULL,
  FSize VARCHAR(50) NULL, FileType VARCHAR(10) NULL, MCDate DATETIME NULL, Description VARCHAR(500) NULL, Name VARCHAR(255) NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL, KEY (IdFacilityHome)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblImageVideoPishForoosh (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdPishForoosh BIGINT NOT NULL, Pic LONGBLOB NULL,
  FSize VARCHAR(50) NULL, FileType VARCHAR(10) NULL, MCDate DATETIME NULL, Description VARCHAR(500) NULL, Name VARCHAR(255) NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL, KEY (IdPishForoosh)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblImageVideoRahnEjare (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdRahnEjareFacilityHome BIGINT NOT NULL, Pic LONGBLOB NULL,
  FSize VARCHAR(50) NULL, FileType VARCHAR(10) NULL, MCDate DATETIME NULL, Description VARCHAR(500) NULL, Name VARCHAR(255) NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL, KEY (IdRahnEjareFacilityHome)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
-- Payment steps of a pre-sale and of an exchange.
CREATE TABLE tblPishForooshConditions (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdPishForoosh BIGINT NOT NULL,
  DateStep DATETIME NULL, PriceStep DECIMAL(18,0) NULL, IncreaseStep VARCHAR(200) NOT NULL DEFAULT '', KEY (IdPishForoosh)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblSabteChangeMelkConditions (Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY, IdSabteChangeMelk BIGINT NOT NULL,
  DateStep DATETIME NULL, PriceStep DECIMAL(18,0) NULL, Descriptions VARCHAR(200) NOT NULL DEFAULT '', KEY (IdSabteChangeMelk)) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- ---------------------------------------------------------------- accounting
-- Headings: Kol 100 cashiers, 101 persons, 102 experts, 103 expenses, 105 income (the reports filter on these ids).
CREATE TABLE tblKol (Id BIGINT NOT NULL PRIMARY KEY, Name VARCHAR(100) NOT NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE tblMoein (Id BIGINT NOT NULL PRIMARY KEY, IdKol BIGINT NOT NULL, Name VARCHAR(100) NOT NULL) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
-- A voucher. IdOperation is RequireClass.OperationSoftWare's operation id (deals 0-6, 7 commission
-- received, 8 rent received, 9 rent paid, 10 payment to an expert, ...).
CREATE TABLE tblSanad (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  SanadDate DATETIME NULL,
  IdOperation BIGINT NULL,
  IdAmlakOperation BIGINT NULL,
  IdSal VARCHAR(50) NULL,
  IdRelationIdSanad BIGINT NULL,
  Description VARCHAR(200) NULL,
  MDate DATETIME NULL, SDate VARCHAR(10) NULL, UserName VARCHAR(50) NULL, UserEditor VARCHAR(50) NULL
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
-- A voucher row: one debit (Bedehkar) or credit (Bestankar) on a heading, with the party it concerns
-- (IdPersons, IdKarshenas, IdCashier, IdHazine) and the deal it comes from (IdSabte*).
CREATE TABLE tblSanadDetails (
  Id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  IdSanad BIGINT NOT NULL,
  IdKol BIGINT NOT NULL,
  IdMoein BIGINT NULL,
  Bedehkar DECIMAL(18,0) NOT NULL DEFAULT 0,
  Bestankar DECIMAL(18,0) NOT NULL DEFAULT 0,
  Description VARCHAR(200) NULL,
  IdPersons BIGINT NULL,
  IdKarshenas BIGINT NULL,
  IdCashier BIGINT NULL,
  IdHazine BIGINT NULL,
  IdSabteMelk BIGINT NULL,
  IdSabteChangeMelk BIGINT NULL,
  IdSabtePhone BIGINT NULL,
  IdSabteVam BIGINT NULL,
  IdSabteSarGhofli BIGINT NULL,
  IdSabtePishForoosh BIGINT NULL,
  IdSabteRahnEjare BIGINT NULL,
  IdPersonForoshandeMoein BIGINT NULL,
  IdPersonKharidarMoein BIGINT NULL,
  KEY (IdSanad), KEY (IdKol)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- ---------------------------------------------------------------- references that make a delete of a row still in use fail
ALTER TABLE tblShahr ADD CONSTRAINT FK_Shahr_Ostan FOREIGN KEY (IdOstan) REFERENCES tblOstan (Id);
ALTER TABLE tblMantaghe ADD CONSTRAINT FK_Mantaghe_Shahr FOREIGN KEY (IdShahr) REFERENCES tblShahr (Id);
ALTER TABLE tblBolvar ADD CONSTRAINT FK_Bolvar_Mantaghe FOREIGN KEY (IdMantaghe) REFERENCES tblMantaghe (Id);
ALTER TABLE tblStreet ADD CONSTRAINT FK_Street_Bolvar FOREIGN KEY (IdBolvar) REFERENCES tblBolvar (Id);
ALTER TABLE tblShobe ADD CONSTRAINT FK_Shobe_Bank FOREIGN KEY (IdBank) REFERENCES tblBank (Id);
ALTER TABLE tblFacilityDetails ADD CONSTRAINT FK_FacilityDetails_Facility FOREIGN KEY (IdFacility) REFERENCES tblFacility (Id);
ALTER TABLE tblNerkh ADD CONSTRAINT FK_Nerkh_NerkhGroup FOREIGN KEY (IdNerkhGroup) REFERENCES tblNerkhGroup (Id);
ALTER TABLE tblFacilityHome ADD CONSTRAINT FK_FacilityHome_Persons FOREIGN KEY (IdPersons) REFERENCES tblPersons (Id);
ALTER TABLE tblPishForoosh ADD CONSTRAINT FK_PishForoosh_Persons FOREIGN KEY (IdPersons) REFERENCES tblPersons (Id);
ALTER TABLE tblRahnEjareFacilityHome ADD CONSTRAINT FK_RahnEjareFacilityHome_Persons FOREIGN KEY (IdPersons) REFERENCES tblPersons (Id);
ALTER TABLE tblKharidFacilityHome ADD CONSTRAINT FK_KharidFacilityHome_Persons FOREIGN KEY (IdPersons) REFERENCES tblPersons (Id);
ALTER TABLE tblRahnEjareForOrderFacilityHome ADD CONSTRAINT FK_RahnEjareForOrderFacilityHome_Persons FOREIGN KEY (IdPersons) REFERENCES tblPersons (Id);
ALTER TABLE tblPhone ADD CONSTRAINT FK_Phone_Persons FOREIGN KEY (IdPersons) REFERENCES tblPersons (Id);
ALTER TABLE tblSarGhofli ADD CONSTRAINT FK_SarGhofli_Persons FOREIGN KEY (IdPersons) REFERENCES tblPersons (Id);
ALTER TABLE tblVam ADD CONSTRAINT FK_Vam_Persons FOREIGN KEY (IdPersons) REFERENCES tblPersons (Id);
ALTER TABLE tblKharidPhone ADD CONSTRAINT FK_KharidPhone_Persons FOREIGN KEY (IdPersons) REFERENCES tblPersons (Id);
ALTER TABLE tblKharidSarGhofli ADD CONSTRAINT FK_KharidSarGhofli_Persons FOREIGN KEY (IdPersons) REFERENCES tblPersons (Id);
ALTER TABLE tblKharidVam ADD CONSTRAINT FK_KharidVam_Persons FOREIGN KEY (IdPersons) REFERENCES tblPersons (Id);
ALTER TABLE tblSabteMelk ADD CONSTRAINT FK_SabteMelk_FacilityHome FOREIGN KEY (IdFacilityHome) REFERENCES tblFacilityHome (Id);
ALTER TABLE tblSabteChangeMelk ADD CONSTRAINT FK_SabteChangeMelk_FacilityHome1 FOREIGN KEY (IdFacilityHome1) REFERENCES tblFacilityHome (Id);
ALTER TABLE tblSabteChangeMelk ADD CONSTRAINT FK_SabteChangeMelk_FacilityHome2 FOREIGN KEY (IdFacilityHome2) REFERENCES tblFacilityHome (Id);
ALTER TABLE tblSabtePhone ADD CONSTRAINT FK_SabtePhone_Phone FOREIGN KEY (IdPhone) REFERENCES tblPhone (Id);
ALTER TABLE tblSabteVam ADD CONSTRAINT FK_SabteVam_Vam FOREIGN KEY (IdVam) REFERENCES tblVam (Id);
ALTER TABLE tblSabteSarGhofli ADD CONSTRAINT FK_SabteSarGhofli_SarGhofli FOREIGN KEY (IdSarGhofli) REFERENCES tblSarGhofli (Id);
ALTER TABLE tblSabtePishForoosh ADD CONSTRAINT FK_SabtePishForoosh_PishForoosh FOREIGN KEY (IdPishForoosh) REFERENCES tblPishForoosh (Id);
ALTER TABLE tblSabteRahnEjare ADD CONSTRAINT FK_SabteRahnEjare_RahnEjareFacilityHome FOREIGN KEY (IdRahnEjareFacilityHome) REFERENCES tblRahnEjareFacilityHome (Id);
ALTER TABLE tblSanadDetails ADD CONSTRAINT FK_SanadDetails_Sanad FOREIGN KEY (IdSanad) REFERENCES tblSanad (Id);
ALTER TABLE tblSanadDetails ADD CONSTRAINT FK_SanadDetails_Persons FOREIGN KEY (IdPersons) REFERENCES tblPersons (Id);
ALTER TABLE tblSanadDetails ADD CONSTRAINT FK_SanadDetails_Karshenas FOREIGN KEY (IdKarshenas) REFERENCES tblKarshenas (Id);
ALTER TABLE tblSanadDetails ADD CONSTRAINT FK_SanadDetails_Cashier FOREIGN KEY (IdCashier) REFERENCES tblCashier (Id);
ALTER TABLE tblSanadDetails ADD CONSTRAINT FK_SanadDetails_Hazine FOREIGN KEY (IdHazine) REFERENCES tblHazine (Id);
