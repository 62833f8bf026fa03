-- GoodsList.mdb: the goods list for the client computers. Made on the first open when
-- Data\GoodsList.mdb is missing.
CREATE TABLE goodsList (glId INT, glTypeSort INT, glType TEXT, glName TEXT, glPrice DOUBLE, glUnit TEXT, glPic TEXT, glSort INT DEFAULT 0);
CREATE TABLE recdGoods (rgId INT, rgComName TEXT, rgContact TEXT, rgGoodsName TEXT, rgPrice DOUBLE, rgUnit TEXT, rgPic TEXT);
CREATE TABLE BroadCast ([text] TEXT);
INSERT INTO BroadCast ([text]) VALUES ('');
