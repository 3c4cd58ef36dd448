-- Amlak database: views. Columns are those that the callers read (SELECT lists, dr("X"), list and
-- search columns); joins follow the column names (Id<Name> -> tbl<Name>.Id, <Name> = its Name).
-- The *_WithDetail views give one row per facility / street / property type of a listing or request
-- (the callers SELECT DISTINCT and filter on IdFacility, IdFacilityDetails, IdStreet, IdMelkType).

CREATE OR REPLACE VIEW VIEWAllBolvar AS
SELECT b.Id, b.Name, b.IdMantaghe, ma.Name AS Mantaghe, ma.IdShahr, sh.Name AS Shahr, sh.IdOstan, os.Name AS Ostan,
  b.MDate, b.SDate, b.UserName
FROM tblBolvar b
LEFT JOIN tblMantaghe ma ON ma.Id = b.IdMantaghe
LEFT JOIN tblShahr sh ON sh.Id = ma.IdShahr
LEFT JOIN tblOstan os ON os.Id = sh.IdOstan;

CREATE OR REPLACE VIEW VIEWAllStreet AS
SELECT st.Id, st.Name, st.IdBolvar, bo.Name AS Bolvar, bo.IdMantaghe, ma.Name AS Mantaghe, ma.IdShahr, sh.Name AS Shahr,
  sh.IdOstan, os.Name AS Ostan, st.MDate, st.SDate, st.UserName
FROM tblStreet st
LEFT JOIN tblBolvar bo ON bo.Id = st.IdBolvar
LEFT JOIN tblMantaghe ma ON ma.Id = bo.IdMantaghe
LEFT JOIN tblShahr sh ON sh.Id = ma.IdShahr
LEFT JOIN tblOstan os ON os.Id = sh.IdOstan;

CREATE OR REPLACE VIEW VIEWAllCashier AS
SELECT c.Id, c.Name, c.Family, CONCAT(IFNULL(c.Name,''), ' ', IFNULL(c.Family,'')) AS FN_LN, c.MDate, c.SDate, c.UserName
FROM tblCashier c;

CREATE OR REPLACE VIEW VIEWAllFacilityDetails AS
SELECT d.Id, d.IdFacility, f.Name AS Facility, f.TypeFacility, d.Name, d.ViewFacility, d.MDate, d.SDate, d.UserName
FROM tblFacilityDetails d
LEFT JOIN tblFacility f ON f.Id = d.IdFacility;

CREATE OR REPLACE VIEW VIEW_Nerkh AS
SELECT n.Id, n.IdNerkhGroup, g.Name AS NerkhGroup, g.ActiveDeActive, n.PriceAz, n.PriceTa, n.Name, n.PriceNerkh, n.PriceTajamo,
  n.MDate, n.SDate, n.UserName
FROM tblNerkh n
LEFT JOIN tblNerkhGroup g ON g.Id = n.IdNerkhGroup;

CREATE OR REPLACE VIEW ViewAllFacility_FacilityHome_WithDetail AS
SELECT f.*, p.Name AS NPersons, p.Family AS FPersons, p.TelNumber1 AS Tel1Persons, p.TelNumber2 AS Tel2Persons,
  p.FaxNumber AS FaxPersons, p.Mobil AS MobilPersons, p.Address AS AddressPersons, mt.Name AS MelkType, tk.Name AS TypeKarbari, ja.Name AS Jahat, na.Name AS Nama, hs.Name AS HomeStatus, ss.Name AS SaleStatus, st.Name AS Street, st.IdBolvar, bo.Name AS Bolvar, bo.IdMantaghe, ma.Name AS Mantaghe, ma.IdShahr, sh.Name AS Shahr, sh.IdOstan, os.Name AS Ostan,
  fh.IdFacility, fh.IdFacilityDetails
FROM tblFacilityHome f
LEFT JOIN tblPersons p ON p.Id = f.IdPersons
LEFT JOIN tblMelkType mt ON mt.Id = f.IdMelkType
LEFT JOIN tblTypeKarbari tk ON tk.Id = f.IdTypeKarbari
LEFT JOIN tblJahat ja ON ja.Id = f.IdJahat
LEFT JOIN tblNama na ON na.Id = f.IdNama
LEFT JOIN tblHomeStatus hs ON hs.Id = f.IdHomeStatus
LEFT JOIN tblSaleStatus ss ON ss.Id = f.IdSaleStatus
LEFT JOIN tblStreet st ON st.Id = f.IdStreet
LEFT JOIN tblBolvar bo ON bo.Id = st.IdBolvar
LEFT JOIN tblMantaghe ma ON ma.Id = bo.IdMantaghe
LEFT JOIN tblShahr sh ON sh.Id = ma.IdShahr
LEFT JOIN tblOstan os ON os.Id = sh.IdOstan
LEFT JOIN tblForoshHome fh ON fh.IdFacilityHome = f.Id;

CREATE OR REPLACE VIEW ViewAllFacility_FacilityHome_RahnEjare_WithDetail AS
SELECT f.*, p.Name AS NPersons, p.Family AS FPersons, p.TelNumber1 AS Tel1Persons, p.TelNumber2 AS Tel2Persons,
  p.FaxNumber AS FaxPersons, p.Mobil AS MobilPersons, p.Address AS AddressPersons, mt.Name AS MelkType, tk.Name AS TypeKarbari, ja.Name AS Jahat, na.Name AS Nama, hs.Name AS HomeStatus, ss.Name AS RahnEjareStatus, st.Name AS Street, st.IdBolvar, bo.Name AS Bolvar, bo.IdMantaghe, ma.Name AS Mantaghe, ma.IdShahr, sh.Name AS Shahr, sh.IdOstan, os.Name AS Ostan,
  fh.IdFacility, fh.IdFacilityDetails
FROM tblRahnEjareFacilityHome f
LEFT JOIN tblPersons p ON p.Id = f.IdPersons
LEFT JOIN tblMelkType mt ON mt.Id = f.IdMelkType
LEFT JOIN tblTypeKarbari tk ON tk.Id = f.IdTypeKarbari
LEFT JOIN tblJahat ja ON ja.Id = f.IdJahat
LEFT JOIN tblNama na ON na.Id = f.IdNama
LEFT JOIN tblHomeStatus hs ON hs.Id = f.IdHomeStatus
LEFT JOIN tblSaleStatus ss ON ss.Id = f.IdSaleStatus
LEFT JOIN tblStreet st ON st.Id = f.IdStreet
LEFT JOIN tblBolvar bo ON bo.Id = st.IdBolvar
LEFT JOIN tblMantaghe ma ON ma.Id = bo.IdMantaghe
LEFT JOIN tblShahr sh ON sh.Id = ma.IdShahr
LEFT JOIN tblOstan os ON os.Id = sh.IdOstan
LEFT JOIN tblRahnEjareHome fh ON fh.IdRahnEjareFacilityHome = f.Id;

CREATE OR REPLACE VIEW VIEWAllFacility_FacilityHome_PishForosh_WithDetail AS
SELECT f.*, p.Name AS NPersons, p.Family AS FPersons, p.TelNumber1 AS Tel1Persons, p.TelNumber2 AS Tel2Persons,
  p.FaxNumber AS FaxPersons, p.Mobil AS MobilPersons, p.Address AS AddressPersons, mt.Name AS MelkType, tk.Name AS TypeKarbari, ja.Name AS Jahat, na.Name AS Nama, hs.Name AS HomeStatus, ss.Name AS SaleStatus, st.Name AS Street, st.IdBolvar, bo.Name AS Bolvar, bo.IdMantaghe, ma.Name AS Mantaghe, ma.IdShahr, sh.Name AS Shahr, sh.IdOstan, os.Name AS Ostan,
  fh.IdFacility, fh.IdFacilityDetails
FROM tblPishForoosh f
LEFT JOIN tblPersons p ON p.Id = f.IdPersons
LEFT JOIN tblMelkType mt ON mt.Id = f.IdMelkType
LEFT JOIN tblTypeKarbari tk ON tk.Id = f.IdTypeKarbari
LEFT JOIN tblJahat ja ON ja.Id = f.IdJahat
LEFT JOIN tblNama na ON na.Id = f.IdNama
LEFT JOIN tblHomeStatus hs ON hs.Id = f.IdHomeStatus
LEFT JOIN tblSaleStatus ss ON ss.Id = f.IdSaleStatus
LEFT JOIN tblStreet st ON st.Id = f.IdStreet
LEFT JOIN tblBolvar bo ON bo.Id = st.IdBolvar
LEFT JOIN tblMantaghe ma ON ma.Id = bo.IdMantaghe
LEFT JOIN tblShahr sh ON sh.Id = ma.IdShahr
LEFT JOIN tblOstan os ON os.Id = sh.IdOstan
LEFT JOIN tblPishForooshFacility fh ON fh.IdPishForoosh = f.Id;

CREATE OR REPLACE VIEW VIEWAllFacility_FacilityDetails_KharidHome_WithDetail AS
SELECT k.*, p.Name AS NPersons, p.Family AS FPersons, p.TelNumber1 AS Tel1Persons, p.TelNumber2 AS Tel2Persons,
  p.FaxNumber AS FaxPersons, p.Mobil AS MobilPersons, p.Address AS AddressPersons, ss.Name AS KharidStatus,
  kh.IdFacility, kh.IdFacilityDetails, mk.IdStreet, mtk.IdMelkType
FROM tblKharidFacilityHome k
LEFT JOIN tblPersons p ON p.Id = k.IdPersons
LEFT JOIN tblSaleStatus ss ON ss.Id = k.IdSaleStatus
LEFT JOIN tblKharidHome kh ON kh.IdKharidFacilityHome = k.Id
LEFT JOIN tblMantagheForKharid mk ON mk.IdKharidFacilityHome = k.Id
LEFT JOIN tblMelkTypeForKharid mtk ON mtk.IdKharidFacilityHome = k.Id;

CREATE OR REPLACE VIEW VIEWAllFacility_FacilityDetails_RahnEjareForOrder_WithDetail AS
SELECT k.*, p.Name AS NPersons, p.Family AS FPersons, p.TelNumber1 AS Tel1Persons, p.TelNumber2 AS Tel2Persons,
  p.FaxNumber AS FaxPersons, p.Mobil AS MobilPersons, p.Address AS AddressPersons, ss.Name AS RahnEjareForOrderStatus,
  kh.IdFacility, kh.IdFacilityDetails, mk.IdStreet, mtk.IdMelkType
FROM tblRahnEjareForOrderFacilityHome k
LEFT JOIN tblPersons p ON p.Id = k.IdPersons
LEFT JOIN tblSaleStatus ss ON ss.Id = k.IdSaleStatus
LEFT JOIN tblRahnEjareForOrderHome kh ON kh.IdRahnEjareForOrderFacilityHome = k.Id
LEFT JOIN tblMantagheForRahnEjareForOrder mk ON mk.IdRahnEjareForOrderFacilityHome = k.Id
LEFT JOIN tblMelkTypeForRahnEjareForOrder mtk ON mtk.IdRahnEjareForOrderFacilityHome = k.Id;

-- SarGhofliStatus (VIEW_Phone, VIEW_KharidPhone): the phone lists' search name for their sale-status column.
CREATE OR REPLACE VIEW VIEW_Phone AS
SELECT t.*, p.Name AS NPersons, p.Family AS FPersons, p.TelNumber1 AS Tel1Persons, p.TelNumber2 AS Tel2Persons,
  p.FaxNumber AS FaxPersons, p.Mobil AS MobilPersons, p.Address AS AddressPersons, ss.Name AS SaleStatus, ss.Name AS SarGhofliStatus, st.Name AS Street, st.IdBolvar, bo.Name AS Bolvar, bo.IdMantaghe, ma.Name AS Mantaghe, ma.IdShahr, sh.Name AS Shahr, sh.IdOstan, os.Name AS Ostan
FROM tblPhone t
LEFT JOIN tblPersons p ON p.Id = t.IdPersons
LEFT JOIN tblSaleStatus ss ON ss.Id = t.IdSaleStatus
LEFT JOIN tblStreet st ON st.Id = t.IdStreet
LEFT JOIN tblBolvar bo ON bo.Id = st.IdBolvar
LEFT JOIN tblMantaghe ma ON ma.Id = bo.IdMantaghe
LEFT JOIN tblShahr sh ON sh.Id = ma.IdShahr
LEFT JOIN tblOstan os ON os.Id = sh.IdOstan;

CREATE OR REPLACE VIEW VIEW_SarGhofli AS
SELECT t.*, p.Name AS NPersons, p.Family AS FPersons, p.TelNumber1 AS Tel1Persons, p.TelNumber2 AS Tel2Persons,
  p.FaxNumber AS FaxPersons, p.Mobil AS MobilPersons, p.Address AS AddressPersons, ss.Name AS SarGhofliStatus, st.Name AS Street, st.IdBolvar, bo.Name AS Bolvar, bo.IdMantaghe, ma.Name AS Mantaghe, ma.IdShahr, sh.Name AS Shahr, sh.IdOstan, os.Name AS Ostan
FROM tblSarGhofli t
LEFT JOIN tblPersons p ON p.Id = t.IdPersons
LEFT JOIN tblSaleStatus ss ON ss.Id = t.IdSaleStatus
LEFT JOIN tblStreet st ON st.Id = t.IdStreet
LEFT JOIN tblBolvar bo ON bo.Id = st.IdBolvar
LEFT JOIN tblMantaghe ma ON ma.Id = bo.IdMantaghe
LEFT JOIN tblShahr sh ON sh.Id = ma.IdShahr
LEFT JOIN tblOstan os ON os.Id = sh.IdOstan;

CREATE OR REPLACE VIEW VIEW_Vam AS
SELECT t.*, p.Name AS NPersons, p.Family AS FPersons, p.TelNumber1 AS Tel1Persons, p.TelNumber2 AS Tel2Persons,
  p.FaxNumber AS FaxPersons, p.Mobil AS MobilPersons, p.Address AS AddressPersons, ss.Name AS SaleStatus, sb.Name AS Shobe, sb.IdBank, bk.Name AS Bank, tv.Name AS NameTypeVam
FROM tblVam t
LEFT JOIN tblPersons p ON p.Id = t.IdPersons
LEFT JOIN tblSaleStatus ss ON ss.Id = t.IdSaleStatus
LEFT JOIN tblShobe sb ON sb.Id = t.IdShobe
LEFT JOIN tblBank bk ON bk.Id = sb.IdBank
LEFT JOIN tblTypeVam tv ON tv.Id = t.TypeVam;

CREATE OR REPLACE VIEW VIEW_KharidPhone AS
SELECT t.*, p.Name AS NPersons, p.Family AS FPersons, p.TelNumber1 AS Tel1Persons, p.TelNumber2 AS Tel2Persons,
  p.FaxNumber AS FaxPersons, p.Mobil AS MobilPersons, p.Address AS AddressPersons, ss.Name AS SaleStatus, ss.Name AS SarGhofliStatus
FROM tblKharidPhone t
LEFT JOIN tblPersons p ON p.Id = t.IdPersons
LEFT JOIN tblSaleStatus ss ON ss.Id = t.IdSaleStatus;

-- Area: the search name of both area columns of the goodwill-request list; a request's area is the least it asks for.
CREATE OR REPLACE VIEW VIEW_KharidSarGhofli AS
SELECT t.*, p.Name AS NPersons, p.Family AS FPersons, p.TelNumber1 AS Tel1Persons, p.TelNumber2 AS Tel2Persons,
  p.FaxNumber AS FaxPersons, p.Mobil AS MobilPersons, p.Address AS AddressPersons, ss.Name AS SarGhofliStatus, t.AreaMin AS Area
FROM tblKharidSarGhofli t
LEFT JOIN tblPersons p ON p.Id = t.IdPersons
LEFT JOIN tblSaleStatus ss ON ss.Id = t.IdSaleStatus;

CREATE OR REPLACE VIEW VIEW_KharidVam AS
SELECT t.*, p.Name AS NPersons, p.Family AS FPersons, p.TelNumber1 AS Tel1Persons, p.TelNumber2 AS Tel2Persons,
  p.FaxNumber AS FaxPersons, p.Mobil AS MobilPersons, p.Address AS AddressPersons, ss.Name AS SaleStatus
FROM tblKharidVam t
LEFT JOIN tblPersons p ON p.Id = t.IdPersons
LEFT JOIN tblSaleStatus ss ON ss.Id = t.IdSaleStatus;

-- The extra experts of a deal (up to five beside its main expert), numbered 1..5 as the deal forms read
-- them back (RequireClass's RetArrOfSVKarshenasCalcDynamics): the procedures keep them only as their
-- voucher rows (Kol 103, SanadAddKarshenas), so each one's commission comes back as one fixed amount.
CREATE OR REPLACE VIEW VIEW_SabteKarshenas AS
SELECT IdSanad AS IdSanadKarshenas,
  MAX(IF(N = 1, IdKarshenas, NULL)) AS IdKarshenas1, MAX(IF(N = 1, Price, NULL)) AS PriceNerkhSabetKarshenas1, MAX(IF(N = 1, KarshenasName, NULL)) AS KarshenasName1,
  MAX(IF(N = 2, IdKarshenas, NULL)) AS IdKarshenas2, MAX(IF(N = 2, Price, NULL)) AS PriceNerkhSabetKarshenas2, MAX(IF(N = 2, KarshenasName, NULL)) AS KarshenasName2,
  MAX(IF(N = 3, IdKarshenas, NULL)) AS IdKarshenas3, MAX(IF(N = 3, Price, NULL)) AS PriceNerkhSabetKarshenas3, MAX(IF(N = 3, KarshenasName, NULL)) AS KarshenasName3,
  MAX(IF(N = 4, IdKarshenas, NULL)) AS IdKarshenas4, MAX(IF(N = 4, Price, NULL)) AS PriceNerkhSabetKarshenas4, MAX(IF(N = 4, KarshenasName, NULL)) AS KarshenasName4,
  MAX(IF(N = 5, IdKarshenas, NULL)) AS IdKarshenas5, MAX(IF(N = 5, Price, NULL)) AS PriceNerkhSabetKarshenas5, MAX(IF(N = 5, KarshenasName, NULL)) AS KarshenasName5
FROM (SELECT sd.IdSanad, sd.IdKarshenas, sd.Bedehkar AS Price, CONCAT(IFNULL(k.Name,''), ' ', IFNULL(k.Family,'')) AS KarshenasName,
        ROW_NUMBER() OVER (PARTITION BY sd.IdSanad ORDER BY sd.Id) AS N
      FROM tblSanadDetails sd
      JOIN (SELECT IdSanad, IdKarshenas FROM tblSabteMelk UNION ALL SELECT IdSanad, IdKarshenas FROM tblSabteChangeMelk
            UNION ALL SELECT IdSanad, IdKarshenas FROM tblSabtePhone UNION ALL SELECT IdSanad, IdKarshenas FROM tblSabteVam
            UNION ALL SELECT IdSanad, IdKarshenas FROM tblSabteSarGhofli UNION ALL SELECT IdSanad, IdKarshenas FROM tblSabtePishForoosh
            UNION ALL SELECT IdSanad, IdKarshenas FROM tblSabteRahnEjare) m ON m.IdSanad = sd.IdSanad
      LEFT JOIN tblKarshenas k ON k.Id = sd.IdKarshenas
      WHERE sd.IdKol = 103 AND sd.IdKarshenas IS NOT NULL AND NOT (sd.IdKarshenas <=> m.IdKarshenas)) x
GROUP BY IdSanad;

CREATE OR REPLACE VIEW VIEW_SabteMelk AS
SELECT d.*, pf.Name AS NameForoshande, pf.Family AS FamilyForoshande, pf.TelNumber1 AS TelNumber1Foroshande, pf.TelNumber2 AS TelNumber2Foroshande,
  pf.FaxNumber AS FaxForoshande, pf.Mobil AS MobilForoshande, pf.Address AS AddressForoshande, pk.Name AS NameKharidar, pk.Family AS FamilyKharidar, pk.TelNumber1 AS TelNumber1Kharidar, pk.TelNumber2 AS TelNumber2Kharidar,
  pk.FaxNumber AS FaxKharidar, pk.Mobil AS MobilKharidar, pk.Address AS AddressKharidar, CONCAT(IFNULL(ka.Name,''), ' ', IFNULL(ka.Family,'')) AS Karshenas, ka.Name AS NameKarshenas, ka.Family AS FamilyKarshenas,
  nka.Name AS NerkhKarshenas,
  nf.Name AS NerkhForoshande, nf.PriceAz AS PriceAzNerkhForoshande, nf.PriceTa AS PriceTaNerkhForoshande, nf.PriceTajamo AS PriceTajamoForoshande,
  nf.PriceNerkh AS PriceNerkhPelekaniForoshande, nf.IdNerkhGroup AS IdNerkhGroupForoshande, gf.Name AS NameNerkhGroupForoshande, nk.Name AS NerkhKharidar, nk.PriceAz AS PriceAzNerkhKharidar, nk.PriceTa AS PriceTaNerkhKharidar, nk.PriceTajamo AS PriceTajamoKharidar,
  nk.PriceNerkh AS PriceNerkhPelekaniKharidar, nk.IdNerkhGroup AS IdNerkhGroupKharidar, gk.Name AS NameNerkhGroupKharidar,
  l.Address AS AddressMelk, x.*
FROM tblSabteMelk d
LEFT JOIN tblPersons pf ON pf.Id = d.IdPersonsForoshande
LEFT JOIN tblPersons pk ON pk.Id = d.IdPersonsKharidar
LEFT JOIN tblFacilityHome l ON l.Id = d.IdFacilityHome
LEFT JOIN tblKarshenas ka ON ka.Id = d.IdKarshenas
LEFT JOIN tblNerkhKarshenas nka ON nka.Id = d.IdNerkhKarshenas
LEFT JOIN tblNerkh nf ON nf.Id = d.IdNerkhForoshande
LEFT JOIN tblNerkhGroup gf ON gf.Id = nf.IdNerkhGroup
LEFT JOIN tblNerkh nk ON nk.Id = d.IdNerkhKharidar
LEFT JOIN tblNerkhGroup gk ON gk.Id = nk.IdNerkhGroup
LEFT JOIN VIEW_SabteKarshenas x ON x.IdSanadKarshenas = d.IdSanad;

CREATE OR REPLACE VIEW VIEW_SabtePishForoosh AS
SELECT d.*, pf.Name AS NameForoshande, pf.Family AS FamilyForoshande, pf.TelNumber1 AS TelNumber1Foroshande, pf.TelNumber2 AS TelNumber2Foroshande,
  pf.FaxNumber AS FaxForoshande, pf.Mobil AS MobilForoshande, pf.Address AS AddressForoshande, pk.Name AS NameKharidar, pk.Family AS FamilyKharidar, pk.TelNumber1 AS TelNumber1Kharidar, pk.TelNumber2 AS TelNumber2Kharidar,
  pk.FaxNumber AS FaxKharidar, pk.Mobil AS MobilKharidar, pk.Address AS AddressKharidar, CONCAT(IFNULL(ka.Name,''), ' ', IFNULL(ka.Family,'')) AS Karshenas, ka.Name AS NameKarshenas, ka.Family AS FamilyKarshenas,
  nka.Name AS NerkhKarshenas,
  nf.Name AS NerkhForoshande, nf.PriceAz AS PriceAzNerkhForoshande, nf.PriceTa AS PriceTaNerkhForoshande, nf.PriceTajamo AS PriceTajamoForoshande,
  nf.PriceNerkh AS PriceNerkhPelekaniForoshande, nf.IdNerkhGroup AS IdNerkhGroupForoshande, gf.Name AS NameNerkhGroupForoshande, nk.Name AS NerkhKharidar, nk.PriceAz AS PriceAzNerkhKharidar, nk.PriceTa AS PriceTaNerkhKharidar, nk.PriceTajamo AS PriceTajamoKharidar,
  nk.PriceNerkh AS PriceNerkhPelekaniKharidar, nk.IdNerkhGroup AS IdNerkhGroupKharidar, gk.Name AS NameNerkhGroupKharidar,
  l.Address AS AddressMelk, x.*
FROM tblSabtePishForoosh d
LEFT JOIN tblPersons pf ON pf.Id = d.IdPersonsForoshande
LEFT JOIN tblPersons pk ON pk.Id = d.IdPersonsKharidar
LEFT JOIN tblPishForoosh l ON l.Id = d.IdPishForoosh
LEFT JOIN tblKarshenas ka ON ka.Id = d.IdKarshenas
LEFT JOIN tblNerkhKarshenas nka ON nka.Id = d.IdNerkhKarshenas
LEFT JOIN tblNerkh nf ON nf.Id = d.IdNerkhForoshande
LEFT JOIN tblNerkhGroup gf ON gf.Id = nf.IdNerkhGroup
LEFT JOIN tblNerkh nk ON nk.Id = d.IdNerkhKharidar
LEFT JOIN tblNerkhGroup gk ON gk.Id = nk.IdNerkhGroup
LEFT JOIN VIEW_SabteKarshenas x ON x.IdSanadKarshenas = d.IdSanad;

CREATE OR REPLACE VIEW VIEW_SabtePhone AS
SELECT d.*, pf.Name AS NameForoshande, pf.Family AS FamilyForoshande, pf.TelNumber1 AS TelNumber1Foroshande, pf.TelNumber2 AS TelNumber2Foroshande,
  pf.FaxNumber AS FaxForoshande, pf.Mobil AS MobilForoshande, pf.Address AS AddressForoshande, pk.Name AS NameKharidar, pk.Family AS FamilyKharidar, pk.TelNumber1 AS TelNumber1Kharidar, pk.TelNumber2 AS TelNumber2Kharidar,
  pk.FaxNumber AS FaxKharidar, pk.Mobil AS MobilKharidar, pk.Address AS AddressKharidar, CONCAT(IFNULL(ka.Name,''), ' ', IFNULL(ka.Family,'')) AS Karshenas, ka.Name AS NameKarshenas, ka.Family AS FamilyKarshenas,
  nka.Name AS NerkhKarshenas,
  nf.Name AS NerkhForoshande, nf.PriceAz AS PriceAzNerkhForoshande, nf.PriceTa AS PriceTaNerkhForoshande, nf.PriceTajamo AS PriceTajamoForoshande,
  nf.PriceNerkh AS PriceNerkhPelekaniForoshande, nf.IdNerkhGroup AS IdNerkhGroupForoshande, gf.Name AS NameNerkhGroupForoshande, nk.Name AS NerkhKharidar, nk.PriceAz AS PriceAzNerkhKharidar, nk.PriceTa AS PriceTaNerkhKharidar, nk.PriceTajamo AS PriceTajamoKharidar,
  nk.PriceNerkh AS PriceNerkhPelekaniKharidar, nk.IdNerkhGroup AS IdNerkhGroupKharidar, gk.Name AS NameNerkhGroupKharidar,
  l.TelNumber, x.*
FROM tblSabtePhone d
LEFT JOIN tblPersons pf ON pf.Id = d.IdPersonsForoshande
LEFT JOIN tblPersons pk ON pk.Id = d.IdPersonsKharidar
LEFT JOIN tblPhone l ON l.Id = d.IdPhone
LEFT JOIN tblKarshenas ka ON ka.Id = d.IdKarshenas
LEFT JOIN tblNerkhKarshenas nka ON nka.Id = d.IdNerkhKarshenas
LEFT JOIN tblNerkh nf ON nf.Id = d.IdNerkhForoshande
LEFT JOIN tblNerkhGroup gf ON gf.Id = nf.IdNerkhGroup
LEFT JOIN tblNerkh nk ON nk.Id = d.IdNerkhKharidar
LEFT JOIN tblNerkhGroup gk ON gk.Id = nk.IdNerkhGroup
LEFT JOIN VIEW_SabteKarshenas x ON x.IdSanadKarshenas = d.IdSanad;

-- IdFacilityHome: the deal's listing, the list's "sale request code" column.
CREATE OR REPLACE VIEW VIEW_SabteVam AS
SELECT d.*, pf.Name AS NameForoshande, pf.Family AS FamilyForoshande, pf.TelNumber1 AS TelNumber1Foroshande, pf.TelNumber2 AS TelNumber2Foroshande,
  pf.FaxNumber AS FaxForoshande, pf.Mobil AS MobilForoshande, pf.Address AS AddressForoshande, pk.Name AS NameKharidar, pk.Family AS FamilyKharidar, pk.TelNumber1 AS TelNumber1Kharidar, pk.TelNumber2 AS TelNumber2Kharidar,
  pk.FaxNumber AS FaxKharidar, pk.Mobil AS MobilKharidar, pk.Address AS AddressKharidar, CONCAT(IFNULL(ka.Name,''), ' ', IFNULL(ka.Family,'')) AS Karshenas, ka.Name AS NameKarshenas, ka.Family AS FamilyKarshenas,
  nka.Name AS NerkhKarshenas,
  nf.Name AS NerkhForoshande, nf.PriceAz AS PriceAzNerkhForoshande, nf.PriceTa AS PriceTaNerkhForoshande, nf.PriceTajamo AS PriceTajamoForoshande,
  nf.PriceNerkh AS PriceNerkhPelekaniForoshande, nf.IdNerkhGroup AS IdNerkhGroupForoshande, gf.Name AS NameNerkhGroupForoshande, nk.Name AS NerkhKharidar, nk.PriceAz AS PriceAzNerkhKharidar, nk.PriceTa AS PriceTaNerkhKharidar, nk.PriceTajamo AS PriceTajamoKharidar,
  nk.PriceNerkh AS PriceNerkhPelekaniKharidar, nk.IdNerkhGroup AS IdNerkhGroupKharidar, gk.Name AS NameNerkhGroupKharidar,
  l.PriceVam, d.IdVam AS IdFacilityHome, x.*
FROM tblSabteVam d
LEFT JOIN tblPersons pf ON pf.Id = d.IdPersonsForoshande
LEFT JOIN tblPersons pk ON pk.Id = d.IdPersonsKharidar
LEFT JOIN tblVam l ON l.Id = d.IdVam
LEFT JOIN tblKarshenas ka ON ka.Id = d.IdKarshenas
LEFT JOIN tblNerkhKarshenas nka ON nka.Id = d.IdNerkhKarshenas
LEFT JOIN tblNerkh nf ON nf.Id = d.IdNerkhForoshande
LEFT JOIN tblNerkhGroup gf ON gf.Id = nf.IdNerkhGroup
LEFT JOIN tblNerkh nk ON nk.Id = d.IdNerkhKharidar
LEFT JOIN tblNerkhGroup gk ON gk.Id = nk.IdNerkhGroup
LEFT JOIN VIEW_SabteKarshenas x ON x.IdSanadKarshenas = d.IdSanad;

-- IdFacilityHome: the deal's listing ("sale request code"); AddressMelk: that listing's address.
CREATE OR REPLACE VIEW VIEW_SabteSarGhofli AS
SELECT d.*, pf.Name AS NameForoshande, pf.Family AS FamilyForoshande, pf.TelNumber1 AS TelNumber1Foroshande, pf.TelNumber2 AS TelNumber2Foroshande,
  pf.FaxNumber AS FaxForoshande, pf.Mobil AS MobilForoshande, pf.Address AS AddressForoshande, pk.Name AS NameKharidar, pk.Family AS FamilyKharidar, pk.TelNumber1 AS TelNumber1Kharidar, pk.TelNumber2 AS TelNumber2Kharidar,
  pk.FaxNumber AS FaxKharidar, pk.Mobil AS MobilKharidar, pk.Address AS AddressKharidar, CONCAT(IFNULL(ka.Name,''), ' ', IFNULL(ka.Family,'')) AS Karshenas, ka.Name AS NameKarshenas, ka.Family AS FamilyKarshenas,
  nka.Name AS NerkhKarshenas,
  nf.Name AS NerkhForoshande, nf.PriceAz AS PriceAzNerkhForoshande, nf.PriceTa AS PriceTaNerkhForoshande, nf.PriceTajamo AS PriceTajamoForoshande,
  nf.PriceNerkh AS PriceNerkhPelekaniForoshande, nf.IdNerkhGroup AS IdNerkhGroupForoshande, gf.Name AS NameNerkhGroupForoshande, nk.Name AS NerkhKharidar, nk.PriceAz AS PriceAzNerkhKharidar, nk.PriceTa AS PriceTaNerkhKharidar, nk.PriceTajamo AS PriceTajamoKharidar,
  nk.PriceNerkh AS PriceNerkhPelekaniKharidar, nk.IdNerkhGroup AS IdNerkhGroupKharidar, gk.Name AS NameNerkhGroupKharidar,
  l.Address, l.Address AS AddressMelk, d.IdSarGhofli AS IdFacilityHome, x.*
FROM tblSabteSarGhofli d
LEFT JOIN tblPersons pf ON pf.Id = d.IdPersonsForoshande
LEFT JOIN tblPersons pk ON pk.Id = d.IdPersonsKharidar
LEFT JOIN tblSarGhofli l ON l.Id = d.IdSarGhofli
LEFT JOIN tblKarshenas ka ON ka.Id = d.IdKarshenas
LEFT JOIN tblNerkhKarshenas nka ON nka.Id = d.IdNerkhKarshenas
LEFT JOIN tblNerkh nf ON nf.Id = d.IdNerkhForoshande
LEFT JOIN tblNerkhGroup gf ON gf.Id = nf.IdNerkhGroup
LEFT JOIN tblNerkh nk ON nk.Id = d.IdNerkhKharidar
LEFT JOIN tblNerkhGroup gk ON gk.Id = nk.IdNerkhGroup
LEFT JOIN VIEW_SabteKarshenas x ON x.IdSanadKarshenas = d.IdSanad;

-- Kasr: the owner's rent commission rate as the list shows it (SoratKasr/MakhrajKasr); the list's owner and
-- tenant rate columns both search on it.
CREATE OR REPLACE VIEW VIEW_SabteRahnEjare AS
SELECT d.*, pf.Name AS NameForoshande, pf.Family AS FamilyForoshande, pf.TelNumber1 AS TelNumber1Foroshande, pf.TelNumber2 AS TelNumber2Foroshande,
  pf.FaxNumber AS FaxForoshande, pf.Mobil AS MobilForoshande, pf.Address AS AddressForoshande, pk.Name AS NameKharidar, pk.Family AS FamilyKharidar, pk.TelNumber1 AS TelNumber1Kharidar, pk.TelNumber2 AS TelNumber2Kharidar,
  pk.FaxNumber AS FaxKharidar, pk.Mobil AS MobilKharidar, pk.Address AS AddressKharidar, CONCAT(IFNULL(ka.Name,''), ' ', IFNULL(ka.Family,'')) AS Karshenas, ka.Name AS NameKarshenas, ka.Family AS FamilyKarshenas,
  nka.Name AS NerkhKarshenas,
  nf.Name AS NerkhForoshande, nf.PriceAz AS PriceAzNerkhForoshande, nf.PriceTa AS PriceTaNerkhForoshande, nf.PriceTajamo AS PriceTajamoForoshande,
  nf.PriceNerkh AS PriceNerkhPelekaniForoshande, nf.IdNerkhGroup AS IdNerkhGroupForoshande, gf.Name AS NameNerkhGroupForoshande, nk.Name AS NerkhKharidar, nk.PriceAz AS PriceAzNerkhKharidar, nk.PriceTa AS PriceTaNerkhKharidar, nk.PriceTajamo AS PriceTajamoKharidar,
  nk.PriceNerkh AS PriceNerkhPelekaniKharidar, nk.IdNerkhGroup AS IdNerkhGroupKharidar, gk.Name AS NameNerkhGroupKharidar,
  l.Address AS AddressMelk, nef.SoratKasr AS SoratKasrForoshande, nef.MakhrajKasr AS MakhrajKasrForoshande,
  nek.SoratKasr AS SoratKasrKharidar, nek.MakhrajKasr AS MakhrajKasrKharidar,
  CONCAT(nef.SoratKasr, '/', nef.MakhrajKasr) AS Kasr, x.*
FROM tblSabteRahnEjare d
LEFT JOIN tblPersons pf ON pf.Id = d.IdPersonsForoshande
LEFT JOIN tblPersons pk ON pk.Id = d.IdPersonsKharidar
LEFT JOIN tblRahnEjareFacilityHome l ON l.Id = d.IdRahnEjareFacilityHome
LEFT JOIN tblKarshenas ka ON ka.Id = d.IdKarshenas
LEFT JOIN tblNerkhKarshenas nka ON nka.Id = d.IdNerkhKarshenas
LEFT JOIN tblNerkh nf ON nf.Id = d.IdNerkhForoshande
LEFT JOIN tblNerkhGroup gf ON gf.Id = nf.IdNerkhGroup
LEFT JOIN tblNerkh nk ON nk.Id = d.IdNerkhKharidar
LEFT JOIN tblNerkhGroup gk ON gk.Id = nk.IdNerkhGroup
LEFT JOIN tblNerkhEjare nef ON nef.Id = d.IdNerkhEjareForoshande
LEFT JOIN tblNerkhEjare nek ON nek.Id = d.IdNerkhEjareKharidar
LEFT JOIN VIEW_SabteKarshenas x ON x.IdSanadKarshenas = d.IdSanad;

-- PriceSabteForoshande2: the list's search name for the second party's price (PriceSabtForoshande2).
CREATE OR REPLACE VIEW VIEW_SabteChangeMelk AS
SELECT d.*, p1.Name AS NameForoshande1, p1.Family AS FamilyForoshande1, p1.TelNumber1 AS TelNumber1Foroshande1, p1.TelNumber2 AS TelNumber2Foroshande1,
  p1.FaxNumber AS FaxForoshande1, p1.Mobil AS MobilForoshande1, p1.Address AS AddressForoshande1, p2.Name AS NameForoshande2, p2.Family AS FamilyForoshande2, p2.TelNumber1 AS TelNumber1Foroshande2, p2.TelNumber2 AS TelNumber2Foroshande2,
  p2.FaxNumber AS FaxForoshande2, p2.Mobil AS MobilForoshande2, p2.Address AS AddressForoshande2, CONCAT(IFNULL(ka.Name,''), ' ', IFNULL(ka.Family,'')) AS Karshenas, ka.Name AS NameKarshenas, ka.Family AS FamilyKarshenas,
  nka.Name AS NerkhKarshenas,
  nf.Name AS NerkhForoshande, nf.PriceAz AS PriceAzNerkhForoshande, nf.PriceTa AS PriceTaNerkhForoshande, nf.PriceTajamo AS PriceTajamoForoshande,
  nf.PriceNerkh AS PriceNerkhPelekaniForoshande, nf.IdNerkhGroup AS IdNerkhGroupForoshande, gf.Name AS NameNerkhGroupForoshande, nk.Name AS NerkhKharidar, nk.PriceAz AS PriceAzNerkhKharidar, nk.PriceTa AS PriceTaNerkhKharidar, nk.PriceTajamo AS PriceTajamoKharidar,
  nk.PriceNerkh AS PriceNerkhPelekaniKharidar, nk.IdNerkhGroup AS IdNerkhGroupKharidar, gk.Name AS NameNerkhGroupKharidar,
  l1.Address AS AddressMelk1, l2.Address AS AddressMelk2,
  IFNULL(d.PriceSabtForoshande1,0) - IFNULL(d.PriceVamSabtForoshande1,0) AS PriceKhales1,
  IFNULL(d.PriceSabtForoshande2,0) - IFNULL(d.PriceVamSabtForoshande2,0) AS PriceKhales2,
  d.PriceSabtForoshande2 AS PriceSabteForoshande2, x.*
FROM tblSabteChangeMelk d
LEFT JOIN tblPersons p1 ON p1.Id = d.IdPersonsForoshande1
LEFT JOIN tblPersons p2 ON p2.Id = d.IdPersonsForoshande2
LEFT JOIN tblFacilityHome l1 ON l1.Id = d.IdFacilityHome1
LEFT JOIN tblFacilityHome l2 ON l2.Id = d.IdFacilityHome2
LEFT JOIN tblKarshenas ka ON ka.Id = d.IdKarshenas
LEFT JOIN tblNerkhKarshenas nka ON nka.Id = d.IdNerkhKarshenas
LEFT JOIN tblNerkh nf ON nf.Id = d.IdNerkhForoshande
LEFT JOIN tblNerkhGroup gf ON gf.Id = nf.IdNerkhGroup
LEFT JOIN tblNerkh nk ON nk.Id = d.IdNerkhKharidar
LEFT JOIN tblNerkhGroup gk ON gk.Id = nk.IdNerkhGroup
LEFT JOIN VIEW_SabteKarshenas x ON x.IdSanadKarshenas = d.IdSanad;

CREATE OR REPLACE VIEW VIEW_Sanad_Moamele AS
SELECT sd.Id AS IdSanadDetails, sd.IdSanad, s.SanadDate, s.IdOperation, s.IdAmlakOperation, s.IdSal, s.IdRelationIdSanad, s.UserEditor,
  sd.IdKol, ko.Name AS Kol, sd.IdMoein, mo.Name AS Moein, sd.Bedehkar, sd.Bestankar, sd.Description,
  sd.IdPersons, sd.IdKarshenas, sd.IdCashier, sd.IdHazine,
  sd.IdSabteMelk, sd.IdSabteChangeMelk, sd.IdSabtePhone, sd.IdSabteVam, sd.IdSabteSarGhofli, sd.IdSabtePishForoosh, sd.IdSabteRahnEjare,
  sd.IdPersonForoshandeMoein, sd.IdPersonKharidarMoein,
  pk.Name AS NameKharidar, pk.Family AS FamilyKharidar, pk.TelNumber1 AS TelNumber1Kharidar, pk.TelNumber2 AS TelNumber2Kharidar,
  pk.FaxNumber AS FaxNumberKharidar, pk.Mobil AS MobilKharidar, pk.Address AS AddressKharidar
FROM tblSanadDetails sd
JOIN tblSanad s ON s.Id = sd.IdSanad
LEFT JOIN tblKol ko ON ko.Id = sd.IdKol
LEFT JOIN tblMoein mo ON mo.Id = sd.IdMoein
LEFT JOIN tblPersons pk ON pk.Id = sd.IdPersonKharidarMoein;

CREATE OR REPLACE VIEW VIEW_DaryaftEjare AS
SELECT sd.IdSanad AS Id, s.SanadDate, s.IdOperation, s.IdSal, s.UserEditor, sd.IdCashier,
  CONCAT(IFNULL(c.Name,''), ' ', IFNULL(c.Family,'')) AS Cashier, sd.Bedehkar, sd.Bestankar, sd.Description,
  x.IdPersonForoshandeMoein, CONCAT(IFNULL(pm.Name,''), ' ', IFNULL(pm.Family,'')) AS Malek,
  pm.TelNumber1 AS TelNumber1Malek, pm.TelNumber2 AS TelNumber2Malek, pm.FaxNumber AS FaxNumberMalek, pm.Mobil AS MobilMalek, pm.Address AS AddressMalek,
  x.IdPersonKharidarMoein, CONCAT(IFNULL(pt.Name,''), ' ', IFNULL(pt.Family,'')) AS Mostajer,
  pt.TelNumber1 AS TelNumber1Mostajer, pt.TelNumber2 AS TelNumber2Mostajer, pt.FaxNumber AS FaxNumberMostajer, pt.Mobil AS MobilMostajer, pt.Address AS AddressMostajer,
  x.IdSabteRahnEjare
FROM tblSanadDetails sd
JOIN tblSanad s ON s.Id = sd.IdSanad
LEFT JOIN tblCashier c ON c.Id = sd.IdCashier
LEFT JOIN (SELECT IdSanad, MAX(IdPersonForoshandeMoein) AS IdPersonForoshandeMoein, MAX(IdPersonKharidarMoein) AS IdPersonKharidarMoein,
                  MAX(IdSabteRahnEjare) AS IdSabteRahnEjare
           FROM tblSanadDetails GROUP BY IdSanad) x ON x.IdSanad = sd.IdSanad
LEFT JOIN tblPersons pm ON pm.Id = x.IdPersonForoshandeMoein
LEFT JOIN tblPersons pt ON pt.Id = x.IdPersonKharidarMoein
WHERE sd.IdKol = 100;

CREATE OR REPLACE VIEW VIEW_PardakhtEjare AS
SELECT sd.IdSanad AS Id, s.SanadDate, s.IdOperation, s.IdSal, s.UserEditor, sd.IdCashier,
  CONCAT(IFNULL(c.Name,''), ' ', IFNULL(c.Family,'')) AS Cashier, sd.Bedehkar, sd.Bestankar, sd.Description,
  x.IdPersonForoshandeMoein, CONCAT(IFNULL(pm.Name,''), ' ', IFNULL(pm.Family,'')) AS Malek,
  pm.TelNumber1 AS TelNumber1Malek, pm.TelNumber2 AS TelNumber2Malek, pm.FaxNumber AS FaxNumberMalek, pm.Mobil AS MobilMalek, pm.Address AS AddressMalek,
  x.IdPersonKharidarMoein, CONCAT(IFNULL(pt.Name,''), ' ', IFNULL(pt.Family,'')) AS Mostajer,
  pt.TelNumber1 AS TelNumber1Mostajer, pt.TelNumber2 AS TelNumber2Mostajer, pt.FaxNumber AS FaxNumberMostajer, pt.Mobil AS MobilMostajer, pt.Address AS AddressMostajer,
  x.IdSabteRahnEjare
FROM tblSanadDetails sd
JOIN tblSanad s ON s.Id = sd.IdSanad
LEFT JOIN tblCashier c ON c.Id = sd.IdCashier
LEFT JOIN (SELECT IdSanad, MAX(IdPersonForoshandeMoein) AS IdPersonForoshandeMoein, MAX(IdPersonKharidarMoein) AS IdPersonKharidarMoein,
                  MAX(IdSabteRahnEjare) AS IdSabteRahnEjare
           FROM tblSanadDetails GROUP BY IdSanad) x ON x.IdSanad = sd.IdSanad
LEFT JOIN tblPersons pm ON pm.Id = x.IdPersonForoshandeMoein
LEFT JOIN tblPersons pt ON pt.Id = x.IdPersonKharidarMoein
WHERE sd.IdKol = 100;

CREATE OR REPLACE VIEW VIEW_DaryaftKomisiyoun AS
SELECT sd.IdSanad AS Id, s.SanadDate, s.IdOperation, s.IdSal, s.UserEditor, c.IdCashier,
  CONCAT(IFNULL(ca.Name,''), ' ', IFNULL(ca.Family,'')) AS Cashier, sd.Bestankar, sd.Description,
  sd.IdPersons, CONCAT(IFNULL(p.Name,''), ' ', IFNULL(p.Family,'')) AS Persons, p.TelNumber1, p.TelNumber2, p.FaxNumber, p.Mobil, p.Address,
  sd.IdSabteMelk, sd.IdSabteChangeMelk, sd.IdSabtePhone, sd.IdSabteVam, sd.IdSabteSarGhofli, sd.IdSabtePishForoosh, sd.IdSabteRahnEjare
FROM tblSanadDetails sd
JOIN tblSanad s ON s.Id = sd.IdSanad
JOIN tblSanadDetails c ON c.IdSanad = sd.IdSanad AND c.IdKol = 100
LEFT JOIN tblCashier ca ON ca.Id = c.IdCashier
LEFT JOIN tblPersons p ON p.Id = sd.IdPersons
WHERE sd.IdKol = 101 AND sd.Bestankar <> 0 AND s.IdOperation = 7; -- the commission's own operation (ArrOfOperationSoftWare(7))

CREATE OR REPLACE VIEW VIEW_PardakhtKarshenas AS
SELECT sd.IdSanad AS Id, s.SanadDate, s.IdOperation, s.IdSal, s.UserEditor, sd.IdCashier,
  CONCAT(IFNULL(ca.Name,''), ' ', IFNULL(ca.Family,'')) AS Cashier, sd.Bedehkar, sd.Bestankar, sd.Description,
  x.IdKarshenas, CONCAT(IFNULL(ka.Name,''), ' ', IFNULL(ka.Family,'')) AS Karshenas, x.IdSabteMelk, x.IdSabteChangeMelk, x.IdSabtePhone, x.IdSabteVam, x.IdSabteSarGhofli, x.IdSabtePishForoosh, x.IdSabteRahnEjare
FROM tblSanadDetails sd
JOIN tblSanad s ON s.Id = sd.IdSanad
LEFT JOIN tblCashier ca ON ca.Id = sd.IdCashier
LEFT JOIN (SELECT IdSanad, MAX(IdKarshenas) AS IdKarshenas, MAX(IdSabteMelk) AS IdSabteMelk, MAX(IdSabteChangeMelk) AS IdSabteChangeMelk, MAX(IdSabtePhone) AS IdSabtePhone,
                  MAX(IdSabteVam) AS IdSabteVam, MAX(IdSabteSarGhofli) AS IdSabteSarGhofli, MAX(IdSabtePishForoosh) AS IdSabtePishForoosh,
                  MAX(IdSabteRahnEjare) AS IdSabteRahnEjare
           FROM tblSanadDetails GROUP BY IdSanad) x ON x.IdSanad = sd.IdSanad
LEFT JOIN tblKarshenas ka ON ka.Id = x.IdKarshenas
WHERE sd.IdKol = 100;

CREATE OR REPLACE VIEW VIEW_JabejaeaVajheSandogh AS
SELECT sd.IdSanad AS Id, sd.Id AS IdSanadDetails, s.SanadDate, s.IdOperation, s.IdSal, s.UserEditor, sd.IdCashier,
  CONCAT(IFNULL(ca.Name,''), ' ', IFNULL(ca.Family,'')) AS Cashier, sd.Bedehkar, sd.Bestankar, sd.Description
FROM tblSanadDetails sd
JOIN tblSanad s ON s.Id = sd.IdSanad
LEFT JOIN tblCashier ca ON ca.Id = sd.IdCashier
WHERE sd.IdKol = 100
  AND NOT EXISTS (SELECT 1 FROM tblSanadDetails o WHERE o.IdSanad = sd.IdSanad AND o.IdKol <> 100);

CREATE OR REPLACE VIEW VIEW_Gozaresh_Daramad AS
SELECT sd.IdSanad, sd.IdSanad AS Id, s.SanadDate, s.IdOperation, s.IdSal, sd.IdKol, ko.Name AS Kol, sd.Bedehkar, sd.Bestankar, sd.Description, sd.IdMoein AS IdMoeinDaramad, mo.Name AS MoeinDaramad
FROM tblSanadDetails sd
JOIN tblSanad s ON s.Id = sd.IdSanad
LEFT JOIN tblKol ko ON ko.Id = sd.IdKol
LEFT JOIN tblMoein mo ON mo.Id = sd.IdMoein
WHERE sd.IdKol = 105;

CREATE OR REPLACE VIEW VIEW_Gozaresh_Hazine AS
SELECT sd.IdSanad, sd.IdSanad AS Id, s.SanadDate, s.IdOperation, s.IdSal, sd.IdKol, ko.Name AS Kol, sd.Bedehkar, sd.Bestankar, sd.Description, sd.IdHazine, h.Name AS Hazine, sd.IdKarshenas
FROM tblSanadDetails sd
JOIN tblSanad s ON s.Id = sd.IdSanad
LEFT JOIN tblKol ko ON ko.Id = sd.IdKol
LEFT JOIN tblHazine h ON h.Id = sd.IdHazine
WHERE sd.IdKol = 103 AND sd.IdHazine IS NOT NULL;

CREATE OR REPLACE VIEW VIEW_Gozaresh_Hazine_Karshenas AS
SELECT sd.IdSanad, sd.IdSanad AS Id, s.SanadDate, s.IdOperation, s.IdSal, k2.Id AS IdKol, k2.Name AS Kol,
  sd.Bedehkar, sd.Bestankar, sd.Description, sd.IdKarshenas, ka.Name, ka.Family, sd.IdHazine
FROM tblSanadDetails sd
JOIN tblSanad s ON s.Id = sd.IdSanad
JOIN tblKol k2 ON k2.Id = 102
LEFT JOIN tblKarshenas ka ON ka.Id = sd.IdKarshenas
WHERE sd.IdKol = 103 AND sd.IdKarshenas IS NOT NULL;

CREATE OR REPLACE VIEW VIEW_Gozaresh_Karshenas AS
SELECT sd.IdSanad, sd.IdSanad AS Id, s.SanadDate, s.IdOperation, s.IdSal, sd.IdKol, ko.Name AS Kol, sd.Bedehkar, sd.Bestankar, sd.Description, sd.IdKarshenas, CONCAT(IFNULL(ka.Name,''), ' ', IFNULL(ka.Family,'')) AS Karshenas
FROM tblSanadDetails sd
JOIN tblSanad s ON s.Id = sd.IdSanad
LEFT JOIN tblKol ko ON ko.Id = sd.IdKol
LEFT JOIN tblKarshenas ka ON ka.Id = sd.IdKarshenas
WHERE sd.IdKol = 102;

CREATE OR REPLACE VIEW VIEW_Gozaresh_MandePersons AS
SELECT sd.IdSanad, sd.IdSanad AS Id, s.SanadDate, s.IdOperation, s.IdSal, sd.IdKol, ko.Name AS Kol, sd.Bedehkar, sd.Bestankar, sd.Description, sd.IdPersons, CONCAT(IFNULL(p.Name,''), ' ', IFNULL(p.Family,'')) AS Persons,
  sd.IdPersonForoshandeMoein, sd.IdPersonKharidarMoein
FROM tblSanadDetails sd
JOIN tblSanad s ON s.Id = sd.IdSanad
LEFT JOIN tblKol ko ON ko.Id = sd.IdKol
LEFT JOIN tblPersons p ON p.Id = sd.IdPersons
WHERE sd.IdKol = 101;

CREATE OR REPLACE VIEW VIEW_Gozaresh_SandoghDaran AS
SELECT sd.IdSanad, sd.IdSanad AS Id, s.SanadDate, s.IdOperation, s.IdSal, sd.IdKol, ko.Name AS Kol, sd.Bedehkar, sd.Bestankar, sd.Description, sd.IdCashier, CONCAT(IFNULL(c.Name,''), ' ', IFNULL(c.Family,'')) AS Cashier
FROM tblSanadDetails sd
JOIN tblSanad s ON s.Id = sd.IdSanad
LEFT JOIN tblKol ko ON ko.Id = sd.IdKol
LEFT JOIN tblCashier c ON c.Id = sd.IdCashier
WHERE sd.IdKol = 100;

CREATE OR REPLACE VIEW VIEW_Gozaresh_Ejare AS
SELECT sd.IdSanad, sd.IdSanad AS Id, s.SanadDate, s.IdOperation, s.IdSal, sd.IdKol, ko.Name AS Kol, sd.Bedehkar, sd.Bestankar, sd.Description, sd.IdPersons,
  sd.IdPersonForoshandeMoein, CONCAT(IFNULL(pm.Name,''), ' ', IFNULL(pm.Family,'')) AS Malek,
  sd.IdPersonKharidarMoein, CONCAT(IFNULL(pt.Name,''), ' ', IFNULL(pt.Family,'')) AS Mostajer
FROM tblSanadDetails sd
JOIN tblSanad s ON s.Id = sd.IdSanad
LEFT JOIN tblKol ko ON ko.Id = sd.IdKol
LEFT JOIN tblPersons pm ON pm.Id = sd.IdPersonForoshandeMoein
LEFT JOIN tblPersons pt ON pt.Id = sd.IdPersonKharidarMoein
WHERE sd.IdKol = 101 AND sd.IdPersonForoshandeMoein IS NOT NULL AND sd.IdPersonKharidarMoein IS NOT NULL;

CREATE OR REPLACE VIEW VIEW_Gozaresh_SoudZiyan AS
SELECT sd.IdSanad, sd.IdSanad AS Id, s.SanadDate, s.IdOperation, s.IdSal, sd.IdKol, ko.Name AS Kol, sd.Bedehkar, sd.Bestankar, sd.Description, mo.Name AS MoeinDaramad, h.Name AS Hazine
FROM tblSanadDetails sd
JOIN tblSanad s ON s.Id = sd.IdSanad
LEFT JOIN tblKol ko ON ko.Id = sd.IdKol
LEFT JOIN tblMoein mo ON mo.Id = sd.IdMoein
LEFT JOIN tblHazine h ON h.Id = sd.IdHazine
WHERE sd.IdKol = 105 OR (sd.IdKol = 103 AND sd.IdHazine IS NOT NULL);
