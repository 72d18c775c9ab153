-- The tables that the stand-ins in stubs/ query, and a small sample data set.
-- Codes: company 1; stores 1 to 3; departments with their group (分類); suppliers; makers.

CREATE TABLE msgmf (msgno integer PRIMARY KEY, msg text NOT NULL);
INSERT INTO msgmf VALUES
 (15, '該当するデータがありません。'),
 (17, '入力内容に誤りがあります。確認してください。'),
 (20, 'ファイルが取得できません。'),
 (21, 'キャンセルされました。'),
 (22, 'ファイルは存在します。'),
 (26, 'ＣＳＶファイルを出力します。'),
 (27, 'ＣＳＶファイルを出力しました。'),
 (29, 'ＰＤＦファイルを出力します。'),
 (37, 'データを取得しています。しばらくお待ちください。'),
 (90, '画面定義ファイルが読めません。プログラムを終了します。');

-- 共通名称: settings of main 999 (40 lock time, 49 colour, 50 size, 52 専門, 55 = 1 all stores).
CREATE TABLE sname (kaisya integer, main integer, sub integer, value1 numeric NOT NULL,
  PRIMARY KEY (kaisya, main, sub));
INSERT INTO sname VALUES (1, 999, 40, 30), (1, 999, 49, 0), (1, 999, 50, 0), (1, 999, 52, 0), (1, 999, 55, 1);

-- システム管理: fiscal start month and closing day (0 = month end).
CREATE TABLE systm (kaisya integer PRIMARY KEY, hajime integer NOT NULL, sime integer NOT NULL);
INSERT INTO systm VALUES (1, 4, 0);

CREATE TABLE tenpo (tenpo integer PRIMARY KEY, name text NOT NULL);
INSERT INTO tenpo VALUES (1, '本店'), (2, '駅前店'), (3, '郊外店');

CREATE TABLE tanto (tanto integer PRIMARY KEY, name text NOT NULL);
INSERT INTO tanto VALUES (1, '山田'), (2, '佐藤');

-- 分類 (the group of a department, bumon.grup) with its 大分類.
CREATE TABLE bunri (bunri integer PRIMARY KEY, name text NOT NULL, daibunri integer NOT NULL DEFAULT 0);
INSERT INTO bunri (bunri, name, daibunri) VALUES (1, '食品', 1), (2, '日用品', 2);

CREATE TABLE bumon (kaisya integer, bumon integer, name text NOT NULL, grup integer NOT NULL,
  PRIMARY KEY (kaisya, bumon));
INSERT INTO bumon VALUES (1, 10, '菓子', 1), (1, 20, '飲料', 1), (1, 30, '洗剤', 2);

CREATE TABLE siire (siire integer PRIMARY KEY, name text NOT NULL);
INSERT INTO siire VALUES (100, '東京食品卸'), (200, '関西日用品');

CREATE TABLE maker (maker integer PRIMARY KEY, name text NOT NULL);
INSERT INTO maker VALUES (1000, '甘味製菓'), (2000, '清水飲料'), (3000, '白光洗剤');

CREATE TABLE kisetu (kisetu integer PRIMARY KEY, name text NOT NULL);
INSERT INTO kisetu VALUES (1, '春'), (2, '夏'), (3, '秋'), (4, '冬');

CREATE TABLE eoscd (kaisya integer, tenpo integer, jan bigint, siire integer NOT NULL, eoscd bigint NOT NULL,
  PRIMARY KEY (kaisya, tenpo, jan));
INSERT INTO eoscd VALUES
 (1, 1, 4901000000011, 100, 110001), (1, 2, 4901000000011, 100, 110001), (1, 3, 4901000000011, 100, 110001),
 (1, 1, 4901000000028, 100, 110002), (1, 2, 4901000000028, 100, 110002),
 (1, 1, 4901000000035, 200, 220001), (1, 3, 4901000000035, 200, 220001);

-- 店舗別商品マスタ: per store and product the department, supplier, maker, class, season, name
-- and the list price (teika), cost price (genka, 下代) and selling price (baika, 売価).
CREATE TABLE tenpojan (kaisya integer, tenpo integer, jan bigint, bumon integer NOT NULL,
  siire integer NOT NULL, maker integer NOT NULL, class integer NOT NULL, kisetu integer NOT NULL,
  name text NOT NULL, teika numeric NOT NULL, genka numeric NOT NULL, baika numeric NOT NULL,
  PRIMARY KEY (kaisya, tenpo, jan));
INSERT INTO tenpojan VALUES
 (1, 1, 4901000000011, 10, 100, 1000, 1, 4, 'ミルクチョコ', 150, 80, 120),
 (1, 2, 4901000000011, 10, 100, 1000, 1, 4, 'ミルクチョコ', 150, 80, 120),
 (1, 3, 4901000000011, 10, 100, 1000, 1, 4, 'ミルクチョコ', 150, 80, 120),
 (1, 1, 4901000000028, 20, 100, 2000, 2, 2, '緑茶５００ｍｌ', 160, 90, 130),
 (1, 2, 4901000000028, 20, 100, 2000, 2, 2, '緑茶５００ｍｌ', 160, 90, 130),
 (1, 1, 4901000000035, 30, 200, 3000, 3, 1, '衣料用洗剤', 500, 300, 450),
 (1, 3, 4901000000035, 30, 200, 3000, 3, 1, '衣料用洗剤', 500, 300, 450),
 (1, 2, 4901000000042, 10, 100, 1000, 1, 4, 'ミントキャンディ', 100, 50, 80);

-- The day's records: date yyyymmdd, quantity kosu, the amount at cost dkei (下代), the operator.
-- 売上 urtzm: sales (kosu sold, urkei the amount at the selling price).
CREATE TABLE urtzm (kaisya integer NOT NULL, tenpo integer NOT NULL, jan bigint NOT NULL,
  date integer NOT NULL, kosu numeric NOT NULL, dkei numeric NOT NULL, urkei numeric NOT NULL,
  tanto integer NOT NULL DEFAULT 1);
CREATE INDEX urtzm_idx_3 ON urtzm (kaisya, date, tenpo, jan);
-- 仕入 sitzm: kbn 1 purchase, 2 return to the supplier (kosu and dkei as returned, not negative).
CREATE TABLE sitzm (kaisya integer NOT NULL, tenpo integer NOT NULL, jan bigint NOT NULL,
  date integer NOT NULL, kbn integer NOT NULL, kosu numeric NOT NULL, dkei numeric NOT NULL,
  tanto integer NOT NULL DEFAULT 1);
CREATE INDEX sitzm_idx_3 ON sitzm (kaisya, date, tenpo, jan);
-- 移動等 idotz: kbn 1 opening balance, 2 move out, 3 move in (between stores), 4 transfer out,
-- 5 transfer in (振替), 6 stock-take loss, 7 stock correction; kosu and dkei signed as the stock
-- moves (out and loss negative).
CREATE TABLE idotz (kaisya integer NOT NULL, tenpo integer NOT NULL, jan bigint NOT NULL,
  date integer NOT NULL, kbn integer NOT NULL, kosu numeric NOT NULL, dkei numeric NOT NULL,
  tanto integer NOT NULL DEFAULT 1);
CREATE INDEX idotz_idx_3 ON idotz (kaisya, date, tenpo, jan);

-- Sample: opening balances on 2025-03-31 (before the fiscal year, which starts in April), then
-- movements from January to April 2026.
-- March 2026 (start, purchases, sales (selling), moves, transfers, loss -> end), quantity/cost:
--  store 1 4901000000011: 26/2080, 10/800, 11/880 (1320), -3/-240, 0, -1/-80 -> 21/1680
--  store 2 4901000000011:  6/480,   0,      5/400 (600),   3/240, -2/-160, 0 ->  2/160
--  store 1 4901000000028: 32/2880, -4/-360, 15/1350 (1950), 0, -2/-180, 0   -> 11/990
--  store 2 4901000000028:  9/810,   6/540,  8/720 (1040),   0, 0, -1/-90    ->  6/540
INSERT INTO idotz (kaisya, tenpo, jan, date, kbn, kosu, dkei) VALUES
 (1, 1, 4901000000011, 20250331, 1, 20, 1600),
 (1, 1, 4901000000011, 20260312, 2, -3, -240),
 (1, 1, 4901000000011, 20260318, 6, -1, -80),
 (1, 1, 4901000000028, 20250331, 1, 30, 2700),
 (1, 1, 4901000000028, 20260320, 4, -2, -180),
 (1, 1, 4901000000035, 20250331, 1, 5, 1500),
 (1, 2, 4901000000011, 20250331, 1, 10, 800),
 (1, 2, 4901000000011, 20260312, 3, 3, 240),
 (1, 2, 4901000000011, 20260324, 4, -2, -160),
 (1, 2, 4901000000028, 20250331, 1, 12, 1080),
 (1, 2, 4901000000028, 20260331, 6, -1, -90),
 (1, 2, 4901000000042, 20260324, 5, 2, 100),
 (1, 3, 4901000000011, 20250331, 1, 8, 640),
 (1, 3, 4901000000035, 20250331, 1, 6, 1800),
 (1, 3, 4901000000035, 20260410, 7, 1, 300);
INSERT INTO sitzm (kaisya, tenpo, jan, date, kbn, kosu, dkei) VALUES
 (1, 1, 4901000000011, 20260110, 1, 10, 800),
 (1, 1, 4901000000011, 20260215, 1, 12, 960),
 (1, 1, 4901000000011, 20260218, 2, 2, 160),
 (1, 1, 4901000000011, 20260305, 1, 10, 800),
 (1, 1, 4901000000011, 20260415, 1, 6, 480),
 (1, 1, 4901000000028, 20260220, 1, 24, 2160),
 (1, 1, 4901000000028, 20260316, 2, 4, 360),
 (1, 1, 4901000000035, 20260319, 1, 3, 900),
 (1, 2, 4901000000028, 20260301, 1, 6, 540);
INSERT INTO urtzm (kaisya, tenpo, jan, date, kosu, dkei, urkei, tanto) VALUES
 (1, 1, 4901000000011, 20260120, 8, 640, 960, 1),
 (1, 1, 4901000000011, 20260205, 6, 480, 720, 2),
 (1, 1, 4901000000011, 20260310, 7, 560, 840, 1),
 (1, 1, 4901000000011, 20260322, 4, 320, 480, 2),
 (1, 1, 4901000000011, 20260405, 5, 400, 600, 1),
 (1, 1, 4901000000028, 20260125, 10, 900, 1300, 1),
 (1, 1, 4901000000028, 20260228, 12, 1080, 1560, 1),
 (1, 1, 4901000000028, 20260303, 9, 810, 1170, 2),
 (1, 1, 4901000000028, 20260326, 6, 540, 780, 1),
 (1, 1, 4901000000035, 20260210, 1, 300, 450, 1),
 (1, 1, 4901000000035, 20260314, 2, 600, 900, 1),
 (1, 2, 4901000000011, 20260115, 4, 320, 480, 1),
 (1, 2, 4901000000011, 20260317, 5, 400, 600, 2),
 (1, 2, 4901000000028, 20260208, 3, 270, 390, 1),
 (1, 2, 4901000000028, 20260311, 8, 720, 1040, 1),
 (1, 2, 4901000000042, 20260328, 1, 50, 80, 1),
 (1, 3, 4901000000011, 20260309, 2, 160, 240, 1),
 (1, 3, 4901000000035, 20260222, 1, 300, 450, 1),
 (1, 3, 4901000000035, 20260420, 1, 300, 450, 1);
