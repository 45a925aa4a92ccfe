CREATE TABLE tblUserInfo (UserID INTEGER, UserName TEXT, SectionID INTEGER, UserRealName TEXT, TergetLevelID INTEGER, TargetLevelName TEXT);
CREATE TABLE tblPrintingMachineInfo (PrinterID INTEGER, PrinterName TEXT, ParentPrinterID INTEGER, GroupPrinterID INTEGER, CommonPrinterName TEXT);
CREATE TABLE tblPrintingData (UserID INTEGER, PrinterID INTEGER, ComputerName TEXT, DocumentPages INTEGER, dbDateTime DATETIME);
