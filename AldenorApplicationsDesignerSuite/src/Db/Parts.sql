-- Parts database (Db\Parts.mdb and Db\Parts_Original.mdb): the tables, columns and saved queries
-- the program reads, a few sample parts from two vendors. Text compares without case, as in Jet.
CREATE TABLE tblDatabaseVersion (Version INT);
INSERT INTO tblDatabaseVersion VALUES (6);

CREATE TABLE DatabaseNames (DatabaseName TEXT COLLATE NOCASE PRIMARY KEY);
INSERT INTO DatabaseNames VALUES ('TAC'), ('BELIMO');

CREATE TABLE Companies (CompanyCode TEXT COLLATE NOCASE PRIMARY KEY, CompanyName TEXT COLLATE NOCASE);
INSERT INTO Companies VALUES ('TAC', 'TAC'), ('BEL', 'Belimo Aircontrols');

CREATE TABLE DiscountMultipliers (
  DatabaseName TEXT COLLATE NOCASE, VendorID TEXT COLLATE NOCASE, DiscountCode TEXT COLLATE NOCASE,
  DiscountMultiplier DOUBLE, PRIMARY KEY (DatabaseName, VendorID, DiscountCode));
INSERT INTO DiscountMultipliers VALUES
  ('TAC', 'TAC', 'A', 0.45), ('TAC', 'TAC', 'B', 0.5), ('BELIMO', 'BEL', 'A', 0.55);

CREATE TABLE Parts (
  MfgID TEXT COLLATE NOCASE, MfgPartNumber TEXT COLLATE NOCASE, MfgListPrice DOUBLE,
  Description TEXT COLLATE NOCASE, DescriptionShort TEXT COLLATE NOCASE,
  VendorID TEXT COLLATE NOCASE, VendorDiscountCode TEXT COLLATE NOCASE, SoccBitmap TEXT COLLATE NOCASE,
  PDF TEXT COLLATE NOCASE, PdfSubmittal TEXT COLLATE NOCASE, PdfInstall TEXT COLLATE NOCASE,
  PdfOther TEXT COLLATE NOCASE, DatabaseName TEXT COLLATE NOCASE, PRIMARY KEY (MfgID, MfgPartNumber));
INSERT INTO Parts VALUES
  ('TAC', 'VB-7213-0-4-04', 210.0, 'Valve body, 3/4 in., 2-way, NPT, Cv 4.0', '3/4" VALVE CV=4', 'TAC', 'A', 'VB2W', 'F-27292.pdf', 'F-27292.pdf', '', '', 'TAC'),
  ('TAC', 'VB-7213-0-4-06', 230.0, 'Valve body, 1 in., 2-way, NPT, Cv 6.3', '1" VALVE CV=6.3', 'TAC', 'A', 'VB2W', 'F-27292.pdf', 'F-27292.pdf', '', '', 'TAC'),
  ('TAC', 'MA-418', 150.0, 'Actuator, 2-position, 24 Vac, spring return', 'ACT 24V 2POS SR', 'TAC', 'B', 'ACT', 'F-26642.pdf', '', 'F-26642-I.pdf', '', 'TAC'),
  ('TAC', 'VF-7213-418-4-04', 360.0, 'Valve assembly, 3/4 in. with MA-418', '3/4" W/MA-418 CV=4', 'TAC', 'A', 'VA2W', 'F-27292.pdf', '', '', '', 'TAC'),
  ('TAC', 'TS-5711-850', 48.0, 'Temperature sensor, duct, 10k thermistor', 'DUCT TEMP SENSOR', 'TAC', 'B', 'SENS', 'F-25512.pdf', '', '', '', 'TAC'),
  ('TAC', 'TS-5721-850', 96.0, 'Temperature and humidity sensor, duct', 'DUCT TEMP/RH SENSOR', 'TAC', 'B', 'SENS', 'F-25514.pdf', '', '', '', 'TAC'),
  ('BEL', 'B215', 180.0, 'Characterized valve body, 1/2 in., Cv 4.7', '1/2" CCV CV=4.7', 'BEL', 'A', 'VB2W', 'B215.pdf', 'B215-S.pdf', '', '', 'BELIMO'),
  ('BEL', 'LF24-SR', 195.0, 'Actuator, modulating, 2-10 V, spring return', 'ACT 24V MOD SR', 'BEL', 'A', 'ACT', 'LF24-SR.pdf', '', '', 'LF24-SR-O.pdf', 'BELIMO'),
  ('BEL', 'B215+LF24-SR', 375.0, 'Valve assembly, 1/2 in. with LF24-SR', '1/2" W/LF24-SR CV=4.7', 'BEL', 'A', 'VA2W', 'B215.pdf', '', '', '', 'BELIMO');

-- ValvePipingDetail: the ValveDetails.vss master the valve legend draws for the body and its assemblies.
CREATE TABLE Parts_ValveBodies (
  MfgID TEXT COLLATE NOCASE, MfgPartNumber TEXT COLLATE NOCASE, DatabaseName TEXT COLLATE NOCASE,
  ValveBodySize INT, ValveBodySizeUnits INT, ValvePattern INT, ValveBodyStyle INT, ValveConnection INT,
  ValveCvRating DOUBLE, ValveBodyMaterial INT, ValveBodyRating INT, ValveBodySsTrim BIT,
  ValveFlowCharacteristics INT, ValveMediumLiquid BIT, ValvePipingDetail TEXT COLLATE NOCASE, PRIMARY KEY (MfgID, MfgPartNumber));
INSERT INTO Parts_ValveBodies VALUES
  ('TAC', 'VB-7213-0-4-04', 'TAC', 4, 0, 1, 1, 1, 4.0, 1, 1, 0, 1, 1, '2-Way Valve'),
  ('TAC', 'VB-7213-0-4-06', 'TAC', 5, 0, 1, 1, 1, 6.3, 1, 1, 0, 1, 1, '2-Way Valve'),
  ('BEL', 'B215', 'BELIMO', 2, 0, 1, 2, 1, 4.7, 1, 1, 1, 2, 1, '2-Way Valve');

CREATE TABLE Parts_Actuators (
  MfgID TEXT COLLATE NOCASE, MfgPartNumber TEXT COLLATE NOCASE, DatabaseName TEXT COLLATE NOCASE,
  ActuatorType INT, ActuatorSubType INT, ActuatorSignal INT, ActuatorSignalSubType INT,
  ActuatorSignalRange TEXT COLLATE NOCASE, ActuatorProductLine INT, ActuatorHasFailSafe BIT,
  ActuatorStrokeMovement INT, ActuatorPowerSourceFlags INT, ActuatorAuxSwitches INT,
  ActuatorPositionFeedback INT, ActuatorDeviceDamper BIT, ActuatorDeviceValve BIT,
  PRIMARY KEY (MfgID, MfgPartNumber));
INSERT INTO Parts_Actuators VALUES
  ('TAC', 'MA-418', 'TAC', 1, 1, 1, 1, '24 Vac', 1, 1, 1, 1, 0, 0, 0, 1),
  ('BEL', 'LF24-SR', 'BELIMO', 2, 2, 2, 2, '2-10 Vdc', 2, 1, 2, 1, 0, 1, 1, 1);

CREATE TABLE Parts_ValveAssemblies (
  MfgID TEXT COLLATE NOCASE, MfgPartNumber TEXT COLLATE NOCASE, DatabaseName TEXT COLLATE NOCASE,
  ValvePartBody TEXT COLLATE NOCASE, ValvePartActuator TEXT COLLATE NOCASE,
  ValveAssemblySignalRange TEXT COLLATE NOCASE, ValveHasFailSafe BIT, ValveFailSafePosition INT,
  PRIMARY KEY (MfgID, MfgPartNumber));
INSERT INTO Parts_ValveAssemblies VALUES
  ('TAC', 'VF-7213-418-4-04', 'TAC', 'VB-7213-0-4-04', 'MA-418', '24 Vac', 1, 1),
  ('BEL', 'B215+LF24-SR', 'BELIMO', 'B215', 'LF24-SR', '2-10 Vdc', 1, 2);

CREATE TABLE Parts_Sensors (
  MfgPartNumber TEXT COLLATE NOCASE PRIMARY KEY, NumberOfTerminals INT, NumberOfIoPoints INT,
  Configuration INT, ShowCommunicationTerminals BIT,
  IoType1 TEXT COLLATE NOCASE, IoType2 TEXT COLLATE NOCASE, IoType3 TEXT COLLATE NOCASE,
  IoContacts1 INT, IoContacts2 INT, IoContacts3 INT,
  ShapeTermText1 TEXT, ShapeTermText2 TEXT, ShapeTermText3 TEXT, ShapeTermText4 TEXT, ShapeTermText5 TEXT,
  ShapeTermText6 TEXT, ShapeTermText7 TEXT, ShapeTermText8 TEXT, ShapeTermText9 TEXT, ShapeTermText10 TEXT,
  ShapeTermText11 TEXT, ShapeTermText12 TEXT, ShapeTermText13 TEXT, ShapeTermText14 TEXT, ShapeTermText15 TEXT,
  ShapeTermText16 TEXT, ShapeTermText17 TEXT, ShapeTermText18 TEXT, ShapeTermText19 TEXT, ShapeTermText20 TEXT);
INSERT INTO Parts_Sensors (MfgPartNumber, NumberOfTerminals, NumberOfIoPoints, Configuration, ShowCommunicationTerminals,
  IoType1, IoContacts1, ShapeTermText1, ShapeTermText2) VALUES
  ('TS-5711-850', 2, 1, 1, 0, 'AI', 2, 'T1', 'T2');
INSERT INTO Parts_Sensors (MfgPartNumber, NumberOfTerminals, NumberOfIoPoints, Configuration, ShowCommunicationTerminals,
  IoType1, IoType2, IoContacts1, IoContacts2, ShapeTermText1, ShapeTermText2, ShapeTermText3, ShapeTermText4) VALUES
  ('TS-5721-850', 4, 2, 2, 0, 'AI', 'AI', 2, 2, 'T1', 'T2', 'H1', 'H2');

-- Property names and the display text of their coded values (ActuatorType, ...).
CREATE TABLE PartProperties (PropertyID INT PRIMARY KEY, PropertyName TEXT COLLATE NOCASE);
INSERT INTO PartProperties VALUES (1, 'ActuatorType'), (2, 'ActuatorSubType'), (3, 'ActuatorSignal'), (4, 'ActuatorSignalSubType'), (5, 'ValveBodySize');
CREATE TABLE PartPropertyValues (PropertyID INT, PropertyValue INT, PropertyDisplayText TEXT COLLATE NOCASE);
INSERT INTO PartPropertyValues VALUES
  (1, 1, 'Electric'), (1, 2, 'Electronic'), (2, 1, 'Two Position'), (2, 2, 'Modulating'),
  (3, 1, 'Floating'), (3, 2, 'Proportional'), (4, 1, 'Vac'), (4, 2, 'Vdc'),
  (5, 1, '3/8"'), (5, 2, '1/2"'), (5, 3, '5/8"'), (5, 4, '3/4"'), (5, 5, '1"'), (5, 6, '1-1/4"'), (5, 7, '1-1/2"'), (5, 8, '2"'),
  (5, 9, '2-1/2"'), (5, 10, '3"'), (5, 11, '3-1/2"'), (5, 12, '4"'), (5, 13, '5"'), (5, 14, '6"'), (5, 15, '8"'), (5, 16, '10"');

CREATE VIEW qryPropertyValuesByName AS
  SELECT PartProperties.PropertyName AS PropertyName, PartPropertyValues.PropertyValue AS PropertyValue,
    PartPropertyValues.PropertyDisplayText AS PropertyDisplayText
  FROM PartProperties INNER JOIN PartPropertyValues ON PartProperties.PropertyID = PartPropertyValues.PropertyID;

-- Assemblies with the size and Cv of their body (the description comes from a join with Parts).
CREATE VIEW qryParts_ValveAssembliesEx AS
  SELECT Parts_ValveAssemblies.MfgID AS MfgID, Parts_ValveAssemblies.MfgPartNumber AS MfgPartNumber,
    Parts_ValveAssemblies.DatabaseName AS DatabaseName, Parts_ValveBodies.ValveBodySize AS ValveBodySize,
    Parts_ValveBodies.ValveCvRating AS ValveCvRating, Parts_ValveAssemblies.ValvePartBody AS ValvePartBody,
    Parts_ValveAssemblies.ValvePartActuator AS ValvePartActuator
  FROM Parts_ValveAssemblies LEFT JOIN Parts_ValveBodies
    ON Parts_ValveAssemblies.MfgID = Parts_ValveBodies.MfgID AND Parts_ValveAssemblies.ValvePartBody = Parts_ValveBodies.MfgPartNumber;

-- Parts with their vendor's multiplier and net price.
CREATE VIEW qryParts AS
  SELECT Parts.MfgID AS MfgID, Parts.MfgPartNumber AS MfgPartNumber, Parts.MfgListPrice AS MfgListPrice,
    Parts.Description AS Description, Parts.DescriptionShort AS DescriptionShort, Parts.VendorID AS VendorID,
    Parts.VendorDiscountCode AS VendorDiscountCode, DiscountMultipliers.DiscountMultiplier AS VendorMultiplier,
    Parts.MfgListPrice * DiscountMultipliers.DiscountMultiplier AS VendorPrice
  FROM Parts LEFT JOIN DiscountMultipliers ON Parts.DatabaseName = DiscountMultipliers.DatabaseName
    AND Parts.VendorID = DiscountMultipliers.VendorID AND Parts.VendorDiscountCode = DiscountMultipliers.DiscountCode;

CREATE VIEW qryParts_MfgID_inuse AS
  SELECT CompanyCode, CompanyName FROM Companies WHERE CompanyCode IN (SELECT MfgID FROM Parts);
CREATE VIEW qryParts_VendorID_inuse AS
  SELECT CompanyCode, CompanyName FROM Companies WHERE CompanyCode IN (SELECT VendorID FROM Parts);
