-- Licence-accounts database (Db\DS2002 Licenses.mdb) for the licence account reports: accounts,
-- their current key, the site and the user. AccessFlags is read reversed, one "1"/"0" per product.
CREATE TABLE Sites (SiteNumber INT PRIMARY KEY, Company TEXT COLLATE NOCASE, City TEXT COLLATE NOCASE,
  State TEXT COLLATE NOCASE, Zip TEXT COLLATE NOCASE, Phone TEXT COLLATE NOCASE);
INSERT INTO Sites VALUES (12, 'Northwind Controls', 'Dayton', 'OH', '45402', '937-555-0100'),
  (40, 'FENRATRA', 'Austin', 'TX', '78701', '512-555-0199');
CREATE TABLE Users (UserNumber INT PRIMARY KEY, FirstName TEXT COLLATE NOCASE, LastName TEXT COLLATE NOCASE, Email TEXT COLLATE NOCASE);
INSERT INTO Users VALUES (1, 'Dana', 'Ruiz', 'dana@northwind.example'), (2, 'Lee', 'Park', 'lee@fenratra.example');
CREATE TABLE LicenseKeys (seq INT PRIMARY KEY, ExpiryDate DATETIME, UserNumber INT);
INSERT INTO LicenseKeys VALUES (100, '2027-06-30 00:00:00', 1), (101, '2027-03-31 00:00:00', 2), (102, '2020-01-31 00:00:00', 1);
CREATE TABLE LicenseAccts (AcctNumber INT PRIMARY KEY, SiteNumber INT, CurrentSeq INT, Active BIT, AccessFlags TEXT);
INSERT INTO LicenseAccts VALUES (5001, 12, 100, 1, '000000010000000000000001'), (5002, 40, 101, 1, '1'), (5003, 12, 0, 0, '1'), (5004, 12, 102, 1, '1');
