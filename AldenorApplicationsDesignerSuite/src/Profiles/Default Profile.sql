-- Default profile (Profiles\Default Profile.mdb): the folders a new project gets and the files
-- copied into them (paths from the application folder), after "Empty Profile.sql".
INSERT INTO ProfileFolders VALUES
  (2, 1, 'Drawings', '01', 0),
  (3, 2, 'Mechanical', '01', 0),
  (4, 1, 'Schedules', '02', 1),
  (5, 1, 'Documents', '03', 1),
  (6, 1, 'Submittals', '04', 0);
INSERT INTO ProfileFiles VALUES
  (4, 'Templates\Blanks\BlankExcel.xls'),
  (5, 'Templates\Blanks\BlankWord.doc');
