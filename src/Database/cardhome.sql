-- cardhome.sql: T-SQL schema of the central database cardhome (help/tutorial links and subscriber accounts with their sync logs), which the program reads through ClassMSDB as cardhome.dbo.<table>, with one start row per table.

-- EZTEACH: tutorial links. open_teach_load (Fun_App.紀錄教學.vb:87-93) loads "select a.ID,a.TW,a.CN from cardhome.dbo.EZTEACH a where a.OK='Y'" once,
-- get_teach(code) filters it on ID and opens TW (PuC153 = B) or CN in the browser.
CREATE TABLE EZTEACH (
  ID  nvarchar(50)   NOT NULL,              -- help code passed to get_teach, for example N19 (frmCustOrderSet.vb:345) or frmItemAddshopee2
  TW  nvarchar(500)  NOT NULL DEFAULT '',   -- address of the Traditional Chinese page
  CN  nvarchar(500)  NOT NULL DEFAULT '',   -- address of the Simplified Chinese page
  OK  nvarchar(1)    NOT NULL DEFAULT '',   -- Y = listed
  PRIMARY KEY (ID)
);

-- EZ申裝資料: subscriber accounts. sHelpDB.vb:27-29 finds the account whose DBNAME is PuSQL_DBSER (the database name of this shop).
CREATE TABLE EZ申裝資料 (
  申裝編號  nvarchar(20)   NOT NULL,
  申裝帳號  nvarchar(50)   NOT NULL DEFAULT '',
  DBNAME    nvarchar(100)  NOT NULL DEFAULT '',
  PRIMARY KEY (申裝編號)
);

-- shopdata_tb50: sync key per account (joined on 申裝帳號, sHelpDB.vb:28)
CREATE TABLE shopdata_tb50 (
  keyid     int           NOT NULL,
  申裝帳號  nvarchar(50)  NOT NULL DEFAULT '',
  PRIMARY KEY (keyid)
);

-- shopdata_tb51: order-assist log (sHelpDB.vb:44-61, 168-196, grouped by keyid, 商店號碼, note1 with max(start_time))
CREATE TABLE shopdata_tb51 (
  keyid       int             NOT NULL,                            -- compared as a number
  商店號碼    nvarchar(30)    NOT NULL DEFAULT '',                 -- marketplace shop id
  note1       nvarchar(1000)  NOT NULL DEFAULT '',                 -- message (Trim(row("C01")) in sHelpDB.vb, so never NULL)
  start_time  datetime        NOT NULL DEFAULT CURRENT_TIMESTAMP,
  err_code    nvarchar(20)    NOT NULL DEFAULT ''                  -- '' = no error (the all-shops list shows err_code<>'' only)
);

-- shopdata_tb52: stock-assist log, same shape as shopdata_tb51 (sHelpDB.vb:66-75, 178-186)
CREATE TABLE shopdata_tb52 (
  keyid       int             NOT NULL,
  商店號碼    nvarchar(30)    NOT NULL DEFAULT '',
  note1       nvarchar(1000)  NOT NULL DEFAULT '',
  start_time  datetime        NOT NULL DEFAULT CURRENT_TIMESTAMP,
  err_code    nvarchar(20)    NOT NULL DEFAULT ''
);

-- start rows: one tutorial link, the account of the database SeltaLor (DBNAME must equal PuSQL_DBSER) with sync key 1, one log row of each kind for shop 10001
INSERT INTO EZTEACH (ID, TW, CN, OK) VALUES ('N19', 'https://www.tutorials.example/teach.aspx?id=N19&la=TW', 'https://www.tutorials.example/teach.aspx?id=N19&la=CN', 'Y');
INSERT INTO EZ申裝資料 (申裝編號, 申裝帳號, DBNAME) VALUES ('EZ0001', 'demo01', 'SeltaLor');
INSERT INTO shopdata_tb50 (keyid, 申裝帳號) VALUES (1, 'demo01');
INSERT INTO shopdata_tb51 (keyid, 商店號碼, note1, start_time, err_code) VALUES (1, '10001', '訂單讀取失敗(示範)', '2024-01-01T00:00:00', 'E01');
INSERT INTO shopdata_tb52 (keyid, 商店號碼, note1, start_time, err_code) VALUES (1, '10001', '庫存上傳失敗(示範)', '2024-01-01T00:00:00', 'E01');
