-- Stand-in for the TAC catalog on SQL Server (Initial Catalog=TAC): TAC.db in the folder of the
-- SqlServerDataFolder app setting (default: the application folder). Price-list imports, the parts
-- copied from the parts database and the comparison views the diagnostic reports read.
CREATE TABLE PartsSecurity (
  Source TEXT COLLATE NOCASE, PartNumber TEXT COLLATE NOCASE, Description TEXT(128) COLLATE NOCASE, ListPrice DOUBLE,
  WorksheetName TEXT COLLATE NOCASE, ProductCategory TEXT COLLATE NOCASE, ProductType TEXT COLLATE NOCASE,
  ProductFamily TEXT COLLATE NOCASE, Supplier TEXT COLLATE NOCASE);
INSERT INTO PartsSecurity VALUES ('Pelco', 'CC3701H-2', 'Camera, day/night', 450.0, 'Cameras', 'Video', 'Camera', 'Spectra', 'Pelco');

CREATE TABLE PartsPricingTool (
  PartNumber TEXT COLLATE NOCASE, Description TEXT COLLATE NOCASE, ListPrice DOUBLE,
  WorksheetName TEXT COLLATE NOCASE, ProductCategory TEXT COLLATE NOCASE, Supplier TEXT COLLATE NOCASE);
INSERT INTO PartsPricingTool VALUES
  ('MA-418', 'Actuator, 2-position, 24 Vac, spring return', 152.0, 'Actuators', 'Valve Actuators', 'TAC'),
  ('VB-7213-0-4-04', 'Valve body, 3/4 in., 2-way', 212.0, 'Valves', 'Valve Bodies', 'TAC'),
  ('MNB-1000', 'Controller, unitary', 610.0, 'Controllers', 'Controllers', 'TAC');

CREATE TABLE PartsDs (
  MfgID TEXT COLLATE NOCASE, MfgPartNumber TEXT COLLATE NOCASE, MfgListPrice DOUBLE, Description TEXT COLLATE NOCASE,
  DescriptionShort TEXT COLLATE NOCASE, VendorID TEXT COLLATE NOCASE, VendorDiscountCode TEXT COLLATE NOCASE,
  SoccBitmap TEXT COLLATE NOCASE, PDF TEXT COLLATE NOCASE, PdfSubmittal TEXT COLLATE NOCASE, PdfInstall TEXT COLLATE NOCASE,
  PdfOther TEXT COLLATE NOCASE, DatabaseName TEXT COLLATE NOCASE, Category TEXT COLLATE NOCASE,
  P_TASK1 DOUBLE, P_TASK2 DOUBLE, P_TASK3 DOUBLE, P_TASK4 DOUBLE, P_TASK5 DOUBLE, P_TASK6 DOUBLE, P_TASK7 DOUBLE, P_TASK8 DOUBLE, P_TASK9 DOUBLE, P_TASK10 DOUBLE, P_TASK11 DOUBLE, P_TASK12 DOUBLE, P_TASK13 DOUBLE, P_TASK14 DOUBLE, P_TASK15 DOUBLE, P_TASK16 DOUBLE, P_TASK17 DOUBLE, P_TASK18 DOUBLE, P_TASK19 DOUBLE);
INSERT INTO PartsDs (MfgID, MfgPartNumber, MfgListPrice, Description, DatabaseName, Category, P_TASK1, P_TASK2, P_TASK7) VALUES
  ('TAC', 'MA-418', 150.0, 'Actuator, 2-position, 24 Vac, spring return', 'TAC', 'Actuators', 0.5, 0.25, 1.0),
  ('TAC', 'VB-7213-0-4-04', 210.0, 'Valve body, 3/4 in., 2-way, NPT, Cv 4.0', 'TAC', 'Valves', 0.75, 0.5, 1.5),
  ('TAC', 'TS-5711-850', 48.0, 'Temperature sensor, duct, 10k thermistor', 'TAC', 'Sensors', 0.25, NULL, 0.5);

CREATE VIEW PartsInBoth AS
  SELECT PartsPricingTool.PartNumber AS PartNumber, PartsDs.MfgPartNumber AS PartNumberDs,
    PartsPricingTool.PartNumber AS PartNumberTac, PartsDs.MfgPartNumber AS MfgPartNumber,
    PartsPricingTool.WorksheetName AS WorksheetName, PartsDs.MfgListPrice AS ListPriceDs,
    PartsPricingTool.ListPrice AS ListPriceTac, PartsPricingTool.Description AS Description
  FROM PartsDs INNER JOIN PartsPricingTool ON PartsDs.MfgPartNumber = PartsPricingTool.PartNumber;
CREATE VIEW PartsOnlyInTacPricing AS
  SELECT PartsPricingTool.PartNumber AS PartNumber, NULL AS PartNumberDs, PartsPricingTool.PartNumber AS PartNumberTac,
    NULL AS MfgPartNumber, PartsPricingTool.WorksheetName AS WorksheetName, PartsPricingTool.ListPrice AS ListPriceTac,
    PartsPricingTool.Description AS Description
  FROM PartsPricingTool WHERE PartNumber NOT IN (SELECT MfgPartNumber FROM PartsDs);
CREATE VIEW PartsOnlyInDs AS
  SELECT PartsDs.MfgPartNumber AS PartNumber, PartsDs.MfgPartNumber AS PartNumberDs, NULL AS PartNumberTac,
    PartsDs.MfgPartNumber AS MfgPartNumber, NULL AS WorksheetName, PartsDs.MfgListPrice AS ListPriceDs,
    PartsDs.Description AS Description
  FROM PartsDs WHERE MfgPartNumber NOT IN (SELECT PartNumber FROM PartsPricingTool);
CREATE VIEW PartsMergedDsAndTac AS
  SELECT PartNumber, PartNumberDs, PartNumberTac, MfgPartNumber, WorksheetName, Description FROM PartsInBoth
  UNION ALL SELECT PartNumber, PartNumberDs, PartNumberTac, MfgPartNumber, WorksheetName, Description FROM PartsOnlyInTacPricing
  UNION ALL SELECT PartNumber, PartNumberDs, PartNumberTac, MfgPartNumber, WorksheetName, Description FROM PartsOnlyInDs;
CREATE VIEW PartsInDsWithSoccTaskValues AS
  SELECT MfgPartNumber, Category, P_TASK1, P_TASK2, P_TASK3, P_TASK4, P_TASK5, P_TASK6, P_TASK7, P_TASK8, P_TASK9, P_TASK10, P_TASK11, P_TASK12, P_TASK13, P_TASK14, P_TASK15, P_TASK16, P_TASK17, P_TASK18, P_TASK19
  FROM PartsDs WHERE COALESCE(P_TASK1, P_TASK2, P_TASK3, P_TASK4, P_TASK5, P_TASK6, P_TASK7, P_TASK8, P_TASK9, P_TASK10, P_TASK11, P_TASK12, P_TASK13, P_TASK14, P_TASK15, P_TASK16, P_TASK17, P_TASK18, P_TASK19) IS NOT NULL;
