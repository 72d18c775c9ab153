-- The tables that the stand-ins in stubs/ query, and a small sample data set.
-- Codes: company 1; stores 1 to 3; departments with their group (分類); suppliers; makers.

CREATE TABLE msgmf (msgno integer PRIMARY KEY, msg text NOT NULL);
INSERT INTO msgmf VALUES
 (15, '該当するデータがありません。'),
 (17, '入力内容に誤りがあります。確認してください。'),
 (20, 'ファイルが取得できません。'),
 (21, 'キャンセルされました。'),
 (22, 'ファイルは存在します。'),
 (23, 'ファイルは存在します。'),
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

CREATE TABLE bunri (bunri integer PRIMARY KEY, name text NOT NULL);
INSERT INTO bunri VALUES (1, '食品'), (2, '日用品');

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
