-- Database of YosoZaiko (the tables and columns its SQL names), made as SQLite for the Access stand-in (stubs/OleDb.vb).
CREATE TABLE BasePhData (PhData TEXT, DataFlag TEXT);
CREATE TABLE PhNameList (PhName TEXT);
CREATE TABLE DataFolder (DataFolderName TEXT);
CREATE TABLE DataDate (DataYearMonth TEXT, CreatedDate TEXT);
CREATE TABLE CrossCalc (PrdName TEXT, PrdUnit TEXT, PhName TEXT, InvNo REAL, PurchaseNo REAL,
    RxNo_01 REAL, RxNo_02 REAL, RxNo_03 REAL, RxNo_04 REAL, RxNo_05 REAL, RxNo_06 REAL,
    RxNo_07 REAL, RxNo_08 REAL, RxNo_09 REAL, RxNo_10 REAL, RxNo_11 REAL, RxNo_12 REAL,
    CreatedDate TEXT, PrdYjCode TEXT, PrdCompound TEXT, JeFlag TEXT);
CREATE TABLE NHI (NHI_Code TEXT, CompName TEXT, ProductName TEXT, NHI REAL, GE_Flag TEXT, NP_Flag TEXT, RetCalc_Flag TEXT);
CREATE TABLE SelectedPrd_1 (PrdName TEXT, PrdUnit TEXT, PhName TEXT);
CREATE TABLE SelectedPrd_2 (PrdName TEXT, PrdUnit TEXT);
