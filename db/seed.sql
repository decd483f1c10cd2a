-- Business suite: the plainest data for a first start of 005 (PayMaster, started with staff id 1 as args[1])
-- and 006 (ProcessDirective) and for their combo boxes. Load after db/schema.sql. Names and addresses are samples.

-- staff 1 (StaffInfo.GetData reads 社員マスター + 社員情報マスター; 退社日 NULL keeps it in the sales-rep combo)
INSERT INTO "権限マスター" ("権限コード", "権限名") VALUES ('1', '管理者');
INSERT INTO "社員マスター" ("社員id", "入社日", "社員番号", "部門名", "役職", "性別", "氏名", "フリガナ", "Name")
  VALUES (1, '2020-04-01', '0001', '営業部', '部長', '男', '山田 太郎', 'ヤマダ タロウ', 'Taro Yamada');
INSERT INTO "社員情報マスター" ("社員id", "ログインパスワード", "権限コード") VALUES (1, 'password', '1');

-- 区分マスター: 1 税区分, 2 単位, 3 端数処理, 4 課税方法, 15 敬称 (CommonConstantClass.区分コード_*)
INSERT INTO "区分マスター" ("区分id", "区分コード", "名称") VALUES
  (1, 1, '明細ごと'), (1, 2, '伝票ごと'), (1, 3, '請求ごと'),
  (2, 1, '個'), (2, 2, '式'), (2, 3, '台'),
  (3, 1, '四捨五入'), (3, 2, '切り捨て'), (3, 3, '切り上げ'),
  (4, 1, '税抜'), (4, 2, '税込'), (4, 3, '非課税'),
  (15, 1, '御中'), (15, 2, '様');

-- 消費税: 消費税 = multiplier, 税率 = rate, 税 = divisor for the tax inside a tax-included price
INSERT INTO "消費税テーブル" VALUES ('2019-10-01', '9999-12-31', 1.10, 0.10, 11);

-- 売上項目マスター: id 14 is the code's OtherCode (free-text lines)
INSERT INTO "売上項目マスター" VALUES
  (1, '設計', 1, '設計', 1, '3Dデータ作成'), (2, '光造形', 2, '造形', 1, '光造形'), (14, 'その他', 99, 'その他', 1, 'その他');

INSERT INTO "システム情報マスター" VALUES ('05:00');

-- 集計日マスター: the current fiscal year (June to May, as CommonConstantClass.getTargetDateYear counts it)
INSERT INTO "集計日マスター" ("F/Y", "集計開始日", "集計終了日")
  SELECT y, make_date(y, 6, 1), make_date(y + 1, 5, 31) FROM (SELECT extract(year FROM current_date - interval '5 months')::int AS y) f;

-- カレンダー: last year to next year, Saturdays and Sundays as 休日 (006 進行中画面 counts business days)
INSERT INTO "カレンダー" ("日付", "休日")
  SELECT d::date, extract(isodow FROM d) >= 6
  FROM generate_series(date_trunc('year', current_date) - interval '1 year', date_trunc('year', current_date) + interval '2 years - 1 day', interval '1 day') d;

-- customers, contacts, ranks, makers (006 numbers new ids from MAX(...), which needs a row in each table)
INSERT INTO "顧客マスター" ("顧客id", "会社名", "カイシャメイ", "郵便番号", "国名", "電話番号", "営業担当者", "取引区分", "得意先コード",
  "住所1", "住所2", "顧客区分", "会社名アルファベット") VALUES
  (1, '株式会社サンプル工業', 'カブシキガイシャサンプルコウギョウ', '100-0001', '日本', '03-0000-0001', '1', '1', '1001',
   '東京都千代田区千代田1-1', 'サンプルビル5階', '1', 'Sample Kogyo Co., Ltd.'),
  (2, '有限会社テスト製作所', 'ユウゲンガイシャテストセイサクショ', '530-0001', '日本', '06-0000-0002', '1', '1', '1002',
   '大阪府大阪市北区梅田1-1', '', '1', 'Test Seisakusho Ltd.');
INSERT INTO "顧客担当者マスター" ("担当者id", "顧客id", "部署名", "役職", "氏名", "シメイ", "電話番号", "電子メールアドレス") VALUES
  (1, 1, '開発部', '課長', '鈴木 一郎', 'スズキ イチロウ', '03-0000-0011', 'suzuki@example.jp'),
  (2, 1, '購買部', '', '高橋 花子', 'タカハシ ハナコ', '03-0000-0012', 'takahashi@example.jp'),
  (1, 2, '設計課', '主任', '田中 次郎', 'タナカ ジロウ', '06-0000-0021', 'tanaka@example.jp');
INSERT INTO "顧客ランクマスター" ("ランクid", "顧客id", "ランク", "営業担当者id") VALUES (1, 1, 'F', 1), (2, 2, 'F', 1);
INSERT INTO "メーカーマスター" ("顧客id", "メーカーid", "メーカー名", "メーカー部署", "最終更新者") VALUES
  (1, '1', 'サンプル電機', '開発部', 1), (2, '1', 'テスト自動車', '設計課', 1);

-- billing parties and their link to customers (005 請求先 combos)
INSERT INTO "請求先マスター" ("請求先no", "請求先名", "セイキュウサキメイ", "国名", "郵便番号", "住所1", "住所2", "電話番号", "FAX番号",
  "電子メールアドレス", "営業担当者", "税率", "端数処理", "敬称", "締日1", "締日2", "課税方法", "回収種別", "回収予定月数", "回収予定日数",
  "専用伝票", "備考", "所属部署", "担当者", "登録日") VALUES
  (1, '株式会社サンプル工業', 'カブシキガイシャサンプルコウギョウ', '日本', '100-0001', '東京都千代田区千代田1-1', 'サンプルビル5階',
   '03-0000-0001', '03-0000-0009', 'keiri@example.jp', 1, 1, 2, 1, '31', '', 1, '振込', 1, 31, '0', '', '経理部', '佐藤 花子', current_date),
  (2, '有限会社テスト製作所', 'ユウゲンガイシャテストセイサクショ', '日本', '530-0001', '大阪府大阪市北区梅田1-1', '',
   '06-0000-0002', '06-0000-0009', 'kaikei@example.jp', 1, 1, 1, 1, '20', '', 1, '振込', 1, 10, '0', '', '総務課', '伊藤 三郎', current_date);
ALTER SEQUENCE "請求先マスター_請求先no_seq" RESTART WITH 3;
INSERT INTO "顧客請求先組合せマスター" VALUES (1, 1), (2, 2);

-- 006 combo masters
INSERT INTO "納入方法マスター" ("納入方法id", "納入方法", "最終更新者") VALUES ('1', '持参', 1), ('2', '宅配便で発送', 1);
INSERT INTO "入手資料マスター" ("入手資料id", "入手資料名", "最終更新者") VALUES ('1', '3Dデータ', 1), ('2', '図面', 1);
INSERT INTO "工程概要マスター" ("工程概要id", "工程概要名", "最終更新者") VALUES ('1', '光造形', 1), ('2', '真空注型', 1);
INSERT INTO "材質硬度マスター" ("材質硬度id", "材質硬度名", "最終更新者") VALUES ('1', 'ABSライク', 1), ('2', 'ウレタン A90', 1);
INSERT INTO "色マスター" ("色id", "色名", "区分コード", "最終更新者") VALUES ('1', 'ナチュラル', '1', 1), ('2', '黒', '1', 1);
INSERT INTO "表面処理マスター" ("表面処理id", "表面処理名", "最終更新者") VALUES ('1', 'サンドブラスト', 1), ('2', '磨き', 1);
INSERT INTO "塗装仕様マスター" ("塗装仕様id", "塗装仕様名", "最終更新者") VALUES ('1', '艶消し', 1), ('2', '艶あり', 1);
INSERT INTO "手配先マスター" ("手配先id", "手配先名", "最終更新者") VALUES ('1', '社内', 1), ('2', '協力会社A', 1);

-- one finished work instruction: 006 takes MAX(業務id) on save, which needs a row; both end dates set keep it off 進行中一覧
INSERT INTO "業務マスター" ("業務id", "指示書no", "顧客id", "担当者id", "メーカー", "メーカー部署", "顧客担当者", "jobname", "受注日",
  "最終納入日", "納入方法", "納入終了日", "作業終了日", "社員id", "終了", "入力日") VALUES
  (1, '260001', 1, 1, 'サンプル電機', '開発部', '鈴木 一郎', '筐体試作', '2026-04-01', '2026-04-10 09:00', '持参', '2026-04-10', '2026-04-09',
   1, true, '2026-04-01');
