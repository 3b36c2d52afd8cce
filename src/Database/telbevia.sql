-- telbevia.sql: T-SQL schema of the central database telbevia (Shopee API tokens per shop), which the program reads through ClassMSDB as telbevia.dbo.shopdata_tb01, with one start row.

-- shopdata_tb01: tokens of one Shopee shop (fun_Module1.vb:168-267 fun_蝦皮AsscessToken reads it, locks the row by setting data_edit_time inside a transaction, then writes the refreshed tokens)
CREATE TABLE shopdata_tb01 (
  shop_id           bigint         NOT NULL,                               -- Shopee shop id = TBA142.A02, compared as a number (where shop_id=10001)
  partner_id        nvarchar(20)   NULL,                                   -- read through isnull, used as the partner id (a number) only when PuC960 is A or C
  appKey            nvarchar(200)  NULL,                                   -- read through isnull, used only when PuC960 is A or C
  refresh_token     nvarchar(500)  NOT NULL DEFAULT '',                    -- '' = the shop must authorize again
  access_token      nvarchar(500)  NOT NULL DEFAULT '',
  expire_in         int            NOT NULL DEFAULT 0,                     -- seconds, written unquoted
  access_token_time datetime       NOT NULL DEFAULT CURRENT_TIMESTAMP,     -- read back with CONVERT(...,111)/(...,108) and assigned to a Date, so never NULL
  data_edit_time    datetime       NULL,                                   -- set to getdate() before a refresh (row lock)
  PRIMARY KEY (shop_id)
);

-- start row for shop 10001 (TBA142 shopee_API 10001). partner_id/appKey stay empty because PuC960 = B uses the partner of the program.
-- The access token is old, so the first API call refreshes with the refresh token of the Shopee stand-in's sample store (stubs/Shopee/sample/shopee/10001/auth.json); another one would be refused and mark TBA142.C07 = B.
INSERT INTO shopdata_tb01 (shop_id, partner_id, appKey, refresh_token, access_token, expire_in, access_token_time, data_edit_time) VALUES (10001, '', '', '7b3e9d1f5a2c8e4b6d0f2a4c6e8b1d3f', 'demo-access-token', 14400, '2024-01-01T00:00:00', '2024-01-01T00:00:00');
