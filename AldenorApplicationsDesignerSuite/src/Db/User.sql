-- User database (Db\User.mdb): the user's trades, software files and software point tags.
CREATE TABLE tblTrades (strTrade TEXT(50) COLLATE NOCASE PRIMARY KEY);
INSERT INTO tblTrades VALUES ('Electrical'), ('HVAC'), ('Plumbing');

CREATE TABLE tblSoftwareFiles (SoftwareFile TEXT(50) COLLATE NOCASE PRIMARY KEY, Description TEXT(100) COLLATE NOCASE);
INSERT INTO tblSoftwareFiles VALUES ('AHU', 'Air handling unit'), ('VAV', 'Variable air volume box');

CREATE TABLE tblSoftwareTags (
  strPtType TEXT(2) COLLATE NOCASE, strSoftware TEXT(8) COLLATE NOCASE, strDescription TEXT(255) COLLATE NOCASE,
  strUnitsEng TEXT(50) COLLATE NOCASE, strUnitsMet TEXT(50) COLLATE NOCASE, PRIMARY KEY (strPtType, strSoftware));
INSERT INTO tblSoftwareTags VALUES
  ('AI', 'ZN-T', 'Zone Temperature', 'DEG F', 'DEG C'),
  ('AI', 'DA-T', 'Discharge Air Temperature', 'DEG F', 'DEG C'),
  ('AO', 'CLG-O', 'Cooling Valve Output', '%', '%'),
  ('BO', 'SF-C', 'Supply Fan Command', '', '');
