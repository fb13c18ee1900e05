-- The program's database, db_MxList1, as it ships: its tables and the rows the code reads
-- before any user action. The build makes the file from this text when it isn't there yet.
CREATE TABLE Master(ItemCode INTEGER, LTID TEXT, IsFolder BOOLEAN, FolderName TEXT, ParentCode INTEGER, Password TEXT, IsTemplate BOOLEAN, Notes TEXT);
CREATE TABLE Details(LTID TEXT, ColID INTEGER, OrderNo INTEGER, IsDefault BOOLEAN);
CREATE TABLE ColMaster(ColID INTEGER, CollumName TEXT, DataType TEXT, IsPreDefined BOOLEAN);
CREATE TABLE CategoryMaster(LTID TEXT, ColID INTEGER, CategoryName TEXT);
CREATE TABLE LTValue(ItemCode INTEGER, DataID INTEGER, LTID TEXT, ColID INTEGER, Value TEXT, Ident INTEGER, ParentID INTEGER);
CREATE TABLE Value(LTID TEXT);

-- Predefined columns; the "New <type>" rows come last and offer the types of new columns.
INSERT INTO ColMaster VALUES(1, 'Done', 'Yes/No', 1);
INSERT INTO ColMaster VALUES(2, 'Priority', 'Integer', 1);
INSERT INTO ColMaster VALUES(3, 'Flag', 'Image', 1);
INSERT INTO ColMaster VALUES(4, 'Status', 'State', 1);
INSERT INTO ColMaster VALUES(5, 'Due Date', 'Date', 1);
INSERT INTO ColMaster VALUES(6, 'Item', 'String', 1);
INSERT INTO ColMaster VALUES(7, 'Price', 'Currency', 1);
INSERT INTO ColMaster VALUES(8, 'Quantity', 'Number', 1);
INSERT INTO ColMaster VALUES(9, 'Notes', 'Text', 0);
INSERT INTO ColMaster VALUES(10, 'New String', 'String', 1);
INSERT INTO ColMaster VALUES(11, 'New Category', 'Category', 1);
INSERT INTO ColMaster VALUES(12, 'New Number', 'Number', 1);
INSERT INTO ColMaster VALUES(13, 'New Currency', 'Currency', 1);
INSERT INTO ColMaster VALUES(14, 'New Date', 'Date', 1);
INSERT INTO ColMaster VALUES(15, 'New Yes/No', 'Yes/No', 1);

-- One root template, the one "New List" starts from.
INSERT INTO Master VALUES(1, 'Template1', 0, 'To Do', 0, '', 1, '');
INSERT INTO Details VALUES('Template1', 1, 0, 0);
INSERT INTO Details VALUES('Template1', 6, 1, 1);
INSERT INTO Details VALUES('Template1', 9, 2, 0);
