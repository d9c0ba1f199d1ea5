-- Folder types shared by the project file template and the profiles: two-digit code, description,
-- file filter, whether the folder is searched, and four icon paths (closed, faded closed, open,
-- faded open). Run before "Project Explorer.sql", "Empty Profile.sql" and "Default Profile.sql".
CREATE TABLE tblFolderTypes (
  strCode TEXT COLLATE NOCASE PRIMARY KEY, strDescription TEXT COLLATE NOCASE, strFilter TEXT COLLATE NOCASE,
  fSearch BIT, strIconPath1 TEXT, strIconPath2 TEXT, strIconPath3 TEXT, strIconPath4 TEXT);
INSERT INTO tblFolderTypes VALUES
  ('00', 'Project', '*.*', 0, '\pictures\closedfolder.bmp', '\pictures\fclosedfolder.bmp', '\pictures\openfolder.bmp', '\pictures\fopenfolder.bmp'),
  ('01', 'Drawings', '*.vsd', 1, '\pictures\closedfolder.bmp', '\pictures\fclosedfolder.bmp', '\pictures\openfolder.bmp', '\pictures\fopenfolder.bmp'),
  ('02', 'Schedules', '*.xls', 1, '\pictures\closedfolder.bmp', '\pictures\fclosedfolder.bmp', '\pictures\openfolder.bmp', '\pictures\fopenfolder.bmp'),
  ('03', 'Documents', '*.doc;*.rtf;*.txt', 0, '\pictures\closedfolder.bmp', '\pictures\fclosedfolder.bmp', '\pictures\openfolder.bmp', '\pictures\fopenfolder.bmp'),
  ('04', 'Submittals', '*.pdf', 0, '\pictures\closedfolder.bmp', '\pictures\fclosedfolder.bmp', '\pictures\openfolder.bmp', '\pictures\fopenfolder.bmp');

CREATE TABLE tblFolderTypesFilters (strCode TEXT COLLATE NOCASE, strFilter TEXT COLLATE NOCASE);
INSERT INTO tblFolderTypesFilters VALUES
  ('01', '*.vsd'), ('02', '*.xls'), ('03', '*.doc'), ('03', '*.rtf'), ('03', '*.txt'), ('04', '*.pdf');
