-- Stand-in host's database schema: only the tables and columns that the program's SQL and the
-- stand-in use. The catalog holds all of it; a batch's own database file (file storage mode)
-- holds the batch tables and the class definitions.

-- Catalog
CREATE TABLE Processes (ProcessID INTEGER PRIMARY KEY, Name TEXT, DisplayOrder INTEGER, AdminID INTEGER, WorkflowAgent INTEGER);
CREATE TABLE BatchCatalog (ExternalBatchID INTEGER PRIMARY KEY, BatchName TEXT, ProcessID INTEGER, State INTEGER, ClassName TEXT, CreationDate DATETIME, BatchGUID TEXT);
CREATE TABLE BatchCatCustomStringStorage (CustomStorageID INTEGER PRIMARY KEY, ExternalBatchID INTEGER, Name TEXT, Value TEXT);
CREATE TABLE BatchCatCustomStringStorageExt (CustomStorageID INTEGER, ExtID INTEGER, Value TEXT);
CREATE TABLE xLock (Type TEXT, Name TEXT);
CREATE TABLE AutoNumber (Type INTEGER, BatchID INTEGER);
CREATE TABLE AcisRTransfer (TID TEXT);
CREATE TABLE AcisCTransfer (TID TEXT);

-- Batch data
CREATE TABLE Batch (BatchID INTEGER PRIMARY KEY, Name TEXT, Description TEXT, Priority INTEGER, BatchDefID INTEGER, ImageDir TEXT);
CREATE TABLE BatchFolder (FolderID INTEGER PRIMARY KEY, BatchID INTEGER, FolderDefID INTEGER, ParentFolderID INTEGER, OrderNumber INTEGER);
CREATE TABLE BatchDocument (DocID INTEGER PRIMARY KEY, BatchID INTEGER, FormDefID INTEGER, FolderID INTEGER, Released INTEGER, OrderNumber INTEGER);
CREATE TABLE BatchPage (PageID INTEGER PRIMARY KEY, BatchID INTEGER, DocID INTEGER, Extension TEXT, OriginalFileName TEXT, OrderNumber INTEGER);
CREATE TABLE BatchField (BatchFieldID INTEGER PRIMARY KEY, BatchID INTEGER, IndexFieldID INTEGER, FolderID INTEGER, DocID INTEGER, RowNumber INTEGER, Value TEXT);
CREATE TABLE BatchFieldLong (BatchFieldID INTEGER, BatchID INTEGER, ValueExt TEXT);
CREATE TABLE UserField (UserFieldID INTEGER PRIMARY KEY, BatchID INTEGER, UserFldDefID INTEGER, Value TEXT);
CREATE TABLE UserFieldLong (UserFieldID INTEGER, BatchID INTEGER, ValueExt TEXT);
CREATE TABLE PageCustomStringStorage (CustomStorageID INTEGER PRIMARY KEY, BatchID INTEGER, PageID INTEGER, Name TEXT, Value TEXT);
CREATE TABLE PageCustomStringStorageExt (CustomStorageID INTEGER, BatchID INTEGER, Value TEXT);
CREATE TABLE DocumentCustomStringStorage (CustomStorageID INTEGER PRIMARY KEY, BatchID INTEGER, DocID INTEGER, Name TEXT, Value TEXT);
CREATE TABLE DocumentCustomStringStorageExt (CustomStorageID INTEGER, BatchID INTEGER, Value TEXT);

-- Class definitions
CREATE TABLE BatchDef (BatchDefID INTEGER PRIMARY KEY, Name TEXT, ReleaseOriginalFileNames INTEGER);
CREATE TABLE FolderDef (FolderDefID INTEGER PRIMARY KEY, Name TEXT);
CREATE TABLE FormDef (FormDefID INTEGER PRIMARY KEY, Name TEXT);
CREATE TABLE TableDef (TableDefID INTEGER PRIMARY KEY, Name TEXT);
CREATE TABLE IndexField (IndexFieldID INTEGER PRIMARY KEY, TableDefID INTEGER, Name TEXT, DisplayOrder INTEGER);
CREATE TABLE UserFldDef (UserFldDefID INTEGER PRIMARY KEY, Name TEXT, DisplayOrder INTEGER);
