-- Part-properties / system library database (Db\System Library.mdb): system categories, their
-- properties and each property's values, in display order.
CREATE TABLE tblSystemLibraryCategories (CategoryID INT PRIMARY KEY, CategoryName TEXT COLLATE NOCASE, CategoryDisplayOrder INT);
INSERT INTO tblSystemLibraryCategories VALUES (1, 'Air Handlers', 1), (2, 'Pumps', 2);

CREATE TABLE tblSystemLibraryProperties (
  CategoryID INT, PropertyID INT, PropertyName TEXT COLLATE NOCASE, PropertyDisplayOrder INT, PRIMARY KEY (CategoryID, PropertyID));
INSERT INTO tblSystemLibraryProperties VALUES (1, 1, 'Fan', 1), (1, 2, 'Heating', 2), (2, 1, 'Size', 1);

CREATE TABLE tblSystemLibraryPropertyValues (
  CategoryID INT, PropertyID INT, PropertyValue TEXT COLLATE NOCASE, PropertyValueDisplayText TEXT COLLATE NOCASE,
  PropertyValueDisplayOrder INT);
INSERT INTO tblSystemLibraryPropertyValues VALUES
  (1, 1, 'S', 'Supply only', 1), (1, 1, 'SR', 'Supply and return', 2),
  (1, 2, 'HW', 'Hot water', 1), (1, 2, 'E', 'Electric', 2),
  (2, 1, 'S', 'Small', 1), (2, 1, 'L', 'Large', 2);
