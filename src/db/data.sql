-- Sample data: one company (1), three stores, three brands, two suppliers, twelve product
-- numbers; sales every Monday from 2026-10-05 to 2026-11-30 at stores 1 and 2, purchases on
-- 2026-10-01 and 2026-11-01, opening stock on 2026-09-30.

INSERT INTO msg VALUES
 (15, '該当するデータがありません。'),
 (17, '入力内容にエラーがあります。確認してください。'),
 (20, '処理がキャンセルされました。'),
 (21, 'ＣＳＶファイルを作成できませんでした。'),
 (22, 'ファイルに書き込めませんでした。'),
 (23, 'ＰＤＦファイルが開かれています。ファイルを閉じて再度印刷してください。'),
 (24, '印刷中です。'),
 (25, '印刷が終了しました。'),
 (26, 'ＣＳＶ書出し中です。'),
 (27, 'ＣＳＶ書出しが終了しました。'),
 (28, 'ＰＤＦの出力先を指定してください。'),
 (29, 'ＰＤＦ書込み中です。'),
 (37, 'データ取得中です。しばらくお待ちください。'),
 (90, '画面定義ファイルが読み込めませんでした。');

-- 999/330 maker (0) or supplier (1), 999/329 image URL (set by the load script), 999/453 picture flag
INSERT INTO sname VALUES (1, 999, 330, 'メーカー仕入先切替', '', 0), (1, 999, 329, 'イメージＵＲＬ', '', 0), (1, 999, 453, '画像使用', '', 0);
INSERT INTO systm VALUES (1, 4, 0);

INSERT INTO tenpo VALUES (1, 1, '本店'), (1, 2, '駅前店'), (1, 3, '郊外店');
INSERT INTO bumon VALUES (1, 10, 'トップス'), (1, 20, 'ボトムス'), (1, 30, '小物');
INSERT INTO maker VALUES (1, 101, 'ブランドＡ'), (1, 102, 'ブランドＢ'), (1, 103, 'ブランドＣ');
INSERT INTO siire VALUES (1, 501, '東京商事'), (1, 502, '大阪繊維');
INSERT INTO kisetu VALUES (1, 1, '春'), (1, 2, '夏'), (1, 3, '秋'), (1, 4, '冬');

-- Product numbers, with the weekly sales quantity per store (uri), the quantity bought per
-- store on each purchase day (sir), the opening stock per store (zai), price and cost.
CREATE TEMP TABLE plan (maker int, hinban text, name text, bumon int, siire int, kisetu int,
                        price numeric, cost numeric, uri int, uri_oct int, sir int, zai int);
INSERT INTO plan VALUES
 (101, 'A-001', 'Ｔシャツ白',      10, 501, 2, 2000, 1000, 10, 10, 40, 20),
 (101, 'A-002', 'Ｔシャツ黒',      10, 501, 2, 2000, 1000,  6,  6, 30, 10),
 (101, 'A-003', 'パーカー',        10, 501, 3, 5000, 2500,  2,  2, 10,  5),
 (101, 'A-004', 'ニット',          10, 501, 4, 7000, 3500,  0,  0,  5,  8),
 (102, 'B-001', 'デニム',          20, 502, 1, 8000, 4000,  3,  3, 15, 10),
 (102, 'B-002', 'チノパン',        20, 502, 1, 6000, 3000,  1,  1,  5,  5),
 (102, 'B-003', 'スカート',        20, 502, 2, 5000, 2000,  4,  4, 20,  5),
 (102, 'B-004', 'ショートパンツ',  20, 502, 2, 4000, 2000,  0,  0,  0,  0),
 (103, 'C-001', 'キャップ',        30, 501, 2, 3000, 1500,  2,  2, 10,  5),
 (103, 'C-002', 'ベルト',          30, 502, 4, 4000, 2000,  1,  1,  5,  5),
 (103, 'C-003', 'マフラー',        30, 502, 4, 3500, 1400,  0,  3, 10,  0),
 (103, 'C-004', '手袋',            30, 501, 4, 2500, 1000,  0,  0,  6,  0);

INSERT INTO hinban (kaisya, maker, hinban, name, bumon, siire, dbnri, bunri, class, kisetu, report, kosu)
SELECT 1, maker, hinban, name, bumon, siire, 1, bumon / 10, 1, kisetu, 1, 1 FROM plan;

INSERT INTO urtzm (tenpo, hiduke, maker, hinban, color, size, syohn, tanto, tokui, regi, kosu, genka, baika)
SELECT s.tenpo, to_char(d, 'YYYYMMDD')::int, p.maker, p.hinban, 1, 1, 4900000000000 + p.maker * 1000 + ascii(right(p.hinban, 1)),
       1, 0, s.tenpo, q.kosu, q.kosu * p.cost, q.kosu * p.price
FROM plan p
CROSS JOIN generate_series(date '2026-10-05', date '2026-11-30', interval '7 days') d
CROSS JOIN (VALUES (1), (2)) s(tenpo)
CROSS JOIN LATERAL (SELECT CASE WHEN d < date '2026-11-01' THEN p.uri_oct ELSE p.uri END AS kosu) q
WHERE q.kosu > 0;

INSERT INTO sitzm (tenpo, hiduke, maker, hinban, color, size, syohn, tanto, tokui, regi, kosu, genka, baika)
SELECT s.tenpo, d, p.maker, p.hinban, 1, 1, 4900000000000 + p.maker * 1000 + ascii(right(p.hinban, 1)),
       1, 0, 0, p.sir, p.sir * p.cost, p.sir * p.price
FROM plan p CROSS JOIN (VALUES (20261001), (20261101)) x(d) CROSS JOIN (VALUES (1), (2)) s(tenpo)
WHERE p.sir > 0;

-- Stock movements: 1 opening stock, 7 received from purchases, 11 sold.
INSERT INTO idotz (tenpo, hiduke, maker, hinban, color, size, syohn, tanto, tokui, regi, kosu, genka, baika, kbn)
SELECT s.tenpo, 20260930, p.maker, p.hinban, 1, 1, 4900000000000 + p.maker * 1000 + ascii(right(p.hinban, 1)),
       0, 0, 0, p.zai, p.zai * p.cost, p.zai * p.price, 1
FROM plan p CROSS JOIN (VALUES (1), (2)) s(tenpo) WHERE p.zai > 0;
INSERT INTO idotz SELECT *, 7 FROM sitzm;
INSERT INTO idotz SELECT *, 11 FROM urtzm;
