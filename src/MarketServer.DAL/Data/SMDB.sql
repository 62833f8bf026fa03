-- SMDB.mdb: the server's database. Made on the first open when Data\SMDB.mdb is missing.
CREATE TABLE Admin (aId INTEGER PRIMARY KEY AUTOINCREMENT, aName TEXT, aPassWord TEXT, IsDelete INT DEFAULT 0);
CREATE TABLE AreaType (atId INTEGER PRIMARY KEY AUTOINCREMENT, atName TEXT);
CREATE TABLE Computer (cIP TEXT, cNum INT, atId INT);
CREATE TABLE goodsType (gtId INTEGER PRIMARY KEY AUTOINCREMENT, gtName TEXT, gtSort INT);
CREATE TABLE goodsInfo (giId INTEGER PRIMARY KEY AUTOINCREMENT, gtId INT, giName TEXT, giPrice DOUBLE, giNumber INT, giUnit TEXT, giPic TEXT, giSort INT DEFAULT 0, IsDelete INT DEFAULT 0);
CREATE TABLE supplierInfo (siId INTEGER PRIMARY KEY AUTOINCREMENT, siName TEXT, siAddress TEXT, siContact TEXT, siPhone1 TEXT, siPhone2 TEXT, siQQ TEXT, siRemark TEXT, IsDelete INT DEFAULT 0);
CREATE TABLE purchaseRecord (prId INTEGER PRIMARY KEY AUTOINCREMENT, giId INT, siId INT, prNumber INT, prBuyPrice DOUBLE, prSalePrice DOUBLE, prOtherPrice DOUBLE, prTotal DOUBLE, aId INT, prTime DATETIME);
CREATE TABLE purchaseTotal (ptId INTEGER PRIMARY KEY AUTOINCREMENT, ptOtherCosts DOUBLE, ptOriginalCosts DOUBLE, ptRealCosts DOUBLE, ptAId INT, ptTime DATETIME, ptSiId INT);
CREATE TABLE sellRecord (srId INTEGER PRIMARY KEY AUTOINCREMENT, giId INT, srPrice DOUBLE, srNumber INT, srTotal DOUBLE, aId INT, srCustomer TEXT, srTime DATETIME);
CREATE TABLE deliverRecord (drId INTEGER PRIMARY KEY AUTOINCREMENT, giId INT, drPrice DOUBLE, drNumber INT, drTotal DOUBLE, aId INT, wId INT, drTime DATETIME);
CREATE TABLE priceRecord (prId INTEGER PRIMARY KEY AUTOINCREMENT, giId INT, prPrice DOUBLE, aId INT, prTime DATETIME);
CREATE TABLE waiter (wId INTEGER PRIMARY KEY AUTOINCREMENT, wName TEXT, wPhone TEXT, IsDelete INT DEFAULT 0);
CREATE TABLE recdGoods (rgId INTEGER PRIMARY KEY AUTOINCREMENT, rgComName TEXT, rgContact TEXT, rgGoodsName TEXT, rgPrice DOUBLE, rgUnit TEXT, rgPic TEXT);
-- Fresh-install rows. The administrator admin has the password admin (SuperAdmin: superadmin),
-- stored as AdminService stores them: "<expiry date>#<password>" encrypted by CryptoHelper. The
-- trial's expiry date is DateTime.MinValue here and in the phone of 送货员: none stored yet, so
-- the first start stores now plus 60 days in both.
INSERT INTO Admin (aName, aPassWord) VALUES ('admin', 'JMojeHOdnWCUYqILjtp6SzXieHZEZN9Rg2OsgZSnnGA=');
INSERT INTO Admin (aName, aPassWord) VALUES ('SuperAdmin', 'JMojeHOdnWCUYqILjtp6S6y4Btvep/7UclTyAGpcdcs=');
INSERT INTO AreaType (atName) VALUES ('普通区');
INSERT INTO waiter (wName, wPhone) VALUES ('送货员', '0001-01-01 00:00:00');
