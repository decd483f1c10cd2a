-- Business suite database (PostgreSQL 15): every table, column and sequence that 001 CommonClassLib,
-- 002 CommonProcessLib, 005 SalesList and 006 ProcessDirective read or write. Load: psql -f db/schema.sql -f db/seed.sql.
-- Column names are written exactly as the code spells them (always quoted here; the code's unquoted names fold
-- to the same lower-case text). Types follow the 001 FieldType kinds, NOT NULL / PRIMARY KEY their two flags.
-- Tables from the *TableFieldsType classes (columns added from SQL text: 業務マスター.編集フラグ, 顧客マスター from 得意先コード on,
-- 顧客担当者マスター.ユーザーid/お客様用パスワード; its key is (顧客id, 担当者id) because contacts are numbered per customer).
CREATE TABLE "社員マスター" (
  "社員id" integer NOT NULL, "入社日" timestamp, "配属日" timestamp, "退社日" timestamp, "社員番号" text NOT NULL, "部門名" text,
  "役職" text, "性別" text, "氏名" text, "フリガナ" text, "Name" text, "備考" text, "チャージid" integer, PRIMARY KEY ("社員id")
);
CREATE TABLE "社員情報マスター" (
  "社員id" integer NOT NULL, "ログインパスワード" text NOT NULL, "権限コード" text, "工程設定1" integer, "工程設定2" integer,
  "工程設定3" integer, "工程設定4" integer, "工程設定5" integer, "作業指示書設定1" text, "作業指示書設定2" text,
  "作業指示書設定3" text, "作業指示書設定4" text, "作業指示書設定5" text, "最終更新日時" timestamp, "最終更新者" integer,
  PRIMARY KEY ("社員id")
);
CREATE TABLE "権限マスター" (
  "権限コード" text NOT NULL, "権限名" text, "最終更新日時" timestamp, "最終更新者" integer, PRIMARY KEY ("権限コード")
);
CREATE TABLE "顧客マスター" (
  "顧客id" integer NOT NULL, "会社名" text, "カイシャメイ" text, "支社名／支店名" text, "請求先住所" text, "市区町村" text,
  "都道府県" text, "郵便番号" text, "国名" text, "電話番号" text, "内線番号" text, "fax番号" text, "電子メールアドレス" text,
  "取引先コード" integer, "営業担当者" text, "備考" text, "取引区分" text, "得意先コード" text, "住所1" text, "住所2" text,
  "登録日" date, "顧客区分" text, "デフォルト見積内容" text, "デフォルト品名" text, "会社名アルファベット" text,
  "お客様用パスワード" text, PRIMARY KEY ("顧客id")
);
CREATE TABLE "顧客担当者マスター" (
  "担当者id" integer NOT NULL, "顧客id" integer NOT NULL, "部署名" text, "役職" text, "氏名" text, "シメイ" text, "電話番号" text,
  "内線番号" text, "fax番号" text, "電子メールアドレス" text, "備考" text, "ユーザーid" integer, "お客様用パスワード" text,
  PRIMARY KEY ("顧客id", "担当者id")
);
CREATE TABLE "顧客ランクマスター" (
  "ランクid" integer NOT NULL, "顧客id" integer, "チャージid" integer, "f/y" integer, "ランク" text, "営業担当者id" integer,
  PRIMARY KEY ("ランクid")
);
CREATE TABLE "メーカーマスター" (
  "顧客id" integer NOT NULL, "メーカーid" text NOT NULL, "メーカー名" text, "メーカー部署" text, "最終更新日時" timestamp,
  "最終更新者" integer, PRIMARY KEY ("顧客id", "メーカーid")
);
CREATE TABLE "業務マスター" (
  "業務id" integer NOT NULL, "集計用業務id" integer, "指示書no" text, "集計用指示書no" text, "見積書1no" text, "見積書2no" text,
  "見積書3no" text, "見積書4no" text, "見積書no" text, "顧客id" integer, "担当者id" integer, "メーカー" text, "メーカー部署" text,
  "顧客担当者" text, "jobname" text, "受注日" timestamp, "最終納入日" timestamp, "納入方法" text, "納入終了日" timestamp,
  "作業終了日" timestamp, "集計日" timestamp, "区分３（3dデザイン）" integer, "区分３（3d機構設計）" integer,
  "区分３（3dvivid）" integer, "区分３（3d）" integer, "区分３（光造形）" integer, "区分３（注型）" integer,
  "区分３（注型品）" integer, "区分３（塗装）" integer, "区分３（金型）" integer, "区分３（簡易型）" integer,
  "区分３（成形品）" integer, "区分３（パーツ）" integer, "区分３（その他）" integer, "区分３" text, "社員id" integer,
  "内製or外注" text, "備考" text, "終了" boolean, "チャージid" integer, "内" boolean, "外" boolean, "内製造形なし" boolean,
  "内製注型なし" boolean, "売上伝票不要" boolean, "サンプル" boolean, "検収後無償" boolean, "見積金額" integer, "入力日" timestamp,
  "外注費" integer, "データフォルダ" text, "入手資料id1" text, "入手資料id2" text, "入手資料id3" text, "入手資料id4" text,
  "工程概要id1" text, "工程概要id2" text, "工程概要id3" text, "工程概要id4" text, "工程概要id5" text, "売上連絡用メモ" text,
  "編集フラグ" text, PRIMARY KEY ("業務id")
);
CREATE TABLE "業務詳細マスター" (
  "業務詳細id" integer NOT NULL, "業務id" integer NOT NULL, "部品名称" text, "データ名" text, "個数" integer, "材質/硬度id" text,
  "色id" text, "表面処理id" text, "塗装仕様id" text, "手配先id" text, "画像ファイルパス" text, "備考" text,
  PRIMARY KEY ("業務詳細id", "業務id")
);
CREATE TABLE "納入方法マスター" (
  "納入方法id" text NOT NULL, "納入方法" text, "最終更新日時" timestamp, "最終更新者" integer, PRIMARY KEY ("納入方法id")
);
CREATE TABLE "入手資料マスター" (
  "入手資料id" text NOT NULL, "入手資料名" text, "最終更新日時" timestamp, "最終更新者" integer, PRIMARY KEY ("入手資料id")
);
CREATE TABLE "工程概要マスター" (
  "工程概要id" text NOT NULL, "工程概要名" text, "最終更新日時" timestamp, "最終更新者" integer, PRIMARY KEY ("工程概要id")
);
CREATE TABLE "材質硬度マスター" (
  "材質硬度id" text NOT NULL, "材質硬度名" text, "最終更新日時" timestamp, "最終更新者" integer, PRIMARY KEY ("材質硬度id")
);
CREATE TABLE "色マスター" (
  "色id" text NOT NULL, "色名" text NOT NULL, "区分コード" text NOT NULL, "最終更新日時" timestamp, "最終更新者" integer,
  PRIMARY KEY ("色id")
);
CREATE TABLE "表面処理マスター" (
  "表面処理id" text NOT NULL, "表面処理名" text, "最終更新日時" timestamp, "最終更新者" integer, PRIMARY KEY ("表面処理id")
);
CREATE TABLE "塗装仕様マスター" (
  "塗装仕様id" text NOT NULL, "塗装仕様名" text, "最終更新日時" timestamp, "最終更新者" integer, PRIMARY KEY ("塗装仕様id")
);
CREATE TABLE "手配先マスター" (
  "手配先id" text NOT NULL, "手配先名" text, "最終更新日時" timestamp, "最終更新者" integer, PRIMARY KEY ("手配先id")
);
CREATE TABLE "工程マスター" (
  "工程id" integer NOT NULL, "工程名" text NOT NULL, "色id" text, "送信区分" text, "最終更新日時" timestamp, "最終更新者" integer,
  PRIMARY KEY ("工程id")
);
CREATE TABLE "作業マスター" (
  "工程id" integer NOT NULL, "作業id" integer NOT NULL, "作業名" text NOT NULL, "判定区分" text NOT NULL, "送信区分" text NOT NULL,
  "最終更新日時" timestamp, "最終更新者" integer, PRIMARY KEY ("工程id", "作業id")
);
CREATE TABLE "作業詳細マスター" (
  "工程id" integer NOT NULL, "作業id" integer NOT NULL, "作業詳細id" integer NOT NULL, "作業詳細名" text NOT NULL, "送信区分" text,
  "最終更新日時" timestamp, "最終更新者" integer, PRIMARY KEY ("工程id", "作業id", "作業詳細id")
);
CREATE TABLE "工数マスター" (
  "工数id" integer NOT NULL, "日付" timestamp, "社員id" integer, "入力社員id" integer, "入力日" timestamp, "その他" text,
  PRIMARY KEY ("工数id")
);
CREATE TABLE "工数詳細マスター" (
  "工数詳細id" integer NOT NULL, "工数id" integer, "業務id" integer, "業務詳細id" integer, "1no" integer, "区分１" text,
  "2no" integer, "区分２" text, "3no" integer, "区分３" text, "4no" integer, "区分４" text, "5no" integer, "区分５" text,
  "備考" text, "稼動（時）" integer, "稼動（分）" integer, "開始時間" timestamp, "終了時間" timestamp, "－調整時間" timestamp,
  "＋調整時間" timestamp, "分類不可" boolean, "チャージid" integer, PRIMARY KEY ("工数詳細id")
);
CREATE TABLE "日報データテーブル" (
  "工数id" integer NOT NULL, "社員id" integer NOT NULL, "作業指示書no" text, "訪問ランクid" text, "工程id" integer NOT NULL,
  "作業id" integer NOT NULL, "作業詳細id" integer, "開始時刻" timestamp, "終了時刻" timestamp, "最終更新日付" timestamp,
  "最終更新者" integer, PRIMARY KEY ("工数id")
);
CREATE TABLE "作業予定設定テーブル" (
  "社員id" integer NOT NULL, "seq" integer NOT NULL, "工程id" integer NOT NULL, "作業id" integer NOT NULL, "作業詳細id" integer,
  "作業指示書no" text, "訪問ランクid" text, PRIMARY KEY ("社員id", "seq")
);
CREATE TABLE "訪問ランクマスター" (
  "訪問ランクid" text NOT NULL, "訪問ランク名" text NOT NULL, "最終更新日時" timestamp, "最終更新者" integer,
  PRIMARY KEY ("訪問ランクid")
);
CREATE TABLE "チャージマスター" (
  "チャージID" integer NOT NULL, "F/Y" integer, "稼働日数" integer, "労務費" numeric, "労務費 コスト" numeric,
  "労務費 稼働時間" double precision, "vivid" numeric, "vivid コスト" numeric, "vivid 稼働時間" double precision, "ug" numeric,
  "ug コスト" numeric, "ug 稼働時間" double precision, "magics" numeric, "magics コスト" numeric,
  "magics 稼働時間" double precision, "soupware/solidengine" numeric, "soupware/solidengine コスト" numeric,
  "soupware/solidengine 稼働時間" double precision, "rhino" numeric, "rhino コスト" numeric, "rhino 稼働時間" double precision,
  "SOUPⅡ600GS" numeric, "SOUPⅡ600GS コスト" numeric, "SOUPⅡ600GS 稼働時間" double precision,
  "SOUPⅡ600GS ロス係数" double precision, "SCS 8100" numeric, "SCS 8100 コスト" numeric, "SCS 8100 稼働時間" double precision,
  "SCS 8100 ロス係数" double precision, "真空注型機" numeric, "真空注型機 コスト" numeric, "真空注型機 稼働時間" double precision,
  "集 売上額" numeric, "集 売上額内" numeric, "集 売上額外" numeric, "集 人件費" numeric, "集 人件費内" numeric,
  "集 人件費外" numeric, "集 設備費" numeric, "集 設備費内" numeric, "集 設備費外" numeric, "集 稼働時間" double precision,
  "集 稼働時間内" double precision, "集 稼働時間外" double precision, "集 資材外注費" numeric, "集 資材外注費内" numeric,
  "集 資材外注費外" numeric, "予 売上額" numeric, "予 内製売上額" numeric, "予 外注売上額" numeric, "予 売上原価" numeric,
  "予 原材料費用" numeric, "予 外注費用" numeric, "予 一般管理費用" numeric, "予 一般管理費用内" numeric,
  "予 一般管理費用外" numeric, "予 減価償却費用" numeric, "予 減価償却費用内" numeric, "予 減価償却費用外" numeric,
  "予 法人税率" double precision, "予 借入金返済金額" numeric, "予 間接変動費" numeric, "予 直接出金" numeric,
  "予 資材外注費" numeric, "予 間接出金" numeric, "予 人件費" numeric, "予 設備費" numeric, "予 経費率内" double precision,
  "予 経費率外" double precision, "予 稼働時間" double precision, "予 外注費比率" double precision, "予 利益率" double precision,
  "予 利益率内" double precision, "予 利益率外" double precision, "集計開始日" timestamp, "集計終了日" timestamp,
  "集計開始日2" timestamp, "集計終了日2" timestamp, "memo" text, "集計使用" boolean, "成形研削盤" numeric,
  "固定費 成形研削盤" numeric, "汎用フライス盤" numeric, "固定費 汎用フライス盤" numeric, "射出成形機" numeric,
  "固定費 射出成形機" numeric, "その他汎用機" numeric, "固定費 その他汎用機" numeric, "solidengine" numeric,
  "固定費 solidengine" numeric, "ｆｆcam" numeric, "固定費 ｆｆcam" numeric, "nasuka" numeric, "固定費 nasuka" numeric,
  "V33" numeric, "固定費 V33" numeric, "EDGE3" numeric, "固定費 EDGE3" numeric, "U32i" numeric, "固定費 U32i" numeric,
  PRIMARY KEY ("チャージID")
);
CREATE TABLE "集計日マスター" (
  "F/Y" integer NOT NULL, "集計開始日" timestamp, "集計終了日" timestamp, PRIMARY KEY ("F/Y")
);
CREATE TABLE "カレンダー" (
  "日付" date NOT NULL, "休日" boolean NOT NULL, PRIMARY KEY ("日付")
);
CREATE TABLE "システム情報マスター" (
  "日付変更時刻" text NOT NULL, PRIMARY KEY ("日付変更時刻")
);
CREATE TABLE "テスト表マスター" (
  "表id" integer NOT NULL, "ソ" text, "噂貼圭" text, PRIMARY KEY ("表id")
);
-- Tables known only from SQL text (001 Db/DBAccess.vb, 006 raw SQL) and DataRow reads in 005/006.
CREATE TABLE "区分マスター" ("区分id" integer NOT NULL, "区分コード" integer NOT NULL, "名称" text, PRIMARY KEY ("区分id", "区分コード"));
CREATE TABLE "顧客年度別ランクマスター" ("顧客id" integer NOT NULL, "年度" integer NOT NULL, "rank" text, PRIMARY KEY ("顧客id", "年度"));
CREATE SEQUENCE "請求先マスター_請求先no_seq";
CREATE TABLE "請求先マスター" (
  "請求先no" integer NOT NULL DEFAULT nextval('請求先マスター_請求先no_seq'), "請求先名" text, "セイキュウサキメイ" text, "国名" text,
  "郵便番号" text, "住所1" text, "住所2" text, "電話番号" text, "FAX番号" text, "電子メールアドレス" text, "営業担当者" integer,
  "税率" integer, "端数処理" integer, "敬称" integer, "締日1" text, "締日2" text, "課税方法" integer, "回収種別" text,
  "回収予定月数" integer, "回収予定日数" integer, "専用伝票" text, "備考" text, "所属部署" text, "担当者" text, "登録日" date,
  PRIMARY KEY ("請求先no")
);
ALTER SEQUENCE "請求先マスター_請求先no_seq" OWNED BY "請求先マスター"."請求先no";
CREATE TABLE "顧客請求先組合せマスター" ("顧客id" integer NOT NULL, "請求先no" integer NOT NULL, PRIMARY KEY ("顧客id", "請求先no"));
CREATE SEQUENCE "売上管理テーブル_伝票番号_seq";
CREATE TABLE "売上管理テーブル" (
  "伝票番号" integer NOT NULL DEFAULT nextval('売上管理テーブル_伝票番号_seq'), "指示書番号" text, "顧客ID" integer,
  "営業担当者" integer, "伝票日付" date, "請求日" date, "入金予定日" date, "税区分" text, "伝票発行状態" integer, "入金状態" integer,
  "入力者" integer, "更新日時" timestamp, "請求先no" integer, "メモ" text, "見積番号" text, "課税方法" integer, "合計から値引" integer,
  "通貨フラグ" integer, "為替レート" double precision, "登録状態" integer, "送付状態" integer, PRIMARY KEY ("伝票番号")
);
ALTER SEQUENCE "売上管理テーブル_伝票番号_seq" OWNED BY "売上管理テーブル"."伝票番号";
CREATE TABLE "売上明細テーブル" (
  "伝票番号" integer NOT NULL, "詳細番号" integer NOT NULL, "品名" text, "詳細内容" text, "数量" integer, "単位" integer,
  "単価" numeric, "指示書no" text, "売上詳細id" integer, "税込み単価" numeric, "ドル単価" numeric, "備考" text,
  PRIMARY KEY ("伝票番号", "詳細番号")
);
CREATE SEQUENCE "請求書管理テーブル_請求書番号_seq";
CREATE TABLE "請求書管理テーブル" (
  "請求書番号" integer NOT NULL, "伝票番号" integer NOT NULL, "請求書発行日時" timestamp, "有効フラグ" text,
  PRIMARY KEY ("請求書番号", "伝票番号")
);
CREATE TABLE "入金情報テーブル" (
  "請求先no" integer NOT NULL, "入金日" date NOT NULL, "入金金額" numeric, "登録者" integer, "備考" text, "登録日時" date,
  PRIMARY KEY ("請求先no", "入金日")
);
CREATE TABLE "売上項目マスター" (
  "売上項目id" integer NOT NULL, "売上項目名" text, "工程no" integer, "工程名" text, "工程詳細no" integer, "工程詳細名" text,
  PRIMARY KEY ("売上項目id")
);
CREATE TABLE "売上マスター" (
  "売上id" integer NOT NULL, "業務id" integer, "業務詳細id" integer, "入力社員id" integer, "入力日" timestamp, "その他" text,
  "作成者id" integer, "確認者id" integer, "伝票" boolean, "入金" boolean, "伝票番号" integer, PRIMARY KEY ("売上id")
);
CREATE TABLE "売上詳細マスター" (
  "売上詳細id" integer NOT NULL, "売上id" integer, "工程no" integer, "工程" text, "工程詳細no" integer, "工程詳細" text,
  "数量" integer, "@" numeric, "－調整金額" integer, "＋調整金額" integer, "備考" text, PRIMARY KEY ("売上詳細id")
);
CREATE TABLE "見積管理テーブル" (
  "見積番号" text NOT NULL, "発行年月" text, "発行連番" integer, "顧客id" integer, "請求先no" integer, "見積内容" text,
  "受渡場所" integer, "支払い条件" integer, "営業担当者" integer, "有効期限日数" integer, "有効期限" date, "備考" text,
  "入力者" integer, "見積発行日" date, "更新日時" timestamp, "状態フラグ" text, "小数点フラグ" integer, PRIMARY KEY ("見積番号")
);
CREATE TABLE "見積明細テーブル" (
  "見積番号" text NOT NULL, "グループ番号" integer NOT NULL, "シーケンス番号" integer NOT NULL, "品名" text, "詳細" integer,
  "詳細名称" text, "数量" integer, "単位" integer, "単価" numeric, PRIMARY KEY ("見積番号", "グループ番号", "シーケンス番号")
);
CREATE TABLE "消費税テーブル" (
  "税開始日付" date NOT NULL, "税終了日付" date NOT NULL, "消費税" numeric, "税率" numeric, "税" numeric, PRIMARY KEY ("税開始日付")
);
CREATE TABLE "売上一覧検索パターンテーブル" (
  "パターンid" integer NOT NULL, "パターン名称" text, "納品書no" integer, "見積番号" text, "請求先" integer, "指示書番号" text,
  "請求書番号" integer, "納品書発行状態" text, "請求書発行" text, "削除済みを含める" text, "専用伝票" text, "通貨" text,
  "納品書発行日開始加減値" integer, "納品書発行日開始月" integer, "納品書発行日開始日" integer,
  "納品書発行日終了加減値" integer, "納品書発行日終了月" integer, "納品書発行日終了日" integer,
  "請求予定日開始加減値" integer, "請求予定日開始月" integer, "請求予定日開始日" integer,
  "請求予定日終了加減値" integer, "請求予定日終了月" integer, "請求予定日終了日" integer,
  "入金予定日開始加減値" integer, "入金予定日開始月" integer, "入金予定日開始日" integer,
  "入金予定日終了加減値" integer, "入金予定日終了月" integer, "入金予定日終了日" integer, PRIMARY KEY ("パターンid")
);
