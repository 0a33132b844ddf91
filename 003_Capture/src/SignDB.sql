-- SignDB.mdb as it ships: the tables that the program's SQL uses and that its own schema updates
-- (UpdateSchemaDB, Database.CreateDatabaseFields) do not create; they add the rest.
CREATE TABLE SignData (ID COUNTER PRIMARY KEY, FileID TEXT(250), Sign TEXT(250), InvoiceType TEXT(250), [DateTime] DATETIME, rawEncoding TEXT(50), RowSizePosition INTEGER, SignSize INTEGER, SignPosition INTEGER, InvNo TEXT(250), Sent YESNO);
CREATE TABLE Training (ID COUNTER PRIMARY KEY, TyposPar TEXT(250), TyposParIdx TEXT(250), ArithmosPar TEXT(250), Hmerominia TEXT(250), Start TEXT(250), PositionIdxStart INTEGER, RepeatEvery INTEGER, Stop TEXT(250), numFpaPercent INTEGER, numFpaValue INTEGER, SplitChar TEXT(10), IsVATBlock YESNO, VATBlockIdx TEXT(250), InvIncludesVAT YESNO, SalesTaxRate DOUBLE);
CREATE TABLE S_FILES (ID COUNTER PRIMARY KEY, S_FILE TEXT(250), Z_NUMBER INTEGER);
