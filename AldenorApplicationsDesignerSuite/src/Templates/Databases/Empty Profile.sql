-- Profile template (Templates\Databases\Empty Profile.mdb): the profile tables with the root folder
-- only, after the folder types of FolderTypes.sql.
CREATE TABLE ProfileFolders (
  PNID INT PRIMARY KEY, ParentPNID INT, FolderName TEXT COLLATE NOCASE, FolderTypeCode TEXT COLLATE NOCASE, HasFiles BIT);
CREATE TABLE ProfileFiles (PNID INT, FileName TEXT COLLATE NOCASE);
INSERT INTO ProfileFolders VALUES (1, 0, 'Project', '00', 0);
