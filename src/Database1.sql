-- Schema of Database1.sdf (an SQLite file here). Column order is what the SELECT * readers index.
CREATE TABLE CompanyData (
    XCompany TEXT NOT NULL UNIQUE,
    XAutono INTEGER PRIMARY KEY AUTOINCREMENT,
    XLink TEXT NOT NULL,
    XPostNo TEXT,
    XAddress1 TEXT,
    XAddress2 TEXT,
    XAddress3 TEXT,
    XTel TEXT,
    XFax TEXT,
    XMail TEXT,
    XCompanyS TEXT NOT NULL
);
CREATE TABLE DeriveryData (
    XCompany TEXT,
    XParts TEXT,
    XDrawno TEXT,
    XDerivery TEXT,
    XNumber1 TEXT,
    XNote TEXT,
    XAutono INTEGER PRIMARY KEY AUTOINCREMENT,
    XTotal TEXT,
    XLink TEXT,
    XNumber2 TEXT,
    XPrice TEXT,
    XState TEXT,
    XShipment TEXT,
    XImage TEXT
);
CREATE TABLE PartsData (
    XCompany TEXT,
    XParts TEXT,
    XDrawno TEXT,
    XNumber1 TEXT,
    XNumber2 TEXT,
    XSave TEXT,
    XDate TEXT,
    XNote TEXT,
    XAutono INTEGER PRIMARY KEY AUTOINCREMENT
);
CREATE TABLE ImageData (
    XCompany TEXT,
    XNo TEXT,
    XName TEXT,
    XImage TEXT,
    XAutono INTEGER PRIMARY KEY AUTOINCREMENT
);
CREATE TABLE EDitData (
    XNo TEXT PRIMARY KEY,
    XEditCheck TEXT,
    XPcName TEXT
);
CREATE TABLE OptionData (
    XNo TEXT PRIMARY KEY,
    XInsertTime TEXT,
    XBackupPoint TEXT,
    XPassword TEXT
);
CREATE TABLE PostData (
    XPostNo TEXT,
    XAddress1 TEXT,
    XAddress2 TEXT,
    XAddress3 TEXT
);
CREATE TABLE PostData2 (
    XPostNo TEXT,
    XAddress1 TEXT,
    XAddress2 TEXT,
    XAddress3 TEXT
);
INSERT INTO EDitData (XNo, XEditCheck, XPcName) VALUES ('1', '0', '');
INSERT INTO OptionData (XNo, XInsertTime, XBackupPoint, XPassword) VALUES ('1', '', './backup', 'master');
