-- SeltaLor.sql: T-SQL schema of the main database of the shop (the catalog AdoConn1 opens), with the few start rows at the end.
--
-- Written from the SQL in src/*.vb (every table the code reaches through AdoConn1, Fun_Days.AdoConn1, DB parameters,
-- Exec_Sql, Exec_SqlMSAC, Fun_GetData, GetDataTable, GetData, ComboLists and the help lists).
-- Naming follows the program: A0n = key columns, Cnn = data columns.
-- Types: text the code quotes = nvarchar, dates the code writes as yyyy/MM/dd text and compares as text = nvarchar(10),
-- numbers the code writes unquoted = decimal(18,4) (amounts, quantities, prices) or int (line numbers, sort orders).
-- Numbers are NOT NULL DEFAULT 0 because the code does arithmetic on what it reads, text columns the code compares
-- with '' or <>'' or concatenates are NOT NULL DEFAULT '', everything else is nullable.
-- Column ORDER matters where the code inserts without a column list (TBA007DEP, TBA009, TBA011PrTy, TBA013, TBA014,
-- TBA105, TBA115) or copies with SELECT * (ImageTable from ImageTableCache, TBB011LGR from its temp copy).
-- TBB010L, TBB011L and TBB011LGR are written through column lists kept as resource strings, see resource_column_lists.txt.
-- Temp tables (#t1, #TBB010LTemp, #TBB011LTemp, #TBB011LGRTemp) and backup copies (TBA012_6_200918, TBA012_4_200918,
-- TBB009AC_200918, TBA171_Invalid_240119) are made by the program with SELECT ... INTO and are not created here.
-- String literals are plain quoted text like the SQL in the program, on a real SQL Server use a Chinese_Taiwan collation.
-- Lines starting with "-- note:" mark places where the SQL of the code disagrees with itself (the main notes are on TBA012, TBA037 and TBB005).

-- ==== System settings / users / stores / staff ====

-- TBA001: company-wide settings, ONE row. Column C### is loaded into the global PuC### at start, Fun_App2.訂金參數.vb UpTBA001 writes them with "Update TBA001 Set C###=... where 1=1". The DEFAULTs are the ordinary values (also written by the start row below).
CREATE TABLE TBA001 (
  C15    nvarchar(10)   NOT NULL DEFAULT 'B',              -- 'A' = item codes numbered by the system, code column hidden (frmItemAddplatform.vb:59,210,501,600, frmShopeeItemEz_V2.vb:195,300), other = user must type the code
  C21    nvarchar(20)   NOT NULL DEFAULT '',               -- payment-channel code copied into TBB009L.C67 on every order save (Fun_App2.vb:122, Fun_App2.報價單頭.vb:121)
  C26    nvarchar(10)   NOT NULL DEFAULT 'A',              -- 'A' = item query shows the "orders not shipped" column (frmItemQuest.vb:160)
  C29    nvarchar(10)   NOT NULL DEFAULT 'N',              -- 'Y' = run the pairing/combination-discount pipeline comp_start (Fun_App.配對折扣.vb:151)
  C41    nvarchar(10)   NOT NULL DEFAULT 'Y',              -- 'Y' = funLog writes the operation log TBC001 (Fun_App.紀錄教學.vb:47, frmItemAddplatform.vb:751)
  C52    nvarchar(10)   NOT NULL DEFAULT 'A',              -- 'B' = several customer price identities in use, frmPhraseAll.vb:898-903 switches it to 'B'
  C101   nvarchar(10)   NOT NULL DEFAULT 'B',              -- 'A' = several units in use, frmPhraseAll.vb:949-953 switches it to 'A' (frmItemAddplatform.vb:672)
  C109   nvarchar(10)   NOT NULL DEFAULT 'B',              -- 'A' = per-store stock/prices from TBA011WH (Fun_App9.vb:87, frmItemQuest.vb:130,322,523), 'B' = warehouse combo hidden on order import (frmCustOrderInput.載入.vb:176-182)
  C113   nvarchar(10)   NOT NULL DEFAULT 'B',              -- 'A' = pairing type 26.B enabled (Fun_App.配對折扣.vb:161, only with C29='Y')
  C122   nvarchar(10)   NOT NULL DEFAULT 'B',              -- default merge rule on Excel import: 'B' = different order dates merged into one order, 'A' = separate orders (frmCustOrderInput.載入.vb:155)
  C123   nvarchar(10)   NOT NULL DEFAULT 'A',              -- 'B' = no employee preselected on first load (Fun_App.群組筆數.vb:217)
  C140   nvarchar(10)   NOT NULL DEFAULT 'A',              -- 'B' = five-code accounting mode (all TBB009AC codes listed), other = F99 mode, code 00004 hidden (ShowHelp.vb:124-145)
  C153   nvarchar(10)   NOT NULL DEFAULT 'B',              -- language: 'B' = Traditional Chinese, help pages la=TW (frmHelp.vb:17, Fun_App.紀錄教學.vb:108), 'A' = fw() converts texts to Simplified (Fun_frmAuto.vb:255)
  C173   nvarchar(10)   NOT NULL DEFAULT '0',              -- days added to today for the ship date TBB009L.C68 (Fun_App2.vb:118, Fun_App2.報價單頭.vb:119), numeric text
  C248   nvarchar(10)   NOT NULL DEFAULT '',               -- start marker of the item code inside a platform item text, '' = off (Fun_Appdef.vb:326)
  C249   nvarchar(10)   NOT NULL DEFAULT '',               -- end marker for C248 (Fun_Appdef.vb:332)
  C703   nvarchar(10)   NOT NULL DEFAULT 'A',              -- 'A' = bundle (組合商品) column/link shown (frmCustOrderInput.明細顯示.vb:24, frmItemQuest.vb:253, ..._V2.3.vb:49)
  C704   nvarchar(10)   NOT NULL DEFAULT 'A',              -- 'A' = item query shows the "purchase not arrived" column (frmItemQuest.vb:150)
  C708   nvarchar(10)   NOT NULL DEFAULT 'B',              -- 'A' = item query loads item pictures into the grid (frmItemQuest.vb:107,470)
  C730   nvarchar(10)   NOT NULL DEFAULT '20',             -- maximum item-code length, used with CInt (frmItemAddplatform.vb:644, frmItemQuest.vb:77), numeric text
  C748   nvarchar(10)   NOT NULL DEFAULT '2',              -- decimals kept when prices are divided by an exchange rate (Fun_App.配對折扣.vb:319, Fun_App.配對明細.vb:151), numeric text
  C873   nvarchar(10)   NOT NULL DEFAULT 'A',              -- 'A' = disabled items (TBA011.C27='Y') excluded from item lookups (Fun_Appdef.vb:361, frmItemAddshopee2_V2.平台資訊.vb:46, frmShopeeItemEz_V2.vb:1080)
  C879   nvarchar(10)   NOT NULL DEFAULT 'B',              -- price check on save: 'A'/'D' = not below staff price, 'C'/'E' = not below cost, other = no check (Fun_Appdef.vb:591,654)
  C960   nvarchar(10)   NOT NULL DEFAULT 'B',              -- Shopee partner: 'A'/'C' = each shop has its own partner_id/appKey in shopdata_tb01 and its token state is TBA142.C08, other = the program partner, token state in TBA142.C07 (fun_Module1.vb:207,281,328)
  DBNo   int            NOT NULL DEFAULT 10785,            -- database version, loaded into pub_decDBNo at login (Fun_Days.fun_登入): this schema has the columns of the versions the code tests for (>= 10596 TBA171.C01 written back after an order save, >= 10720 buyer account in the TBB009L.C86 key, Fun_Appdef.vb, > 10784 TBA142.C24, frmCustOrderSet5.vb)
);

-- TBA001M: more company settings. Only Fun_App2.訂金參數.vb UpTBA001M writes it ("Update TBA001M Set <StrN>=... where 1=1"), with the column name supplied by a caller, no caller exists, so no setting column is known. Add the column with the setting when a caller appears.
CREATE TABLE TBA001M (
  A01    nvarchar(10)   NOT NULL DEFAULT '001',            -- row key (one row)
  PRIMARY KEY (A01)
);

-- TBA001WH: settings per warehouse (A01 = TBA106.A01), UpTBA001WH and frmItemQuest.vb:584,796 write "Update TBA001WH Set C###=... where A01=<PuWarehouse>"
CREATE TABLE TBA001WH (
  A01    nvarchar(10)   NOT NULL,                          -- warehouse code
  C105   nvarchar(10)   NOT NULL DEFAULT 'B',              -- PuC105: 'A' = item query shows pictures (frmItemQuest.vb:576-588)
  C137   nvarchar(10)   NOT NULL DEFAULT 'B',              -- PuC137: item query sort, 'B' = by item code, 'A' = by name (frmItemQuest.vb:72,287,795-802)
  C248   nvarchar(10)   NOT NULL DEFAULT '',               -- this warehouse's start marker of the item code inside a platform item text (frmCustOrderInput lKList, set_欄位符號 loads it into PuC248)
  C249   nvarchar(10)   NOT NULL DEFAULT '',               -- end marker for C248 (frmCustOrderInput lKList, set_欄位符號 loads it into PuC249)
  PRIMARY KEY (A01)
);

-- TBA001WHM: more settings per warehouse, only UpTBA001WHM writes it (column named by the caller, no caller exists)
CREATE TABLE TBA001WHM (
  A01    nvarchar(10)   NOT NULL,                          -- warehouse code
  PRIMARY KEY (A01)
);

-- TBA001USER: one row per system key and computer (fun_Module1.vb:518-588 funInsert_TBA001_Computer: delete then insert 45 columns)
CREATE TABLE TBA001USER (
  A01    nvarchar(50)   NOT NULL,                          -- PubMS_SysKEY
  A02    nvarchar(100)  NOT NULL,                          -- computer name
  A03    nvarchar(50)   NOT NULL,
  A04    nvarchar(50)   NOT NULL,
  A05    nvarchar(50)   NOT NULL,
  C9001  nvarchar(255)  NULL,
  C9002  nvarchar(255)  NULL,
  C9003  nvarchar(255)  NULL,
  C9004  nvarchar(255)  NULL,
  C9005  nvarchar(255)  NULL,
  C9006  nvarchar(255)  NULL,
  C9007  nvarchar(255)  NULL,
  C9008  nvarchar(255)  NULL,
  C9009  nvarchar(255)  NULL,
  C9010  nvarchar(255)  NULL,
  C9011  decimal(18,4)  NOT NULL DEFAULT 0,
  C9012  decimal(18,4)  NOT NULL DEFAULT 0,
  C9013  decimal(18,4)  NOT NULL DEFAULT 0,
  C9014  decimal(18,4)  NOT NULL DEFAULT 0,
  C9015  decimal(18,4)  NOT NULL DEFAULT 0,
  C9016  decimal(18,4)  NOT NULL DEFAULT 0,
  C9017  decimal(18,4)  NOT NULL DEFAULT 0,
  C9018  decimal(18,4)  NOT NULL DEFAULT 0,
  C9019  decimal(18,4)  NOT NULL DEFAULT 0,
  C9020  decimal(18,4)  NOT NULL DEFAULT 0,
  C9021  nvarchar(255)  NULL,
  C9022  nvarchar(255)  NULL,
  C9023  nvarchar(255)  NULL,
  C9024  nvarchar(255)  NULL,
  C9025  nvarchar(255)  NULL,
  C9026  nvarchar(255)  NULL,
  C9027  nvarchar(255)  NULL,
  C9028  nvarchar(255)  NULL,
  C9029  nvarchar(255)  NULL,
  C9030  nvarchar(255)  NULL,
  C9031  nvarchar(255)  NULL,
  C9032  nvarchar(255)  NULL,
  C9033  nvarchar(255)  NULL,
  C9034  nvarchar(255)  NULL,
  C9035  nvarchar(255)  NULL,
  C9036  nvarchar(255)  NULL,
  C9037  nvarchar(255)  NULL,
  C9038  nvarchar(255)  NULL,
  C9039  nvarchar(255)  NULL,
  C9040  nvarchar(255)  NULL,
  PRIMARY KEY (A01, A02, A03, A04, A05)
);

-- TBA003: rights per login and form (frmPhraseAll.vb:93-103 "Select * ... where A01=<login> and A03=<form id>"), no row = everything allowed
CREATE TABLE TBA003 (
  A01    nvarchar(20)   NOT NULL,                          -- login (TBA007.A01)
  A03    nvarchar(50)   NOT NULL,                          -- form id
  C05    nvarchar(1)    NOT NULL DEFAULT 'Y',              -- 'Y' = may add (compared <> "Y" on the DataRow, so never NULL)
  C06    nvarchar(1)    NOT NULL DEFAULT 'Y',              -- 'Y' = may edit
  C07    nvarchar(1)    NOT NULL DEFAULT 'Y',              -- 'Y' = may delete
  C08    nvarchar(1)    NOT NULL DEFAULT 'Y',              -- 'Y' = may query
  PRIMARY KEY (A01, A03)
);

-- TBA004: stores (frmCustOrderInput.載入.vb:159 "Select A01 as cNo,A01+C01 as cText from TBA004")
CREATE TABLE TBA004 (
  A01    nvarchar(10)   NOT NULL,                          -- store code (PubstrSalon, TBB009L.A02)
  C01    nvarchar(100)  NOT NULL DEFAULT '',               -- store name (concatenated)
  PRIMARY KEY (A01)
);

-- TBA106: warehouses (fun_ComboTSQL.vb:5 "Select A01 as cNo,C01 as cText from TBA106 where C08<>'Y' order by C12,A01")
CREATE TABLE TBA106 (
  A01    nvarchar(10)   NOT NULL,                          -- warehouse code (PuWarehouse)
  C01    nvarchar(50)   NOT NULL DEFAULT '',               -- name
  C02    nvarchar(10)   NOT NULL DEFAULT '',               -- store the warehouse belongs to (TBA004.A01). Not read by any code in src, for the login/funEmpSql helpers that pick the warehouses of a store
  C08    nvarchar(1)    NOT NULL DEFAULT '',               -- 'Y' = disabled (a NULL would drop the row from the combo)
  C12    int            NOT NULL DEFAULT 0,                -- sort order
  PRIMARY KEY (A01)
);

-- TBA007: staff / logins
CREATE TABLE TBA007 (
  A01    nvarchar(20)   NOT NULL,                          -- staff code = login id (PubLoginID)
  C01    nvarchar(10)   NULL,                              -- title code (TBA009.A01, read through isnull)
  C02    nvarchar(50)   NULL,                              -- display name (ShowHelp.vb:89, Excel import matches C02, A01 or C03)
  C03    nvarchar(50)   NULL,                              -- second code matched on import (frmCustOrderInput.檢查_一般格式.vb:315)
  C04    nvarchar(50)   NOT NULL DEFAULT '',               -- login password. Not read by any code in src, for the missing login code
  C06    nvarchar(1)    NOT NULL DEFAULT '',               -- PuUC06: 'Y' = the cost figure is shown in price-check messages (Fun_Appdef.vb:690). Assumed to be this user column, no code in src names it
  C22    nvarchar(10)   NOT NULL DEFAULT '',               -- leave date / flag: '' = active staff (ShowHelp.vb:95-98 C22='' / C22<>'')
  C26    nvarchar(50)   NULL,                              -- real name
  C31    nvarchar(5)    NULL,                              -- department (TBA007DEP.A01, read through isnull)
  C32    nvarchar(10)   NOT NULL DEFAULT '',               -- store (TBA004.A01). Not read by any code in src, for funEmpSql(store, warehouse...)
  C33    nvarchar(10)   NOT NULL DEFAULT '',               -- home warehouse (TBA106.A01). Not read by any code in src, for funEmpSql/login (PuWarehouse)
  PRIMARY KEY (A01)
);

-- TBA007DEP: departments. frmPhraseAll.vb:1136 "insert into TBA007DEP Values(A01,C01)" has no column list: exactly these 2 columns in this order
CREATE TABLE TBA007DEP (
  A01    nvarchar(5)    NOT NULL,
  C01    nvarchar(50)   NULL,
  PRIMARY KEY (A01)
);

-- TBA009: job titles. frmPhraseAll.vb:819 "insert into Tba009 Values(A01,C01)": exactly 2 columns in this order
CREATE TABLE TBA009 (
  A01    nvarchar(3)    NOT NULL,
  C01    nvarchar(50)   NULL,
  PRIMARY KEY (A01)
);

-- ==== Items, codes, price types ====

-- TBA011: items. Three inserts (frmItemAddplatform.vb:655-737, frmItemAddshopee2_V2.新增商品.vb:308-384, frmShopeeItemEz_V2.vb:361-437) name these 56 columns
CREATE TABLE TBA011 (
  A01    nvarchar(30)   NOT NULL,                          -- item code, upper-cased (length limit PuC730)
  C01    nvarchar(200)  NOT NULL DEFAULT '',               -- name (LIKE searches)
  C03    nvarchar(50)   NULL,
  C04    nvarchar(10)   NOT NULL DEFAULT '',               -- item category (TBA013.A01), concatenated in frmItemQuest.vb:49
  C05    decimal(18,4)  NOT NULL DEFAULT 0,                -- average cost
  C06    decimal(18,4)  NOT NULL DEFAULT 0,                -- staff price
  C07    nvarchar(10)   NOT NULL DEFAULT '',               -- unit (TBA105.A01)
  C09    decimal(18,4)  NOT NULL DEFAULT 0,                -- price
  C10    decimal(18,4)  NOT NULL DEFAULT 0,
  C17    nvarchar(30)   NOT NULL DEFAULT '',               -- '' = live item (tested with ='' everywhere)
  C22    nvarchar(10)   NULL,                              -- created date yyyy/MM/dd
  C23    nvarchar(10)   NULL,                              -- date yyyy/MM/dd (Read_DataCount min/max, Fun_App.群組筆數.vb:121)
  C24    nvarchar(50)   NULL,                              -- user
  C25    nvarchar(50)   NULL,
  C27    nvarchar(1)    NOT NULL DEFAULT '',               -- 'Y' = disabled
  C28    nvarchar(1)    NOT NULL DEFAULT '',
  C29    nvarchar(1)    NOT NULL DEFAULT '',
  C30    nvarchar(50)   NOT NULL DEFAULT '',               -- barcode
  C31    nvarchar(50)   NULL,
  C32    decimal(18,4)  NOT NULL DEFAULT 0,
  C33    decimal(18,4)  NOT NULL DEFAULT 0,
  C34    decimal(18,4)  NOT NULL DEFAULT 0,                -- cost
  C35    nvarchar(10)   NULL,                              -- date text ('2000/01/01')
  C36    decimal(18,4)  NOT NULL DEFAULT 0,
  C37    decimal(18,4)  NOT NULL DEFAULT 0,
  C38    nvarchar(100)  NOT NULL DEFAULT '',               -- searched with LIKE
  C39    nvarchar(100)  NOT NULL DEFAULT '',               -- searched with LIKE
  C40    nvarchar(100)  NULL,
  C41    nvarchar(30)   NULL,                              -- time text (ctime3)
  C42    nvarchar(100)  NULL,
  C43    nvarchar(100)  NULL,                              -- shown as s1 in the item query
  C44    nvarchar(100)  NULL,
  C45    decimal(18,4)  NOT NULL DEFAULT 0,
  C46    decimal(18,4)  NOT NULL DEFAULT 0,                -- shown as s2 in the item query
  C47    decimal(18,4)  NOT NULL DEFAULT 0,
  C48    nvarchar(1)    NULL,
  C49    decimal(18,4)  NOT NULL DEFAULT 0,
  C50    decimal(18,4)  NOT NULL DEFAULT 0,
  C51    nvarchar(1)    NOT NULL DEFAULT '',               -- 'Y' = bundle (組合品), members in TBA011GRIT, '' = plain item
  C52    nvarchar(50)   NULL,
  C53    nvarchar(50)   NULL,
  C54    nvarchar(1)    NOT NULL DEFAULT '',
  C55    nvarchar(1)    NOT NULL DEFAULT '',
  C56    nvarchar(1)    NOT NULL DEFAULT '',
  C57    nvarchar(1)    NOT NULL DEFAULT '',
  C58    nvarchar(3)    NOT NULL DEFAULT '',               -- purchase unit (TBA115.A01)
  C59    nvarchar(1)    NOT NULL DEFAULT '',               -- free-gift flag (read as "free")
  C60    nvarchar(1)    NOT NULL DEFAULT '',
  C61    nvarchar(30)   NULL,                              -- created time stamp
  C62    nvarchar(30)   NULL,                              -- changed time stamp
  C63    nvarchar(20)   NULL,                              -- created by login
  C64    nvarchar(20)   NULL,                              -- changed by login
  C65    nvarchar(100)  NULL,
  C66    nvarchar(100)  NULL,
  C67    nvarchar(100)  NULL,
  C68    nvarchar(100)  NULL,
  C69    nvarchar(500)  NOT NULL DEFAULT '',               -- 庫存圖網址: web address of the item's picture (frmItemGroup TxtHttp)
  PRIMARY KEY (A01)
);

-- TBA011GRIT: bundle members: A01 = bundle item (TBA011.A01 with C51='Y'), C01 = member item (frmItemQuest.vb:404 "TBA006Item x inner join TBA011GRIT y on x.A02=y.C01 ... group by y.A01")
CREATE TABLE TBA011GRIT (
  A01    nvarchar(30)   NOT NULL,                          -- bundle item code
  C01    nvarchar(30)   NOT NULL,                          -- member item code
  C02    decimal(18,4)  NOT NULL DEFAULT 1,                -- quantity of the member in one bundle. Not read by any code in src, for the missing bundle helpers (fun_chackItemNotGRItem, OrderIn_DtillUpdate_mydt4_ALL_TEST)
  C03    decimal(18,4)  NOT NULL DEFAULT 0,                -- unit price of the member in the bundle (frmItemGroup grid 1 column C03)
  C04    decimal(18,4)  NOT NULL DEFAULT 0,                -- amount C02 x C03 (frmItemGroup grid 1 column C04)
  PRIMARY KEY (A01, C01)
);

-- TBA011GRSV: services of a bundle (frmItemGroup grid 2: C01, C02, C03, C04 and the service price TBA015.C02 as BC02), same shape as TBA011GRIT
CREATE TABLE TBA011GRSV (
  A01    nvarchar(30)   NOT NULL,                          -- bundle item code (TBA011.A01 with C51='Y')
  C01    nvarchar(20)   NOT NULL,                          -- service code (TBA015.A01)
  C02    decimal(18,4)  NOT NULL DEFAULT 1,                -- quantity of the service in one bundle
  C03    decimal(18,4)  NOT NULL DEFAULT 0,                -- unit price in the bundle
  C04    decimal(18,4)  NOT NULL DEFAULT 0,                -- amount C02 x C03
  PRIMARY KEY (A01, C01)
);

-- TBA011PrTy: customer price identities. frmPhraseAll.vb:863-870 "insert into TBA011PrTy Values(A01,C01,C02,'Y',C04)": exactly 5 columns in this order
CREATE TABLE TBA011PrTy (
  A01    nvarchar(5)    NOT NULL,
  C01    nvarchar(50)   NOT NULL DEFAULT '',               -- name (concatenated as 價格別)
  C02    decimal(18,4)  NOT NULL DEFAULT 0,
  C03    nvarchar(1)    NOT NULL DEFAULT '',               -- always 'Y'
  C04    decimal(18,4)  NOT NULL DEFAULT 0,
  PRIMARY KEY (A01)
);

-- TBA011Pr: prices per identity (Fun_App.vb:294-302)
CREATE TABLE TBA011Pr (
  A01    nvarchar(5)    NOT NULL,                          -- identity (TBA011PrTy.A01)
  A02    nvarchar(30)   NOT NULL,                          -- item/service code, or category code for A03 'A'/'C'
  A03    nvarchar(1)    NOT NULL,                          -- 'A' item category, 'B' item, 'C' service category, 'D' service
  C01    decimal(18,4)  NOT NULL DEFAULT 0,                -- percent (C03='A') or offer price
  C03    nvarchar(1)    NOT NULL DEFAULT '',               -- 'A' = C01 is a percent
  PRIMARY KEY (A01, A02, A03)
);

-- TBA011PrTyX: pairing/combination promotions (Fun_App.配對折扣.vb:298-309, Fun_App.配對明細.vb:116-123)
CREATE TABLE TBA011PrTyX (
  A01    nvarchar(20)   NOT NULL,
  C01    nvarchar(100)  NOT NULL DEFAULT '',               -- name
  PRIMARY KEY (A01)
);

-- TBA011PrX: items of a pairing promotion (read with b.*, Fun_App.配對贈品.vb reads C01, C03, C04)
CREATE TABLE TBA011PrX (
  A01    nvarchar(20)   NOT NULL,                          -- promotion (TBA011PrTyX.A01)
  A02    nvarchar(30)   NOT NULL,                          -- item/service code
  A03    nvarchar(1)    NOT NULL,                          -- 'D' service line, 'B' item line
  C01    decimal(18,4)  NOT NULL DEFAULT 0,                -- percent or price
  C03    nvarchar(1)    NOT NULL DEFAULT '',               -- 'A' = percent, 'B' = amount (divided by the exchange rate)
  C04    decimal(18,4)  NOT NULL DEFAULT 0,                -- quantity needed
  PRIMARY KEY (A01, A02, A03)
);

-- TBA011PrAdd: add-on items of a promotion (Fun_App.配對明細.vb:116-123)
CREATE TABLE TBA011PrAdd (
  A01    nvarchar(20)   NOT NULL,                          -- promotion (TBA011PrTyX.A01)
  A02    nvarchar(1)    NOT NULL,                          -- 'D' service, 'B' item
  A03    nvarchar(30)   NOT NULL,                          -- TBA015.A01 / TBA011.A01
  C01    decimal(18,4)  NOT NULL DEFAULT 0,                -- quantity per set
  C08    decimal(18,4)  NOT NULL DEFAULT 0,                -- add-on price
  PRIMARY KEY (A01, A02, A03)
);

-- TBA011WH: price per item and store/warehouse (Fun_App9.vb:89 "(select A01,C01 as C09 from TBA011WH where A02=...)")
CREATE TABLE TBA011WH (
  A01    nvarchar(30)   NOT NULL,                          -- item
  A02    nvarchar(10)   NOT NULL,                          -- warehouse
  C01    decimal(18,4)  NOT NULL DEFAULT 0,                -- price
  PRIMARY KEY (A01, A02)
);

-- TBA012: accounting items
-- note: frmPhraseAll.vb:712-716 and 773-777 give 14 values for the 21 columns they list (A01,C01..C20), the list and the update join on C11..C18 (frmPhraseAll.vb:742,793) are followed here, so those two inserts fail as written
CREATE TABLE TBA012 (
  A01    nvarchar(20)   NOT NULL,
  C01    nvarchar(100)  NULL,
  C02    nvarchar(100)  NULL,
  C03    nvarchar(100)  NULL,
  C04    nvarchar(100)  NULL,
  C05    nvarchar(100)  NULL,
  C06    nvarchar(100)  NULL,
  C07    nvarchar(100)  NULL,
  C08    nvarchar(100)  NULL,
  C09    nvarchar(100)  NULL,
  C10    nvarchar(100)  NULL,
  C11    nvarchar(100)  NULL,
  C12    nvarchar(100)  NULL,
  C13    nvarchar(100)  NULL,
  C14    nvarchar(100)  NULL,
  C15    nvarchar(100)  NULL,
  C16    nvarchar(100)  NULL,
  C17    nvarchar(100)  NULL,
  C18    nvarchar(100)  NULL,
  C19    nvarchar(100)  NULL,
  C20    nvarchar(100)  NULL,
  PRIMARY KEY (A01)
);

-- TBA013: item categories. frmPhraseAll.vb:605-610 "insert into TBA013 Values(A01,C01,C02,'')" (no column list) and "select * from TBA013" shown as code/name/sort: exactly 4 columns in this order
CREATE TABLE TBA013 (
  A01    nvarchar(9)    NOT NULL,                          -- category code (max 9)
  C01    nvarchar(100)  NOT NULL DEFAULT '',               -- name (concatenated '['+d.c01+']')
  C02    int            NOT NULL DEFAULT 0,                -- sort
  C03    nvarchar(50)   NOT NULL DEFAULT '',
  PRIMARY KEY (A01)
);

-- TBA014: service categories. frmPhraseAll.vb:660-665 "insert into TBA014 Values(A01,C01,C02,C03)": exactly 4 columns in this order
CREATE TABLE TBA014 (
  A01    nvarchar(3)    NOT NULL,
  C01    nvarchar(100)  NOT NULL DEFAULT '',               -- name (concatenated)
  C02    int            NOT NULL DEFAULT 0,                -- sort
  C03    nvarchar(1)    NOT NULL DEFAULT '',               -- '' or 'Y'
  PRIMARY KEY (A01)
);

-- TBA015: services
CREATE TABLE TBA015 (
  A01    nvarchar(20)   NOT NULL,
  C01    nvarchar(100)  NOT NULL DEFAULT '',               -- short name (rtrim(C01)<>'')
  C02    decimal(18,4)  NOT NULL DEFAULT 0,                -- price
  C03    nvarchar(200)  NULL,                              -- name
  C04    nvarchar(3)    NOT NULL DEFAULT '',               -- service category (TBA014.A01)
  C11    nvarchar(20)   NOT NULL DEFAULT '',               -- accounting item (TBA012.A01)
  C38    nvarchar(1)    NOT NULL DEFAULT '',               -- 'Y' = disabled
  PRIMARY KEY (A01)
);

-- TBA105: units. frmPhraseAll.vb:926-932 "insert into TBA105 Values(A01,C01,'','',0,0,'N','N')": exactly 8 columns in this order
CREATE TABLE TBA105 (
  A01    nvarchar(2)    NOT NULL,
  C01    nvarchar(20)   NOT NULL DEFAULT '',               -- name
  C02    nvarchar(1)    NULL,
  C03    nvarchar(1)    NULL,
  C04    decimal(18,4)  NOT NULL DEFAULT 0,
  C05    decimal(18,4)  NOT NULL DEFAULT 0,
  C06    nvarchar(1)    NULL,
  C07    nvarchar(1)    NULL,
  PRIMARY KEY (A01)
);

-- TBA115: purchase units. frmPhraseAll.vb:1197-1209 "insert into TBA115 Values(...)" 8 values: exactly 8 columns in this order
CREATE TABLE TBA115 (
  A01    nvarchar(3)    NOT NULL,
  C01    nvarchar(20)   NOT NULL DEFAULT '',               -- name
  C02    nvarchar(1)    NULL,                              -- use sizes
  C03    nvarchar(1)    NULL,                              -- use colours
  C04    decimal(18,4)  NOT NULL DEFAULT 0,                -- pieces per purchase unit
  C05    decimal(18,4)  NOT NULL DEFAULT 0,
  C06    nvarchar(1)    NULL,
  C07    nvarchar(1)    NULL,
  PRIMARY KEY (A01)
);

-- TBA029: phrase list (ShowHelp.vb:182-229 "select C01 from TBA029 order by 1")
CREATE TABLE TBA029 (
  C01    nvarchar(200)  NOT NULL DEFAULT ''                -- phrase
);

-- TBA030: phrase list (ShowHelp.vb:182-229 "select C01 from TBA030 order by 1")
CREATE TABLE TBA030 (
  C01    nvarchar(200)  NOT NULL DEFAULT ''                -- phrase
);

-- TBA031: phrase list (ShowHelp.vb:182-229 "select C01 from TBA031 order by 1")
CREATE TABLE TBA031 (
  C01    nvarchar(200)  NOT NULL DEFAULT ''                -- phrase
);

-- TBA032: phrase list (ShowHelp.vb:182-229 "select C01 from TBA032 order by 1")
CREATE TABLE TBA032 (
  C01    nvarchar(200)  NOT NULL DEFAULT ''                -- phrase
);

-- TBA033: phrase list (ShowHelp.vb:182-229 "select C01 from TBA033 order by 1")
CREATE TABLE TBA033 (
  C01    nvarchar(200)  NOT NULL DEFAULT ''                -- phrase
);

-- TBA034: phrase list (ShowHelp.vb:182-229 "select C01 from TBA034 order by 1")
CREATE TABLE TBA034 (
  C01    nvarchar(200)  NOT NULL DEFAULT ''                -- phrase
);

-- TBA035: phrase list (ShowHelp.vb:182-229 "select C01 from TBA035 order by 1")
CREATE TABLE TBA035 (
  C01    nvarchar(200)  NOT NULL DEFAULT ''                -- phrase
);

-- TBT001: booking phrases (ShowHelp.vb:285, frmPhraseAll.vb:132 select * ... order by A01)
CREATE TABLE TBT001 (
  A01    nvarchar(20)   NOT NULL,
  C01    nvarchar(200)  NOT NULL DEFAULT '',
  PRIMARY KEY (A01)
);

-- TBT002: SMS phrases (ShowHelp.vb:293, frmPhraseAll.vb:137)
CREATE TABLE TBT002 (
  A01    nvarchar(20)   NOT NULL,
  C01    nvarchar(200)  NOT NULL DEFAULT '',
  PRIMARY KEY (A01)
);

-- TBA151: ticket books (ShowHelp.vb:244)
CREATE TABLE TBA151 (
  A01    nvarchar(20)   NOT NULL,
  C01    nvarchar(100)  NOT NULL DEFAULT '',               -- name (concatenated)
  C02    decimal(18,4)  NOT NULL DEFAULT 0,                -- valid days
  C04    decimal(18,4)  NOT NULL DEFAULT 0,                -- sale amount
  PRIMARY KEY (A01)
);

-- TBA153: ticket book lines (ShowHelp.vb:261)
CREATE TABLE TBA153 (
  A01    nvarchar(20)   NOT NULL,                          -- TBA151.A01
  A02    nvarchar(20)   NOT NULL,
  A03    nvarchar(20)   NULL,                              -- service (TBA015.A01)
  PRIMARY KEY (A01, A02)
);

-- TBA006: suppliers (ShowHelp.vb:118)
CREATE TABLE TBA006 (
  A01    nvarchar(20)   NOT NULL,
  C02    nvarchar(100)  NULL,                              -- name
  PRIMARY KEY (A01)
);

-- TBA006Item: items per supplier (frmItemQuest.vb:404-408)
CREATE TABLE TBA006Item (
  A01    nvarchar(20)   NOT NULL,                          -- supplier
  A02    nvarchar(30)   NOT NULL,                          -- item
  PRIMARY KEY (A01, A02)
);

-- ==== Customers ====

-- TBA037: customers
-- AddCuID (Fun_App2.新客資.vb:438-511) inserts A01,C01..C60 (the updates in the same sub: C31=zip, C40, C43, C44, C45, C59), C61 is read (frmCustOrderInput.顧客資料.vb:36) but never inserted
CREATE TABLE TBA037 (
  A01    nvarchar(20)   NOT NULL,                          -- customer code (numeric text, numbered by code)
  C01    nvarchar(50)   NOT NULL DEFAULT '',               -- card flag (rtrim(C01)='' in Fun_App.vb:116)
  C02    nvarchar(100)  NOT NULL DEFAULT '',               -- name (LIKE search)
  C03    nvarchar(100)  NULL,
  C04    nvarchar(100)  NULL,
  C05    nvarchar(100)  NULL,
  C06    nvarchar(100)  NULL,
  C07    nvarchar(50)   NOT NULL DEFAULT '',               -- phone
  C08    nvarchar(50)   NOT NULL DEFAULT '',               -- mobile (rtrim(C08)='' falls back to C09)
  C09    nvarchar(50)   NULL,                              -- second mobile
  C10    nvarchar(100)  NULL,
  C11    nvarchar(100)  NULL,
  C12    nvarchar(100)  NULL,
  C13    nvarchar(100)  NULL,
  C14    nvarchar(100)  NULL,
  C15    nvarchar(255)  NULL,                              -- address
  C16    nvarchar(100)  NULL,
  C17    nvarchar(100)  NULL,
  C18    nvarchar(100)  NULL,
  C19    nvarchar(100)  NULL,
  C20    nvarchar(1000) NOT NULL DEFAULT '',               -- remark / platform account tags (LIKE '%x【y】%' and C20<>'')
  C21    nvarchar(100)  NULL,
  C22    nvarchar(100)  NULL,
  C23    nvarchar(100)  NULL,
  C24    nvarchar(100)  NULL,
  C25    nvarchar(100)  NULL,
  C26    nvarchar(10)   NULL,                              -- date yyyy/MM/dd
  C27    nvarchar(10)   NULL,                              -- created date yyyy/MM/dd (Read_DataCount, Fun_App.群組筆數.vb:119)
  C28    nvarchar(100)  NULL,
  C29    nvarchar(100)  NULL,
  C30    nvarchar(100)  NULL,
  C31    nvarchar(20)   NULL,                              -- postal code
  C32    nvarchar(1)    NULL,                              -- 'Y' (AddCuID when not leadd)
  C33    nvarchar(10)   NULL,                              -- date yyyy/MM/dd
  C34    nvarchar(100)  NULL,
  C35    decimal(18,4)  NOT NULL DEFAULT 0,
  C36    nvarchar(50)   NOT NULL DEFAULT '',               -- member card ($A$, rtrim(C36)='')
  C37    nvarchar(50)   NOT NULL DEFAULT '',               -- VIP card ($B$, rtrim(C37)='')
  C38    nvarchar(100)  NULL,
  C39    nvarchar(100)  NULL,
  C40    nvarchar(1000) NULL,                              -- second remark (read through isnull)
  C41    nvarchar(255)  NULL,                              -- (read through isnull)
  C42    nvarchar(5)    NULL,                              -- price identity (TBA011PrTy.A01, read through isnull)
  C43    nvarchar(50)   NULL,                              -- freight text
  C44    nvarchar(50)   NULL,                              -- packing fee text
  C45    nvarchar(255)  NULL,                              -- invoice text
  C46    nvarchar(100)  NULL,
  C47    nvarchar(100)  NULL,
  C48    decimal(18,4)  NOT NULL DEFAULT 0,
  C49    decimal(18,4)  NOT NULL DEFAULT 0,
  C50    decimal(18,4)  NOT NULL DEFAULT 0,
  C51    decimal(18,4)  NOT NULL DEFAULT 0,
  C52    nvarchar(30)   NULL,                              -- time stamp (ctime5)
  C53    nvarchar(30)   NULL,                              -- time stamp (ctime5)
  C54    nvarchar(50)   NULL,                              -- user
  C55    nvarchar(50)   NULL,                              -- user
  C56    nvarchar(100)  NULL,
  C57    nvarchar(100)  NULL,
  C58    nvarchar(100)  NULL,
  C59    nvarchar(20)   NULL,                              -- mobile-barcode invoice carrier
  C60    nvarchar(100)  NULL,
  C61    nvarchar(100)  NULL,                              -- read only (frmCustOrderInput.顧客資料.vb:36)
  PRIMARY KEY (A01)
);

-- TBA037OFF: card discounts (Fun_App.vb:131-160 "select a.*,... from TBA037OFF a where a.A01='A'/'B' and a.A03 in (...)")
CREATE TABLE TBA037OFF (
  A01    nvarchar(1)    NOT NULL,                          -- 'A' services, 'B' items
  A02    nvarchar(30)   NOT NULL,                          -- service code / item category
  A03    nvarchar(1)    NOT NULL,                          -- card type 'A' member, 'B' VIP, 'C' stored value
  C01    decimal(18,4)  NOT NULL DEFAULT 0,                -- discount percent
  PRIMARY KEY (A01, A02, A03)
);

-- ==== Platform integration, carriers, payment ====

-- TBA142: marketplace API shops (A01 'shopee_API' / 'momoshop_API', A02 shop id / momo tax id), read with a.* in frmCustOrderSet4.vb:140 and frmCustOrderSet5.vb:49
CREATE TABLE TBA142 (
  A01    nvarchar(30)   NOT NULL,                          -- platform
  A02    nvarchar(30)   NOT NULL,                          -- shop id (text, for Shopee the numeric shop_id)
  C01    nvarchar(10)   NOT NULL DEFAULT '',               -- warehouse for imported orders (TBA106.A01)
  C02    nvarchar(100)  NOT NULL DEFAULT '',               -- shop name (rtrim(C02)+' '+rtrim(A02))
  C03    nvarchar(30)   NOT NULL DEFAULT '',               -- momo vendor code (廠商編號), read by the momo order screens
  C04    nvarchar(50)   NOT NULL DEFAULT '',               -- momo password (密碼)
  C05    nvarchar(3)    NOT NULL DEFAULT '',               -- momo OTP serial, last 3 digits (OTP序號後3碼)
  C06    nvarchar(1)    NOT NULL DEFAULT '',               -- 'Y' once orders were imported (C06<>'Y')
  C07    nvarchar(1)    NOT NULL DEFAULT '',               -- token state 'A' ok / 'B' failed (PuC960 not A/C)
  C08    nvarchar(1)    NOT NULL DEFAULT '',               -- token state 'A' ok / 'B' failed (PuC960 'A'/'C')
  C11    nvarchar(1)    NULL,                              -- order assist: '' off, 'Y' on
  C12    nvarchar(1)    NULL,                              -- discount rule 'B'/'A'/'C'
  C13    nvarchar(1)    NULL,                              -- order date 'B' platform date / 'A' today
  C14    nvarchar(1)    NULL,                              -- customer 'B' normal / 'A' cancelled data / 'C' fixed customer
  C15    nvarchar(1)    NULL,                              -- seller note: '' no / 'Y' yes
  C16    nvarchar(20)   NULL,                              -- fixed customer (TBA037.A01)
  C17    nvarchar(20)   NULL,                              -- clerk (TBA007.A01)
  C19    nvarchar(1)    NULL,                              -- stock assist: '' off, 'Y' on
  C20    nvarchar(10)   NULL,                              -- stock warehouse (TBA106.A01)
  C21    nvarchar(1)    NULL,                              -- stock basis 'B' on hand / 'A' on hand minus to-ship
  C22    decimal(18,4)  NOT NULL DEFAULT 0,                -- percent of stock uploaded (1-100)
  C24    nvarchar(1000) NULL,                              -- keywords of items not uploaded
  PRIMARY KEY (A01, A02)
);

-- TBA129: import column letters per import type (frmCustOrderSet.vb:57-63, 291-296)
CREATE TABLE TBA129 (
  A01    nvarchar(50)   NOT NULL,                          -- import type (myInfileFlag)
  A02    nvarchar(50)   NOT NULL,                          -- field code
  C01    nvarchar(1)    NOT NULL DEFAULT '',               -- 'Y' = required
  C02    nvarchar(100)  NOT NULL DEFAULT '',               -- field name
  C03    nvarchar(10)   NOT NULL DEFAULT '',               -- Excel column letter
  C04    int            NOT NULL DEFAULT 0,                -- sort
  PRIMARY KEY (A01, A02)
);

-- TBA137: platform shipping text -> shipping method (TBA104.A02), frmCustOrderInput_API_V2.付款貨運.vb:141 inserts (A01,A02,C01,C02,C03,C04,C05)
CREATE TABLE TBA137 (
  A01    nvarchar(50)   NOT NULL,                          -- import type
  A02    nvarchar(100)  NOT NULL,                          -- platform shipping text
  C01    nvarchar(10)   NOT NULL DEFAULT '',               -- TBA104.A02
  C02    nvarchar(50)   NOT NULL DEFAULT '',
  C03    nvarchar(50)   NOT NULL DEFAULT '',
  C04    decimal(18,4)  NOT NULL DEFAULT 0,
  C05    decimal(18,4)  NOT NULL DEFAULT 0,
  PRIMARY KEY (A01, A02)
);

-- TBA138: platform payment text -> payment method (TBB009AC.A01), frmCustOrderInput_API_V2.付款貨運.vb:47 inserts (A01,A02,C01,C02,C03,C04,C05)
CREATE TABLE TBA138 (
  A01    nvarchar(50)   NOT NULL,                          -- import type
  A02    nvarchar(100)  NOT NULL,                          -- platform payment text
  C01    nvarchar(5)    NOT NULL DEFAULT '',               -- TBB009AC.A01
  C02    nvarchar(50)   NOT NULL DEFAULT '',
  C03    nvarchar(50)   NOT NULL DEFAULT '',
  C04    decimal(18,4)  NOT NULL DEFAULT 0,
  C05    decimal(18,4)  NOT NULL DEFAULT 0,
  PRIMARY KEY (A01, A02)
);

-- TBA171: platform listing <-> item. Inserts name all 26 columns (frmCustOrderInput_API_V2.平台資訊.vb:172 and 5 more), A01 from "select max(A01) from TBA171" + 1, 12 digits (Fun_Appdef.vb:523)
CREATE TABLE TBA171 (
  A01    nvarchar(20)   NOT NULL,                          -- listing key
  C01    nvarchar(30)   NOT NULL DEFAULT '',               -- item (TBA011.A01), '' = not linked
  C02    nvarchar(30)   NOT NULL DEFAULT '',               -- platform item_id
  C03    nvarchar(30)   NOT NULL DEFAULT '',               -- platform model_id
  C04    nvarchar(255)  NULL,
  C05    nvarchar(255)  NULL,
  C06    nvarchar(255)  NULL,
  C07    nvarchar(255)  NULL,                              -- item name
  C08    nvarchar(255)  NULL,                              -- item SKU
  C09    nvarchar(255)  NULL,                              -- model SKU
  C10    nvarchar(255)  NULL,                              -- model name
  C11    nvarchar(255)  NULL,
  C12    decimal(18,4)  NOT NULL DEFAULT 0,                -- price
  C13    nvarchar(30)   NOT NULL DEFAULT '',               -- platform code ('shopee', 'momoshop')
  C14    nvarchar(30)   NOT NULL DEFAULT '',               -- shop id
  C15    nvarchar(255)  NULL,
  C16    nvarchar(255)  NULL,
  C17    nvarchar(30)   NULL,                              -- time stamp text
  C18    nvarchar(255)  NULL,
  C19    nvarchar(255)  NULL,
  C20    nvarchar(255)  NULL,
  C21    decimal(18,4)  NOT NULL DEFAULT 0,
  C22    decimal(18,4)  NOT NULL DEFAULT 0,
  C23    nvarchar(255)  NULL,
  C24    nvarchar(255)  NULL,
  C25    nvarchar(255)  NULL,
  PRIMARY KEY (A01)
);

-- TBA172: listing stock/price (inserts name all 9 columns)
CREATE TABLE TBA172 (
  A01    nvarchar(20)   NOT NULL,                          -- TBA171.A01
  C01    decimal(18,4)  NOT NULL DEFAULT 0,
  C02    decimal(18,4)  NOT NULL DEFAULT 0,
  C03    decimal(18,4)  NOT NULL DEFAULT 0,
  C04    decimal(18,4)  NOT NULL DEFAULT 0,
  C05    decimal(18,4)  NOT NULL DEFAULT 0,
  C06    nvarchar(255)  NULL,
  C07    nvarchar(255)  NULL,
  C08    nvarchar(255)  NULL,
  PRIMARY KEY (A01)
);

-- TBA103: carriers
CREATE TABLE TBA103 (
  A01    nvarchar(10)   NOT NULL,
  C01    nvarchar(50)   NOT NULL DEFAULT '',               -- name (concatenated)
  C10    nvarchar(1)    NOT NULL DEFAULT '',               -- '' = in use
  PRIMARY KEY (A01)
);

-- TBA104: shipping methods of a carrier, A02 is matched alone by TBA137.C01
CREATE TABLE TBA104 (
  A01    nvarchar(10)   NOT NULL,                          -- carrier (TBA103.A01)
  A02    nvarchar(10)   NOT NULL,                          -- method code
  C01    nvarchar(50)   NOT NULL DEFAULT '',               -- name (concatenated, matched to platform texts)
  C02    decimal(18,4)  NOT NULL DEFAULT 0,                -- fee paid to the carrier / freight copied to TxtC77 (frmCustOrderInput_API.匯入.vb:545)
  C03    decimal(18,4)  NOT NULL DEFAULT 0,                -- fee charged
  C06    nvarchar(1)    NOT NULL DEFAULT '',               -- 'Y' = disabled (C06='' / C06<>'Y')
  PRIMARY KEY (A01, A02)
);

-- TBB009AC: payment methods. Codes 00000-00004 are reserved (frmPhraseAll.vb:974): 00000 多種支付 = PubAR多種支付, 00001 現金 = PubAR現金, 00002 信用卡 = PubAR信用卡, 00003 應收帳款 (frmCustOrderInput_API_V2.付款貨運.vb:42-58), 00004 儲值抵扣 = PubAR儲值抵扣 (hidden in F99 mode, ShowHelp.vb:144)
CREATE TABLE TBB009AC (
  A01    nvarchar(5)    NOT NULL,
  C01    nvarchar(50)   NOT NULL DEFAULT '',               -- name (matched to platform payment texts)
  C02    nvarchar(1)    NOT NULL DEFAULT '',               -- auto settle 'Y'/'N'
  C03    nvarchar(1)    NOT NULL DEFAULT '',               -- '' or 'Y'
  C04    nvarchar(50)   NULL,
  C05    nvarchar(50)   NULL,
  C06    nvarchar(20)   NULL,                              -- accounting code (puAC_Ce_現金 / puAC_Ce_應收帳款)
  C07    nvarchar(50)   NULL,
  C08    nvarchar(50)   NULL,
  C09    nvarchar(50)   NULL,
  C10    nvarchar(50)   NULL,
  PRIMARY KEY (A01)
);

-- ==== Orders (TBB009L = header, TBB010L/TBB011L/TBB011LGR lines) ====

-- TBB009L: orders and quotations. Both inserts (Fun_App2.vb:313-405, Fun_App2.報價單頭.vb:311-400) name these 82 columns
CREATE TABLE TBB009L (
  A01    nvarchar(20)   NOT NULL,                          -- order number (NumberMY)
  A02    nvarchar(10)   NOT NULL,                          -- store (TBA004.A01)
  C01    nvarchar(10)   NOT NULL DEFAULT '',               -- order date yyyy/MM/dd, compared as text
  C02    nvarchar(10)   NULL,                              -- order time HH:mm
  C03    nvarchar(20)   NULL,
  C04    nvarchar(20)   NULL,                              -- customer (TBA037.A01)
  C05    nvarchar(20)   NULL,                              -- staff (TBA007.A01)
  C10    decimal(18,4)  NOT NULL DEFAULT 0,                -- item total (sum TBB011L.C04)
  C11    decimal(18,4)  NOT NULL DEFAULT 0,                -- service total (sum TBB010L.C03)
  C12    decimal(18,4)  NOT NULL DEFAULT 0,
  C13    decimal(18,4)  NOT NULL DEFAULT 0,
  C14    decimal(18,4)  NOT NULL DEFAULT 0,
  C15    decimal(18,4)  NOT NULL DEFAULT 0,                -- grand total = C35+C36+C10+C11
  C23    nvarchar(50)   NULL,                              -- created by
  C24    nvarchar(50)   NULL,
  C25    decimal(18,4)  NOT NULL DEFAULT 0,
  C26    decimal(18,4)  NOT NULL DEFAULT 0,
  C27    nvarchar(50)   NULL,
  C30    decimal(18,4)  NOT NULL DEFAULT 0,
  C31    decimal(18,4)  NOT NULL DEFAULT 0,                -- tax
  C32    decimal(18,4)  NOT NULL DEFAULT 0,                -- discount
  C33    nvarchar(50)   NULL,
  C34    nvarchar(50)   NULL,
  C35    decimal(18,4)  NOT NULL DEFAULT 0,
  C36    decimal(18,4)  NOT NULL DEFAULT 0,
  C37    nvarchar(100)  NULL,
  C38    nvarchar(100)  NULL,
  C39    nvarchar(1000) NULL,                              -- order remark
  C40    nvarchar(100)  NULL,
  C41    nvarchar(1000) NULL,                              -- customer remark
  C42    nvarchar(1000) NULL,
  C43    nvarchar(50)   NULL,
  C44    decimal(18,4)  NOT NULL DEFAULT 0,
  C45    nvarchar(2)    NOT NULL DEFAULT '',               -- status '0' quotation, '1' open, '3' shipped, '5' expired quotation
  C46    decimal(18,4)  NOT NULL DEFAULT 0,                -- deposit
  C47    nvarchar(10)   NULL,                              -- payment method (TBB009AC.A01)
  C48    nvarchar(10)   NOT NULL DEFAULT '',               -- (C48<>'' on duplicate check)
  C49    nvarchar(100)  NULL,                              -- orderer name
  C50    nvarchar(50)   NULL,                              -- orderer mobile
  C51    nvarchar(50)   NULL,                              -- orderer phone
  C52    nvarchar(10)   NULL,                              -- tax kind
  C53    nvarchar(10)   NULL,                              -- date yyyy/MM/dd
  C54    nvarchar(10)   NULL,                              -- time HH:mm
  C55    nvarchar(100)  NULL,
  C56    nvarchar(100)  NULL,
  C57    nvarchar(100)  NULL,
  C58    decimal(18,4)  NOT NULL DEFAULT 0,
  C59    nvarchar(100)  NULL,
  C60    nvarchar(100)  NULL,                              -- platform customer id
  C61    decimal(18,4)  NOT NULL DEFAULT 0,
  C62    nvarchar(30)   NULL,
  C63    nvarchar(50)   NULL,                              -- warehouse / store order no
  C64    nvarchar(100)  NULL,
  C65    nvarchar(100)  NULL,
  C66    nvarchar(100)  NULL,
  C67    nvarchar(20)   NULL,                              -- payment channel (PuC21)
  C68    nvarchar(10)   NULL,                              -- ship date yyyy/MM/dd
  C69    nvarchar(100)  NULL,
  C70    nvarchar(100)  NULL,
  C71    decimal(18,4)  NOT NULL DEFAULT 0,
  C72    nvarchar(50)   NULL,
  C73    nvarchar(100)  NULL,
  C74    nvarchar(100)  NULL,
  C75    nvarchar(100)  NULL,
  C76    nvarchar(100)  NULL,
  C77    decimal(18,4)  NOT NULL DEFAULT 0,                -- freight (TBA104.C02 via TxtC77), written unquoted by Fun_App2.vb:383 but quoted by Fun_App2.vb:455 and Fun_App2.報價單頭.vb:381,447
  C78    nvarchar(100)  NULL,
  C79    decimal(18,4)  NOT NULL DEFAULT 0,
  C80    decimal(18,4)  NOT NULL DEFAULT 0,
  C81    nvarchar(100)  NULL,
  C82    nvarchar(100)  NULL,
  C83    nvarchar(100)  NULL,
  C84    nvarchar(100)  NULL,
  C85    decimal(18,4)  NOT NULL DEFAULT 0,
  C86    nvarchar(100)  NOT NULL DEFAULT '',               -- order source tag (LIKE '%shopee%' ...)
  C87    nvarchar(1000) NULL,                              -- system remark
  C88    nvarchar(100)  NULL,
  C89    nvarchar(50)   NOT NULL DEFAULT '',               -- platform order number (C89<>'')
  C90    nvarchar(10)   NULL,                              -- payment method (PubAR現金)
  C91    nvarchar(100)  NULL,
  C92    decimal(18,4)  NOT NULL DEFAULT 0,
  C93    decimal(18,4)  NOT NULL DEFAULT 0,
  PRIMARY KEY (A01, A02)
);

-- TBB010L: order service lines, the column list is the resource string TBB010L (LangTBHand): Fun_App2.訂單明細.vb:265-289 and Fun_App2.報價明細.vb:325-356 write 24 values in this order (mydt2 columns A01,A02,line,C01,C02,C03,C04,'',C07,C09,C10,'','','',G1Flag,C15,C17..C23,'')
CREATE TABLE TBB010L (
  A01    nvarchar(20)   NOT NULL,                          -- order number (TBB009L.A01)
  A02    nvarchar(10)   NOT NULL,                          -- store (TBB009L.A02)
  A03    int            NOT NULL,                          -- line number
  C01    nvarchar(30)   NULL,                              -- service code (TBA015.A01)
  C02    decimal(18,4)  NOT NULL DEFAULT 0,                -- unit price
  C03    decimal(18,4)  NOT NULL DEFAULT 0,                -- amount (summed into TBB009L.C11)
  C04    nvarchar(20)   NULL,                              -- staff
  C05    nvarchar(50)   NULL,                              -- (value list writes '')
  C07    decimal(18,4)  NOT NULL DEFAULT 0,                -- discount percent (100 = none)
  C09    nvarchar(50)   NULL,
  C10    nvarchar(50)   NULL,
  C11    nvarchar(50)   NULL,                              -- (value list writes '')
  C12    nvarchar(50)   NULL,                              -- (value list writes '')
  C13    nvarchar(50)   NULL,                              -- (value list writes '')
  C14    nvarchar(50)   NULL,                              -- G1Flag
  C15    nvarchar(50)   NULL,
  C17    nvarchar(50)   NULL,
  C18    nvarchar(1000) NULL,                              -- line note (gift / add-on / discount text)
  C19    nvarchar(255)  NULL,                              -- second remark
  C20    nvarchar(30)   NULL,                              -- time text
  C21    decimal(18,4)  NOT NULL DEFAULT 0,                -- original unit price
  C22    decimal(18,4)  NOT NULL DEFAULT 0,                -- quantity
  C23    decimal(18,4)  NOT NULL DEFAULT 0,                -- unit count
  C24    nvarchar(50)   NULL,                              -- (value list writes '')
  PRIMARY KEY (A01, A02, A03)
);

-- TBB011L: order item lines, the column list is the resource string TBB011L: Fun_App2.訂單明細.vb:318-352 and Fun_App2.報價明細.vb:379-410 write 27 values in this order (mydt3 C09 is not written, G2Flag goes to C18 as in the mydt4 copy, Fun_App2.訂單明細.vb:370)
CREATE TABLE TBB011L (
  A01    nvarchar(20)   NOT NULL,                          -- order number
  A02    nvarchar(10)   NOT NULL,                          -- store
  A03    int            NOT NULL,                          -- line number
  C01    nvarchar(30)   NULL,                              -- item (TBA011.A01)
  C02    decimal(18,4)  NOT NULL DEFAULT 0,                -- quantity
  C03    decimal(18,4)  NOT NULL DEFAULT 0,                -- unit price
  C04    decimal(18,4)  NOT NULL DEFAULT 0,                -- amount (summed into TBB009L.C10)
  C05    nvarchar(20)   NULL,                              -- staff
  C06    decimal(18,4)  NOT NULL DEFAULT 0,                -- discount percent (100 = none)
  C07    nvarchar(50)   NULL,                              -- second discount (quoted)
  C08    nvarchar(50)   NULL,                              -- third discount (quoted)
  C10    nvarchar(50)   NULL,
  C11    nvarchar(1000) NULL,                              -- line note
  C12    nvarchar(50)   NULL,                              -- pairing promotion (TBA011PrX.A01)
  C13    nvarchar(50)   NULL,
  C14    decimal(18,4)  NOT NULL DEFAULT 0,
  C15    decimal(18,4)  NOT NULL DEFAULT 0,
  C16    decimal(18,4)  NOT NULL DEFAULT 0,                -- (compared with 0)
  C17    nvarchar(50)   NOT NULL DEFAULT '',               -- '' on plain lines (a.C17='' in Fun_Appdef.vb:608)
  C18    nvarchar(50)   NULL,                              -- G2Flag
  C19    nvarchar(255)  NULL,
  C20    nvarchar(255)  NULL,
  C21    nvarchar(255)  NULL,
  C22    nvarchar(255)  NULL,                              -- original-currency cost
  C23    nvarchar(255)  NULL,                              -- cost
  C24    decimal(18,4)  NOT NULL DEFAULT 0,
  C25    decimal(18,4)  NOT NULL DEFAULT 0,
  PRIMARY KEY (A01, A02, A03)
);

-- TBB011LGR: order bundle lines, resource string TBB011LGR. Filled from #TBB011LGRTemp by "select *" (Fun_App2.訂單明細.vb:441) after the missing OrderIn_DtillUpdate_mydt4_ALL_TEST wrote the mydt4 rows (C01..C06, C13, C18, C22): same columns and order as TBB011L
CREATE TABLE TBB011LGR (
  A01    nvarchar(20)   NOT NULL,                          -- order number
  A02    nvarchar(10)   NOT NULL,                          -- store
  A03    int            NOT NULL,                          -- line number
  C01    nvarchar(30)   NULL,                              -- item (TBA011.A01)
  C02    decimal(18,4)  NOT NULL DEFAULT 0,                -- quantity
  C03    decimal(18,4)  NOT NULL DEFAULT 0,                -- unit price
  C04    decimal(18,4)  NOT NULL DEFAULT 0,                -- amount (summed into TBB009L.C10)
  C05    nvarchar(20)   NULL,                              -- staff
  C06    decimal(18,4)  NOT NULL DEFAULT 0,                -- discount percent (100 = none)
  C07    nvarchar(50)   NULL,                              -- second discount (quoted)
  C08    nvarchar(50)   NULL,                              -- third discount (quoted)
  C10    nvarchar(50)   NULL,
  C11    nvarchar(1000) NULL,                              -- line note
  C12    nvarchar(50)   NULL,                              -- pairing promotion (TBA011PrX.A01)
  C13    nvarchar(50)   NULL,
  C14    decimal(18,4)  NOT NULL DEFAULT 0,
  C15    decimal(18,4)  NOT NULL DEFAULT 0,
  C16    decimal(18,4)  NOT NULL DEFAULT 0,                -- (compared with 0)
  C17    nvarchar(50)   NOT NULL DEFAULT '',               -- '' on plain lines (a.C17='' in Fun_Appdef.vb:608)
  C18    nvarchar(50)   NULL,                              -- G2Flag
  C19    nvarchar(255)  NULL,
  C20    nvarchar(255)  NULL,
  C21    nvarchar(255)  NULL,
  C22    nvarchar(255)  NULL,                              -- original-currency cost
  C23    nvarchar(255)  NULL,                              -- cost
  C24    decimal(18,4)  NOT NULL DEFAULT 0,
  C25    decimal(18,4)  NOT NULL DEFAULT 0,
  PRIMARY KEY (A01, A02, A03)
);

-- TBB011: sales item lines, read like TBB011L (Fun_Appdef.vb:600,660: C01..C04, C17), same columns as TBB011L
CREATE TABLE TBB011 (
  A01    nvarchar(20)   NOT NULL,                          -- order number
  A02    nvarchar(10)   NOT NULL,                          -- store
  A03    int            NOT NULL,                          -- line number
  C01    nvarchar(30)   NULL,                              -- item (TBA011.A01)
  C02    decimal(18,4)  NOT NULL DEFAULT 0,                -- quantity
  C03    decimal(18,4)  NOT NULL DEFAULT 0,                -- unit price
  C04    decimal(18,4)  NOT NULL DEFAULT 0,                -- amount (summed into TBB009L.C10)
  C05    nvarchar(20)   NULL,                              -- staff
  C06    decimal(18,4)  NOT NULL DEFAULT 0,                -- discount percent (100 = none)
  C07    nvarchar(50)   NULL,                              -- second discount (quoted)
  C08    nvarchar(50)   NULL,                              -- third discount (quoted)
  C10    nvarchar(50)   NULL,
  C11    nvarchar(1000) NULL,                              -- line note
  C12    nvarchar(50)   NULL,                              -- pairing promotion (TBA011PrX.A01)
  C13    nvarchar(50)   NULL,
  C14    decimal(18,4)  NOT NULL DEFAULT 0,
  C15    decimal(18,4)  NOT NULL DEFAULT 0,
  C16    decimal(18,4)  NOT NULL DEFAULT 0,                -- (compared with 0)
  C17    nvarchar(50)   NOT NULL DEFAULT '',               -- '' on plain lines (a.C17='' in Fun_Appdef.vb:608)
  C18    nvarchar(50)   NULL,                              -- G2Flag
  C19    nvarchar(255)  NULL,
  C20    nvarchar(255)  NULL,
  C21    nvarchar(255)  NULL,
  C22    nvarchar(255)  NULL,                              -- original-currency cost
  C23    nvarchar(255)  NULL,                              -- cost
  C24    decimal(18,4)  NOT NULL DEFAULT 0,
  C25    decimal(18,4)  NOT NULL DEFAULT 0,
  PRIMARY KEY (A01, A02, A03)
);

-- TBB009: sales (only C46 is read: frmPhraseAll.vb:1060)
CREATE TABLE TBB009 (
  A01    nvarchar(20)   NOT NULL,
  A02    nvarchar(10)   NOT NULL,
  C46    nvarchar(5)    NULL,                              -- payment method (TBB009AC.A01)
  PRIMARY KEY (A01, A02)
);

-- TBB009R: sales returns (only C46 is read: frmPhraseAll.vb:1066)
CREATE TABLE TBB009R (
  A01    nvarchar(20)   NOT NULL,
  A02    nvarchar(10)   NOT NULL,
  C46    nvarchar(5)    NULL,                              -- payment method
  PRIMARY KEY (A01, A02)
);

-- TBB009AR: sales payments (only A03 is read: frmPhraseAll.vb:1078)
CREATE TABLE TBB009AR (
  A01    nvarchar(20)   NULL,
  A02    nvarchar(10)   NULL,
  A03    nvarchar(5)    NULL                               -- payment method
);

-- TBB009TAR: POS sales payments (only A03 is read: frmPhraseAll.vb:1085)
CREATE TABLE TBB009TAR (
  A01    nvarchar(20)   NULL,
  A02    nvarchar(10)   NULL,
  A03    nvarchar(5)    NULL                               -- payment method
);

-- TBB147: tickets held (ShowHelp.vb:259)
CREATE TABLE TBB147 (
  A01    nvarchar(20)   NOT NULL,                          -- customer
  A02    nvarchar(20)   NOT NULL,                          -- ticket book (TBA151.A01)
  A03    nvarchar(20)   NOT NULL,                          -- TBA153.A02
  C02    nvarchar(10)   NULL,                              -- valid until yyyy/MM/dd
  C03    decimal(18,4)  NOT NULL DEFAULT 0,                -- count / amount left
  PRIMARY KEY (A01, A02, A03)
);

-- TBB005: stock per item and warehouse (Fun_App.配對明細.vb:123 "(select A01,C01,C03,C04 from TBB005 where A03=...)", Ft_TBB5Sum gives C01, C03, C04)
CREATE TABLE TBB005 (
  A01    nvarchar(30)   NOT NULL,                          -- item
  A03    nvarchar(10)   NOT NULL,                          -- warehouse
  C01    decimal(18,4)  NOT NULL DEFAULT 0,                -- quantity on hand
  C03    decimal(18,4)  NOT NULL DEFAULT 0,                -- ordered, not shipped
  C04    decimal(18,4)  NOT NULL DEFAULT 0,                -- purchased, not arrived
  PRIMARY KEY (A01, A03)
);

-- TBB012: other income/expense vouchers (Fun_App7.vb:26-58 names these 25 columns)
CREATE TABLE TBB012 (
  A01    nvarchar(20)   NOT NULL,                          -- number (NumberMY)
  A02    nvarchar(10)   NOT NULL,                          -- store
  C01    nvarchar(10)   NULL,                              -- date
  C02    nvarchar(20)   NULL,                              -- type
  C03    decimal(18,4)  NOT NULL DEFAULT 0,                -- quantity
  C04    decimal(18,4)  NOT NULL DEFAULT 0,                -- price
  C05    nvarchar(100)  NULL,
  C06    nvarchar(100)  NULL,
  C07    nvarchar(100)  NULL,
  C08    nvarchar(1000) NULL,                              -- note
  C09    nvarchar(100)  NULL,
  C10    nvarchar(10)   NULL,                              -- month
  C11    nvarchar(10)   NULL,                              -- year
  C12    nvarchar(30)   NULL,                              -- time (Ctime)
  C13    nvarchar(100)  NULL,
  C14    nvarchar(100)  NULL,
  C15    nvarchar(100)  NULL,
  C16    nvarchar(100)  NULL,
  C17    decimal(18,4)  NOT NULL DEFAULT 0,
  C18    decimal(18,4)  NOT NULL DEFAULT 0,
  C19    nvarchar(10)   NULL,                              -- warehouse
  C20    nvarchar(30)   NULL,                              -- time stamp
  C21    nvarchar(30)   NULL,                              -- time stamp
  C22    nvarchar(20)   NULL,                              -- login
  C23    nvarchar(20)   NULL,                              -- login
  PRIMARY KEY (A01, A02)
);

-- TBB013: voucher lines (Fun_App7.vb:75-106, A03 = "select top 1 A03 ... order by A03 desc" + 1)
CREATE TABLE TBB013 (
  A01    nvarchar(20)   NOT NULL,                          -- TBB012.A01
  A02    nvarchar(10)   NOT NULL,                          -- store
  A03    int            NOT NULL,                          -- line number
  C01    nvarchar(20)   NOT NULL DEFAULT '',               -- accounting item (TBA012.A01, left(C01,1) tested)
  C02    nvarchar(1000) NULL,                              -- note
  C03    decimal(18,4)  NOT NULL DEFAULT 0,                -- amount
  C04    nvarchar(100)  NULL,
  C05    nvarchar(1)    NULL,                              -- 'Y' back to cash / 'N'
  C06    nvarchar(100)  NULL,
  C07    nvarchar(100)  NULL,
  C08    nvarchar(100)  NULL,
  C09    nvarchar(100)  NULL,
  PRIMARY KEY (A01, A02, A03)
);

-- ==== Log, images ====

-- TBC001: operation log (Fun_App.紀錄教學.vb:52-76)
CREATE TABLE TBC001 (
  A01    datetime       NULL,                              -- time (getdate())
  C01    nvarchar(50)   NULL,                              -- class
  C02    nvarchar(30)   NULL,                              -- document number
  C03    decimal(18,4)  NOT NULL DEFAULT 0,                -- number after
  C04    nvarchar(50)   NULL,                              -- user
  C05    nvarchar(300)  NULL,                              -- action (max 200 characters plus a flag)
  C06    decimal(18,4)  NOT NULL DEFAULT 0,                -- number before
  C07    nvarchar(10)   NULL,                              -- warehouse
  C08    nvarchar(30)   NULL                               -- time text
);

-- ImageTable: images (MBastIn.vb:126-197): "insert ImageTable select * from ImageTableCache" needs the same columns in the same order in both tables, C04 is image because the upload uses TEXTPTR/UPDATETEXT (MBastIn.vb:146-160), which SQL Server allows on text/ntext/image only
CREATE TABLE ImageTable (
  A01    nvarchar(10)   NOT NULL,                          -- type
  A02    nvarchar(200)  NOT NULL,                          -- file name
  C01    datetime       NULL,                              -- created (getdate())
  C02    datetime       NULL,                              -- changed (getdate())
  C03    nvarchar(100)  NULL,                              -- system key (PubMS_SysKEY)
  C04    image          NULL,                              -- file bytes
  PRIMARY KEY (A01, A02)
);

-- ImageTableCache: images (MBastIn.vb:126-197): "insert ImageTable select * from ImageTableCache" needs the same columns in the same order in both tables, C04 is image because the upload uses TEXTPTR/UPDATETEXT (MBastIn.vb:146-160), which SQL Server allows on text/ntext/image only
CREATE TABLE ImageTableCache (
  A01    nvarchar(10)   NOT NULL,                          -- type
  A02    nvarchar(200)  NOT NULL,                          -- file name
  C01    datetime       NULL,                              -- created (getdate())
  C02    datetime       NULL,                              -- changed (getdate())
  C03    nvarchar(100)  NULL,                              -- system key (PubMS_SysKEY)
  C04    image          NULL,                              -- file bytes
  PRIMARY KEY (A01, A02)
);

-- ==== Start rows: only what the program needs to start and what its screens offer to pick ====

-- store 001, its warehouse 01 (with its per-warehouse settings row), login admin
INSERT INTO TBA004 (A01, C01) VALUES ('001', '示範門市');
INSERT INTO TBA106 (A01, C01, C02, C08, C12) VALUES ('01', '主倉庫', '001', '', 1);
INSERT INTO TBA001WH (A01, C105, C137) VALUES ('01', 'B', 'B');
INSERT INTO TBA007 (A01, C01, C02, C03, C04, C06, C22, C26, C31, C32, C33) VALUES ('admin', '', '系統管理員', '', '', 'Y', '', '系統管理員', '', '001', '01');

-- company settings (one row), read into the PuC### globals, the values are the column DEFAULTs explained above
INSERT INTO TBA001 (C15, C21, C26, C29, C41, C52, C101, C109, C113, C122, C123, C140, C153, C173, C248, C249, C703, C704, C708, C730, C748, C873, C879, C960) VALUES ('B', '', 'A', 'N', 'Y', 'A', 'B', 'B', 'B', 'B', 'A', 'A', 'B', '0', '', '', 'A', 'A', 'B', '20', '2', 'A', 'B', 'B');
INSERT INTO TBA001M (A01) VALUES ('001');

-- payment methods. Globals: PubAR多種支付 = '00000', PubAR現金 = '00001', PubAR信用卡 = '00002', PubAR儲值抵扣 = '00004'. '00003' 應收帳款 is the code frmCustOrderInput_API_V2.付款貨運.vb:42 maps new Shopee payment texts to.
INSERT INTO TBB009AC (A01, C01, C02, C03) VALUES ('00000', '多種支付', 'N', '');
INSERT INTO TBB009AC (A01, C01, C02, C03) VALUES ('00001', '現金', 'Y', '');
INSERT INTO TBB009AC (A01, C01, C02, C03) VALUES ('00002', '信用卡', 'N', '');
INSERT INTO TBB009AC (A01, C01, C02, C03) VALUES ('00003', '應收帳款', 'N', '');
INSERT INTO TBB009AC (A01, C01, C02, C03) VALUES ('00004', '儲值抵扣', 'N', '');

-- two carriers with one shipping method each (TBA104.A02 is unique because TBA137.C01 points to it alone)
INSERT INTO TBA103 (A01, C01, C10) VALUES ('01', '黑貓宅急便', '');
INSERT INTO TBA103 (A01, C01, C10) VALUES ('02', '7-ELEVEN', '');
INSERT INTO TBA104 (A01, A02, C01, C02, C03, C06) VALUES ('01', '0101', '宅配', 100, 100, '');
INSERT INTO TBA104 (A01, A02, C01, C02, C03, C06) VALUES ('02', '0201', '超商取貨', 60, 60, '');

-- item category (TBA013, the table TBA011.C04 points to) and service category (TBA014)
INSERT INTO TBA013 (A01, C01, C02, C03) VALUES ('A01', '一般商品', 1, '');
INSERT INTO TBA014 (A01, C01, C02, C03) VALUES ('S01', '一般服務', 1, '');

-- two items: A0001 plain, G0001 bundle (C51 = 'Y') made of 2 x A0001 (TBA011GRIT)
INSERT INTO TBA011 (A01, C01, C03, C04, C05, C06, C07, C09, C10, C17, C22, C23, C24, C25, C27, C28, C29, C30, C31, C32, C33, C34, C35, C36, C37, C41, C48, C51, C54, C55, C56, C57, C58, C59, C60, C61, C62, C63, C64) VALUES ('A0001', '示範商品', '', 'A01', 0, 80, '', 100, 0, '', '2024/01/01', '2024/01/01', 'admin', '', '', 'Y', 'Y', '4710000000001', '', 0, 0, 60, '2000/01/01', 0, 0, '00:00:00', 'Y', '', 'N', 'N', 'N', 'N', '', 'N', 'N', '2024/01/01 00:00:00', '2024/01/01 00:00:00', 'admin', 'admin');
-- 範例蝦皮商店 10001 的貨號(stubs/Shopee/sample)：同步時依貨號對應到這些商品
INSERT INTO TBA011 (A01, C01, C03, C04, C05, C06, C07, C09, C10, C17, C22, C23, C24, C25, C27, C28, C29, C30, C31, C32, C33, C34, C35, C36, C37, C41, C48, C51, C54, C55, C56, C57, C58, C59, C60, C61, C62, C63, C64) VALUES ('CF-DRIP-01', '日式手沖咖啡濾杯（陶瓷白）', '', 'A01', 0, 80, '', 450, 0, '', '2024/01/01', '2024/01/01', 'admin', '', '', 'Y', 'Y', '', '', 0, 0, 60, '2000/01/01', 0, 0, '00:00:00', 'Y', '', 'N', 'N', 'N', 'N', '', 'N', 'N', '2024/01/01 00:00:00', '2024/01/01 00:00:00', 'admin', 'admin');
INSERT INTO TBA011 (A01, C01, C03, C04, C05, C06, C07, C09, C10, C17, C22, C23, C24, C25, C27, C28, C29, C30, C31, C32, C33, C34, C35, C36, C37, C41, C48, C51, C54, C55, C56, C57, C58, C59, C60, C61, C62, C63, C64) VALUES ('MUG-350', '北歐風陶瓷馬克杯 350ml', '', 'A01', 0, 80, '', 320, 0, '', '2024/01/01', '2024/01/01', 'admin', '', '', 'Y', 'Y', '', '', 0, 0, 60, '2000/01/01', 0, 0, '00:00:00', 'Y', '', 'N', 'N', 'N', 'N', '', 'N', 'N', '2024/01/01 00:00:00', '2024/01/01 00:00:00', 'admin', 'admin');
INSERT INTO TBA011 (A01, C01, C03, C04, C05, C06, C07, C09, C10, C17, C22, C23, C24, C25, C27, C28, C29, C30, C31, C32, C33, C34, C35, C36, C37, C41, C48, C51, C54, C55, C56, C57, C58, C59, C60, C61, C62, C63, C64) VALUES ('TS-BASIC-WM', '純棉素面短袖T恤 白色 M', '', 'A01', 0, 80, '', 390, 0, '', '2024/01/01', '2024/01/01', 'admin', '', '', 'Y', 'Y', '', '', 0, 0, 60, '2000/01/01', 0, 0, '00:00:00', 'Y', '', 'N', 'N', 'N', 'N', '', 'N', 'N', '2024/01/01 00:00:00', '2024/01/01 00:00:00', 'admin', 'admin');
INSERT INTO TBA011 (A01, C01, C03, C04, C05, C06, C07, C09, C10, C17, C22, C23, C24, C25, C27, C28, C29, C30, C31, C32, C33, C34, C35, C36, C37, C41, C48, C51, C54, C55, C56, C57, C58, C59, C60, C61, C62, C63, C64) VALUES ('TS-BASIC-BL', '純棉素面短袖T恤 黑色 L', '', 'A01', 0, 80, '', 390, 0, '', '2024/01/01', '2024/01/01', 'admin', '', '', 'Y', 'Y', '', '', 0, 0, 60, '2000/01/01', 0, 0, '00:00:00', 'Y', '', 'N', 'N', 'N', 'N', '', 'N', 'N', '2024/01/01 00:00:00', '2024/01/01 00:00:00', 'admin', 'admin');
INSERT INTO TBA011 (A01, C01, C03, C04, C05, C06, C07, C09, C10, C17, C22, C23, C24, C25, C27, C28, C29, C30, C31, C32, C33, C34, C35, C36, C37, C41, C48, C51, C54, C55, C56, C57, C58, C59, C60, C61, C62, C63, C64) VALUES ('BAG-CANVAS', '環保帆布購物袋', '', 'A01', 0, 80, '', 199, 0, '', '2024/01/01', '2024/01/01', 'admin', '', '', 'Y', 'Y', '', '', 0, 0, 60, '2000/01/01', 0, 0, '00:00:00', 'Y', '', 'N', 'N', 'N', 'N', '', 'N', 'N', '2024/01/01 00:00:00', '2024/01/01 00:00:00', 'admin', 'admin');
INSERT INTO TBA011 (A01, C01, C03, C04, C05, C06, C07, C09, C10, C17, C22, C23, C24, C25, C27, C28, C29, C30, C31, C32, C33, C34, C35, C36, C37, C41, C48, C51, C54, C55, C56, C57, C58, C59, C60, C61, C62, C63, C64) VALUES ('G0001', '示範組合商品', '', 'A01', 0, 150, '', 180, 0, '', '2024/01/01', '2024/01/01', 'admin', '', '', 'Y', 'Y', '4710000000002', '', 0, 0, 120, '2000/01/01', 0, 0, '00:00:00', 'Y', 'Y', 'N', 'N', 'N', 'N', '', 'N', 'N', '2024/01/01 00:00:00', '2024/01/01 00:00:00', 'admin', 'admin');
INSERT INTO TBA011GRIT (A01, C01, C02) VALUES ('G0001', 'A0001', 2);

-- items of the momo sample store (stubs/MomoSDK/sample): A01 = the momo 商品原廠編號 the order screens match on (ZX-0099 stays unmatched)
INSERT INTO TBA011 (A01, C01, C03, C04, C05, C06, C07, C09, C10, C17, C22, C23, C24, C25, C27, C28, C29, C30, C31, C32, C33, C34, C35, C36, C37, C41, C48, C51, C54, C55, C56, C57, C58, C59, C60, C61, C62, C63, C64) VALUES ('A1001', '不鏽鋼真空保溫杯500ml(霧面黑)', '', 'A01', 0, 413, '', 590, 0, '', '2024/01/01', '2024/01/01', 'admin', '', '', 'Y', 'Y', '', '', 0, 0, 413, '2000/01/01', 0, 0, '00:00:00', 'Y', '', 'N', 'N', 'N', 'N', '', 'N', 'N', '2024/01/01 00:00:00', '2024/01/01 00:00:00', 'admin', 'admin');
INSERT INTO TBA011 (A01, C01, C03, C04, C05, C06, C07, C09, C10, C17, C22, C23, C24, C25, C27, C28, C29, C30, C31, C32, C33, C34, C35, C36, C37, C41, C48, C51, C54, C55, C56, C57, C58, C59, C60, C61, C62, C63, C64) VALUES ('A1002', '不鏽鋼真空保溫杯500ml(珍珠白)', '', 'A01', 0, 413, '', 590, 0, '', '2024/01/01', '2024/01/01', 'admin', '', '', 'Y', 'Y', '', '', 0, 0, 413, '2000/01/01', 0, 0, '00:00:00', 'Y', '', 'N', 'N', 'N', 'N', '', 'N', 'N', '2024/01/01 00:00:00', '2024/01/01 00:00:00', 'admin', 'admin');
INSERT INTO TBA011 (A01, C01, C03, C04, C05, C06, C07, C09, C10, C17, C22, C23, C24, C25, C27, C28, C29, C30, C31, C32, C33, C34, C35, C36, C37, C41, C48, C51, C54, C55, C56, C57, C58, C59, C60, C61, C62, C63, C64) VALUES ('A2001', '保溫杯專用防燙杯套(煙燻灰)', '', 'A01', 0, 105, '', 150, 0, '', '2024/01/01', '2024/01/01', 'admin', '', '', 'Y', 'Y', '', '', 0, 0, 105, '2000/01/01', 0, 0, '00:00:00', 'Y', '', 'N', 'N', 'N', 'N', '', 'N', 'N', '2024/01/01 00:00:00', '2024/01/01 00:00:00', 'admin', 'admin');
INSERT INTO TBA011 (A01, C01, C03, C04, C05, C06, C07, C09, C10, C17, C22, C23, C24, C25, C27, C28, C29, C30, C31, C32, C33, C34, C35, C36, C37, C41, C48, C51, C54, C55, C56, C57, C58, C59, C60, C61, C62, C63, C64) VALUES ('A2002', '保溫杯專用防燙杯套(奶茶色)', '', 'A01', 0, 105, '', 150, 0, '', '2024/01/01', '2024/01/01', 'admin', '', '', 'Y', 'Y', '', '', 0, 0, 105, '2000/01/01', 0, 0, '00:00:00', 'Y', '', 'N', 'N', 'N', 'N', '', 'N', 'N', '2024/01/01 00:00:00', '2024/01/01 00:00:00', 'admin', 'admin');
INSERT INTO TBA011 (A01, C01, C03, C04, C05, C06, C07, C09, C10, C17, C22, C23, C24, C25, C27, C28, C29, C30, C31, C32, C33, C34, C35, C36, C37, C41, C48, C51, C54, C55, C56, C57, C58, C59, C60, C61, C62, C63, C64) VALUES ('B3001', '竹纖維環保餐具組(四入)', '', 'A01', 0, 279, '', 399, 0, '', '2024/01/01', '2024/01/01', 'admin', '', '', 'Y', 'Y', '', '', 0, 0, 279, '2000/01/01', 0, 0, '00:00:00', 'Y', '', 'N', 'N', 'N', 'N', '', 'N', 'N', '2024/01/01 00:00:00', '2024/01/01 00:00:00', 'admin', 'admin');
INSERT INTO TBA011 (A01, C01, C03, C04, C05, C06, C07, C09, C10, C17, C22, C23, C24, C25, C27, C28, C29, C30, C31, C32, C33, C34, C35, C36, C37, C41, C48, C51, C54, C55, C56, C57, C58, C59, C60, C61, C62, C63, C64) VALUES ('C4001', '陶瓷手沖咖啡濾杯', '', 'A01', 0, 336, '', 480, 0, '', '2024/01/01', '2024/01/01', 'admin', '', '', 'Y', 'Y', '', '', 0, 0, 336, '2000/01/01', 0, 0, '00:00:00', 'Y', '', 'N', 'N', 'N', 'N', '', 'N', 'N', '2024/01/01 00:00:00', '2024/01/01 00:00:00', 'admin', 'admin');

-- marketplace shops: Shopee shop 10001 (its token row is telbevia shopdata_tb01) and one momo shop (A02 = the vendor tax id)
INSERT INTO TBA142 (A01, A02, C01, C02, C06, C07, C08, C11, C12, C13, C14, C15, C16, C17, C19, C20, C21, C22, C24) VALUES ('shopee_API', '10001', '01', '示範蝦皮商店', '', 'A', '', '', 'B', 'B', 'B', '', '', 'admin', '', '01', 'B', 100, '');
INSERT INTO TBA142 (A01, A02, C01, C02, C03, C04, C05, C06, C07, C08, C11, C12, C13, C14, C15, C16, C17, C19, C20, C21, C22, C24) VALUES ('momoshop_API', '12345678', '01', '示範momo商店', 'V0001', 'momo1234', '123', '', '', '', '', 'B', 'B', 'B', '', '', 'admin', '', '01', 'B', 100, '');

-- TBA129: user-defined import layouts (frmCustOrderSet, CheckBox4 "自訂格式" of frmCustOrderInput) for the import types that have one;
-- C03 starts as the letter of the built-in layout (frmCustOrderInput.欄位定義.vb), C01 = 'Y' for the fields the import cannot do without,
-- MaxColMsgErr = the column the check writes its result into (blank = first empty column after the last one)
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'bZ', '', '訂單編號', 'A', 1);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sA', 'Y', '訂購日期', 'B', 2);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sB', '', '訂購人', 'C', 3);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sC', '', '訂購人手機', 'D', 4);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sD', '', '訂購人電話', 'E', 5);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sE', 'Y', '收件人', 'F', 6);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sF', '', '收件人手機', 'G', 7);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sG', '', '收件人電話', 'H', 8);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sH', '', '郵遞區號', 'I', 9);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sI', '', '收件地址', 'J', 10);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'aO', '', '商品編號', 'K', 11);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'bO', '', '商品自訂編號', 'L', 12);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sO', 'Y', '商品名稱', 'M', 13);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'Y1', '', '商品選項', 'N', 14);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sP', '', '商品數量', 'O', 15);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sQ', 'Y', '商品單價', 'P', 16);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sL', '', '運費', 'Q', 17);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sU', '', '貨運方式', 'R', 18);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sX', '', '付款方式', 'S', 19);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sV', '', '統一編號', 'T', 20);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sW', '', '發票抬頭', 'U', 21);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'sN', '', '訂單備註', 'V', 22);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'aZ', '', '貨運單號', 'W', 23);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('mallyahoo', 'MaxColMsgErr', '', '檢查結果', '', 24);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'bZ', 'Y', '訂單編號', 'A', 1);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'sA', 'Y', '訂購日期', 'B', 2);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'G1', '', '買家帳號', 'C', 3);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'sB', '', '訂購人', 'D', 4);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'sC', '', '訂購人手機', 'E', 5);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'sE', 'Y', '收件人', 'F', 6);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'sF', '', '收件人手機', 'G', 7);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'sH', '', '郵遞區號', 'H', 8);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'sI', '', '收件地址', 'I', 9);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'sU', '', '貨運方式', 'J', 10);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'sX', '', '付款方式', 'K', 11);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'aO', '', '商品編號', 'L', 12);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'sO', 'Y', '商品名稱', 'M', 13);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'Y1', '', '商品選項', 'N', 14);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'bO', '', '商品自訂編號', 'O', 15);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'sP', '', '商品數量', 'P', 16);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'sQ', 'Y', '商品小計', 'Q', 17);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'sL', '', '運費', 'R', 18);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'cZ', '', '訂單總金額', 'S', 19);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'aZ', '', '貨運單號', 'T', 20);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'sN', '', '訂單備註', 'U', 21);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('ruten', 'MaxColMsgErr', '', '檢查結果', '', 22);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'Z1', 'Y', '訂單編號', 'A', 1);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'G1', '', '買家帳號', 'E', 2);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'sA', 'Y', '訂購日期', 'F', 3);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'sL', '', '運費', 'H', 4);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'cZ', '', '訂單總金額', 'K', 5);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'aM', '', '折扣', 'L', 6);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'pM', '', '蝦幣折抵', 'M', 7);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'qM', '', '蝦皮優惠券', 'N', 8);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'pZ', '', '買家總支付金額', 'O', 9);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'sO', 'Y', '商品名稱', 'P', 10);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'Y1', '', '商品選項', 'Q', 11);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'sQ', 'Y', '商品單價', 'R', 12);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'aQ', '', '商品活動價格', 'S', 13);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'sP', '', '商品數量', 'T', 14);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'aO', '', '商品編號', 'U', 15);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'bO', '', '商品自訂編號', 'V', 16);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'sU', '', '貨運方式', 'W', 17);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'sX', '', '付款方式', 'Y', 18);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'sZ', '', '預計出貨日', 'Z', 19);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'aZ', '', '貨運單號', 'AA', 20);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'sE', 'Y', '收件人', 'AB', 21);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'sF', '', '收件人手機', 'AC', 22);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'sH', '', '郵遞區號', 'AE', 23);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'sI', '', '收件地址', 'AF', 24);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'sN', '', '訂單備註', 'AG', 25);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'cN', '', '訂單備註2', 'AH', 26);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopee_', 'MaxColMsgErr', '', '檢查結果', '', 27);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'bZ', 'Y', '訂單編號', 'A', 1);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'sA', 'Y', '訂購日期', 'B', 2);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'sZ', '', '預計出貨日', 'C', 3);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'sE', 'Y', '收件人', 'D', 4);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'sF', '', '收件人手機', 'E', 5);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'sI', '', '收件地址', 'F', 6);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'aO', '', '商品編號', 'G', 7);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'bO', '', '商品自訂編號', 'H', 8);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'sO', 'Y', '商品名稱', 'I', 9);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'Y1', '', '商品選項', 'J', 10);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'sP', '', '商品數量', 'K', 11);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'sQ', 'Y', '商品單價', 'L', 12);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'sU', '', '貨運方式', 'M', 13);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'aZ', '', '貨運單號', 'N', 14);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'sN', '', '訂單備註', 'O', 15);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('momoshop', 'MaxColMsgErr', '', '檢查結果', '', 16);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'sA', 'Y', '訂購日期', 'A', 1);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'bZ', 'Y', '訂單編號', 'B', 2);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'G1', '', '買家帳號', 'C', 3);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'sB', '', '訂購人', 'D', 4);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'sC', '', '訂購人手機', 'E', 5);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'sE', 'Y', '收件人', 'F', 6);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'sF', '', '收件人手機', 'G', 7);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'sH', '', '郵遞區號', 'H', 8);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'sI', '', '收件地址', 'I', 9);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'sU', '', '貨運方式', 'J', 10);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'sX', '', '付款方式', 'K', 11);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'aO', '', '商品編號', 'L', 12);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'bO', '', '商品自訂編號', 'M', 13);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'sO', 'Y', '商品名稱', 'N', 14);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'Y1', '', '商品選項', 'O', 15);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'sP', '', '商品數量', 'P', 16);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'sQ', 'Y', '商品單價', 'Q', 17);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'sL', '', '運費', 'R', 18);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'cZ', '', '訂單總金額', 'S', 19);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'aZ', '', '貨運單號', 'T', 20);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'sN', '', '訂單備註', 'U', 21);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('myacg', 'MaxColMsgErr', '', '檢查結果', '', 22);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'Z1', 'Y', '訂單編號', 'A', 1);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'sA', 'Y', '訂購日期', 'B', 2);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'sB', '', '訂購人', 'C', 3);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'sC', '', '訂購人手機', 'D', 4);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'sE', 'Y', '收件人', 'E', 5);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'sF', '', '收件人手機', 'F', 6);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'sH', '', '郵遞區號', 'G', 7);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'sI', '', '收件地址', 'H', 8);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'sO', 'Y', '商品名稱', 'I', 9);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'Y1', '', '商品選項', 'J', 10);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'aO', '', '商品編號', 'K', 11);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'bO', '', '商品自訂編號', 'L', 12);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'sP', '', '商品數量', 'M', 13);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'sQ', 'Y', '商品單價', 'N', 14);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'sL', '', '運費', 'O', 15);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'sX', '', '付款方式', 'P', 16);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'sU', '', '貨運方式', 'Q', 17);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'cZ', '', '訂單總金額', 'R', 18);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'sN', '', '訂單備註', 'S', 19);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'sY', '', '收件人EMail', 'T', 20);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('pinkoi', 'MaxColMsgErr', '', '檢查結果', '', 21);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'bZ', '', '訂單編號', 'A', 1);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'sA', 'Y', '訂購日期', 'B', 2);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'sB', '', '訂購人', 'D', 3);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'sY', '', '收件人EMail', 'E', 4);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'sC', '', '訂購人手機', 'F', 5);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'sE', 'Y', '收件人', 'G', 6);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'sF', '', '收件人手機', 'H', 7);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'sH', '', '郵遞區號', 'I', 8);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'aI', '', '收件地址(縣市)', 'J', 9);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'bI', '', '收件地址(鄉鎮區)', 'K', 10);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'sI', '', '收件地址', 'L', 11);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'sU', '', '貨運方式', 'M', 12);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'sX', '', '付款方式', 'N', 13);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'aO', '', '商品編號', 'O', 14);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'sO', 'Y', '商品名稱', 'P', 15);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'Y1', '', '商品選項', 'Q', 16);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'sP', '', '商品數量', 'R', 17);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'sQ', 'Y', '商品小計', 'S', 18);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'sL', '', '運費', 'T', 19);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'aM', '', '折扣', 'U', 20);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'cZ', '', '訂單總金額', 'V', 21);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'sN', '', '訂單備註', 'W', 22);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('shopline', 'MaxColMsgErr', '', '檢查結果', '', 23);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'bZ', 'Y', '訂單編號', 'A', 1);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'sA', 'Y', '訂購日期', 'B', 2);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'sB', '', '訂購人', 'C', 3);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'sC', '', '訂購人手機', 'D', 4);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'sY', '', '收件人EMail', 'E', 5);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'sE', 'Y', '收件人', 'F', 6);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'sF', '', '收件人手機', 'G', 7);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'sH', '', '郵遞區號', 'H', 8);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'sI', '', '收件地址', 'I', 9);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'sU', '', '貨運方式', 'J', 10);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'sX', '', '付款方式', 'K', 11);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'sO', 'Y', '商品名稱', 'L', 12);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'Y1', '', '商品選項', 'M', 13);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'bO', '', '商品自訂編號', 'N', 14);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'sP', '', '商品數量', 'O', 15);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'sQ', 'Y', '商品小計', 'P', 16);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'sL', '', '運費', 'Q', 17);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'cZ', '', '訂單總金額', 'R', 18);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'sN', '', '訂單備註', 'S', 19);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'aZ', '', '貨運單號', 'T', 20);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('market', 'MaxColMsgErr', '', '檢查結果', '', 21);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'bZ', '', '訂單編號', 'A', 1);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'sA', 'Y', '訂購日期', 'B', 2);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'sB', '', '訂購人', 'C', 3);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'sC', '', '訂購人手機', 'D', 4);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'sE', 'Y', '收件人', 'E', 5);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'sF', '', '收件人手機', 'F', 6);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'sH', '', '郵遞區號', 'G', 7);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'sI', '', '收件地址', 'H', 8);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'aO', '', '商品編號', 'I', 9);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'sO', 'Y', '商品名稱', 'J', 10);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'Y1', '', '商品選項', 'K', 11);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'sP', '', '商品數量', 'L', 12);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'sQ', 'Y', '商品小計', 'M', 13);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'sL', '', '運費', 'N', 14);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'sU', '', '貨運方式', 'O', 15);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'sX', '', '付款方式', 'P', 16);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'cZ', '', '訂單總金額', 'Q', 17);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'sN', '', '訂單備註', 'R', 18);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('lotte', 'MaxColMsgErr', '', '檢查結果', '', 19);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'Z1', 'Y', '訂單編號', 'A', 1);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'sA', 'Y', '訂購日期', 'B', 2);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'sB', '', '訂購人', 'D', 3);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'sC', '', '訂購人手機', 'E', 4);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'sE', 'Y', '收件人', 'F', 5);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'sF', '', '收件人手機', 'G', 6);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'aI', '', '收件地址(縣市)', 'H', 7);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'sH', '', '郵遞區號', 'I', 8);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'sI', '', '收件地址', 'J', 9);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'sU', '', '貨運方式', 'K', 10);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'sX', '', '付款方式', 'L', 11);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'sO', 'Y', '商品名稱', 'M', 12);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'Y1', '', '商品選項', 'N', 13);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'bO', '', '商品自訂編號', 'O', 14);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'sP', '', '商品數量', 'P', 15);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'sQ', 'Y', '商品小計', 'Q', 16);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'sL', '', '運費', 'R', 17);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'aM', '', '折扣', 'S', 18);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'cZ', '', '訂單總金額', 'T', 19);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'sN', '', '訂單備註', 'U', 20);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'sY', '', '收件人EMail', 'V', 21);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('WIXNew', 'MaxColMsgErr', '', '檢查結果', '', 22);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'Z1', 'Y', '訂單編號', 'A', 1);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'sA', 'Y', '訂購日期', 'B', 2);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'sB', '', '訂購人', 'C', 3);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'sC', '', '訂購人手機', 'D', 4);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'sE', 'Y', '收件人', 'E', 5);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'sF', '', '收件人手機', 'F', 6);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'sH', '', '郵遞區號', 'G', 7);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'sI', '', '收件地址', 'H', 8);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'sU', '', '貨運方式', 'I', 9);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'sX', '', '付款方式', 'J', 10);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'sO', 'Y', '商品名稱', 'K', 11);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'Y1', '', '商品選項', 'L', 12);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'bO', '', '商品自訂編號', 'M', 13);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'sP', '', '商品數量', 'N', 14);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'sQ', 'Y', '商品小計', 'O', 15);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'sL', '', '運費', 'P', 16);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'cZ', '', '訂單總金額', 'Q', 17);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'sN', '', '訂單備註', 'R', 18);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'sY', '', '收件人EMail', 'S', 19);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('meetshop', 'MaxColMsgErr', '', '檢查結果', '', 20);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'bZ', 'Y', '訂單編號', 'A', 1);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'sA', 'Y', '訂購日期', 'B', 2);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'sB', '', '訂購人', 'C', 3);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'sC', '', '訂購人手機', 'D', 4);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'sE', 'Y', '收件人', 'E', 5);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'sF', '', '收件人手機', 'F', 6);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'sH', '', '郵遞區號', 'G', 7);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'sI', '', '收件地址', 'H', 8);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'sU', '', '貨運方式', 'I', 9);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'sX', '', '付款方式', 'J', 10);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'bO', '', '商品自訂編號', 'K', 11);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'sO', 'Y', '商品名稱', 'L', 12);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'Y1', '', '商品選項', 'M', 13);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'sP', '', '商品數量', 'N', 14);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'sQ', 'Y', '商品單價', 'O', 15);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'aM', '', '折扣', 'P', 16);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'sM', '', '折價券', 'Q', 17);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'sL', '', '運費', 'R', 18);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'cZ', '', '訂單總金額', 'S', 19);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'sN', '', '訂單備註', 'T', 20);
INSERT INTO TBA129 (A01, A02, C01, C02, C03, C04) VALUES ('91App', 'MaxColMsgErr', '', '檢查結果', '', 21);
