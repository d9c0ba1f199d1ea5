-- Project file template (Templates\Databases\Project Explorer.mdb, copied to <Project>.ds2):
-- tblProperties (one row) after the folder types of FolderTypes.sql.
CREATE TABLE tblProperties (
  strName TEXT COLLATE NOCASE, strNumber TEXT COLLATE NOCASE, strOwner TEXT COLLATE NOCASE,
  strAddr1 TEXT COLLATE NOCASE, strAddr2 TEXT COLLATE NOCASE, strEngineer TEXT COLLATE NOCASE,
  strContractor TEXT COLLATE NOCASE, strArchitect TEXT COLLATE NOCASE, strCreatedBy TEXT COLLATE NOCASE,
  dtCreatedOn DATETIME);
