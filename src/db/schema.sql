-- 名簿閲覧の主スキーマ（ini [DB] Database = 名簿閲覧）。SQL Server の主データベースにあたる。
--
-- setup.sh が search_path をこのスキーマにしてから、次の順に流す:
--   1. 名簿閲覧_台帳.bak … E_SENDAI（取込の一時置き場）、SENCOM、vSENCOM_投票区、vSENCOM_町丁目
--      （台帳スキーマと同じ定義を同じファイルから作るので、列の並びがずれない）
--   2. このファイル     … 残りの表とビュー
--   3. seed.sql         … 初期データ
--
-- 型はプログラムの使い方から決めた。日付は yyyyMMdd、時刻は HHmm の文字列で、
-- 文字列として比べられる。引用符なしの数値と比べられる連番（SqlNumeric）だけを integer にする。
-- 長さはソースに無いので付けない。名前は引用符なしで書く（プログラムの SQL と同じく小文字に畳まれる）。

-- ---------------------------------------------------------------------------
-- E_SENJYO 台帳登録状況（台帳ＤＢ 1 つに 1 行。j_renban が台帳スキーマ名の番号）
-- ---------------------------------------------------------------------------
CREATE TABLE E_SENJYO (
    j_renban  integer PRIMARY KEY,  -- 連番（MAX+1 で振る。'n' と引用符付きでも書かれる）
    j_rday    varchar,              -- 登録日 yyyyMMdd
    j_tday    varchar,              -- 名簿登録日 yyyyMMdd
    j_kbn     varchar,              -- 登録区分 '1' 定時 / '2' 選挙時 / '3' 補正
    j_moto    varchar,              -- 取り込み元 '01' ホスト / '02' 名簿管理 / '03' 期日前
    j_del     varchar               -- 削除 '1'、生きている台帳は NULL（IsNULL(j_del,'') と比べるので文字列）
);

-- ---------------------------------------------------------------------------
-- 閲覧申出（申請日 + 申請連番がキー。更新は削除して入れ直す: C閲覧申出管理）
-- ---------------------------------------------------------------------------
CREATE TABLE E_SENSIN (
    s_sday        varchar NOT NULL,  -- 申請日 yyyyMMdd
    s_renban      integer NOT NULL,  -- 申請連番（申請日ごとに MAX+1）
    s_mna         varchar,           -- 申出者氏名
    s_mad         varchar,           -- 申出者住所
    s_mtel        varchar,           -- 申出者電話番号
    s_mokutekicd  varchar,           -- 閲覧目的CD（vSENCOM_閲覧目的.c_key）
    s_mokuteki    varchar,           -- 閲覧事項利用目的
    s_hanni       varchar,           -- 閲覧対象者範囲
    s_sna         varchar,           -- 責任者氏名
    s_sad         varchar,           -- 責任者住所
    s_etsuransya  varchar,           -- 閲覧者事項
    s_bikou       varchar,           -- 備考
    s_houcd       varchar,           -- 閲覧方法CD '01' 抄本 / '02' 個人 / '03' 特定条件抽出
    PRIMARY KEY (s_sday, s_renban)
);

-- 申出の閲覧者（閲覧者連番は申出ごとに 1 から振り直す）
CREATE TABLE E_SENSYA (
    s_sday     varchar NOT NULL,  -- 申請日 yyyyMMdd
    s_renban   integer NOT NULL,  -- 申請連番
    s_erenban  integer NOT NULL,  -- 閲覧者連番
    s_ena      varchar,           -- 閲覧者氏名
    s_ead      varchar,           -- 閲覧者住所
    PRIMARY KEY (s_sday, s_renban, s_erenban)
);

-- 申出の閲覧範囲（区分 1 = 投票区、2 = 町丁目。コードは vSENCOM_投票区 / vSENCOM_町丁目 の c_key）
CREATE TABLE E_SENHAN (
    h_sday      varchar NOT NULL,  -- 申請日 yyyyMMdd
    h_renban    integer NOT NULL,  -- 申請連番
    h_hannikbn  integer,           -- 閲覧範囲選択区分（引用符なしで書かれる）
    h_hannicd   varchar            -- 選択範囲CD
);
CREATE INDEX e_senhan_shinsei ON E_SENHAN (h_sday, h_renban);

-- 閲覧ログ（閲覧用の端末が書き、このプログラムは読むのと申出ごと消すだけ）
CREATE TABLE E_SENLOG (
    l_sday     varchar NOT NULL,  -- 申請日 yyyyMMdd
    l_renban   integer NOT NULL,  -- 申請連番
    l_erenban  integer,           -- 閲覧連番（ログファイル名に CInt(..).ToString("000") で使う）
    l_eday     varchar,           -- 閲覧日 yyyyMMdd
    l_stim     varchar,           -- ログイン時刻 HHmm
    l_etim     varchar,           -- ログアウト時刻 HHmm
    l_ena      varchar,           -- 閲覧者氏名
    l_ead      varchar            -- 閲覧者住所
);
CREATE INDEX e_senlog_shinsei ON E_SENLOG (l_sday, l_renban);
CREATE INDEX e_senlog_eday ON E_SENLOG (l_eday);

-- ---------------------------------------------------------------------------
-- E_SENLAY 閲覧画面のレイアウト（プログラムは UPDATE だけするので行は seed.sql で入れる）
-- 大きさは画面の入力がそのまま引用符なしで書かれるので numeric（桁指定なしで入力どおりに戻る）。
-- ---------------------------------------------------------------------------
CREATE TABLE E_SENLAY (
    l_itemcd   varchar PRIMARY KEY,  -- 項目CD
    l_itemna   varchar,              -- 項目名
    l_itemdna  varchar,              -- 表示項目名
    l_col      integer,              -- 表示列
    l_row      integer,              -- 表示行
    l_haba     numeric,              -- 枠の幅
    l_takasa   numeric,              -- 枠の高さ
    l_fsize    numeric,              -- フォントサイズ
    l_bold     varchar,              -- 太字 '0'/'1'
    l_font     varchar,              -- フォント名
    l_align    varchar               -- センタリングCD（vSENCOM_センタリング.c_key）
);

-- ---------------------------------------------------------------------------
-- SENCOM の一覧ごとのビュー（c_hd '50' の管理区分ひとつずつ。C項目名管理 の管理区分定数に合わせる）
-- vSENCOM_投票区 と vSENCOM_町丁目 は 名簿閲覧_台帳.bak で作る。
-- ユーザーとセンタリングの管理区分はソースに無いので、ここで 'X1' / 'X2' と決めた。
-- ---------------------------------------------------------------------------
CREATE VIEW vSENCOM_性別 AS
    SELECT c_hd, c_id, c_key, c_skey, c_sskey, c_data, c_sdata, c_ssdata,
           c_sb1, c_sb2, c_sb3, c_sb4, c_sb5, c_sb6
    FROM SENCOM WHERE c_hd = '50' AND c_id = '01';

CREATE VIEW vSENCOM_続柄 AS
    SELECT c_hd, c_id, c_key, c_skey, c_sskey, c_data, c_sdata, c_ssdata,
           c_sb1, c_sb2, c_sb3, c_sb4, c_sb5, c_sb6
    FROM SENCOM WHERE c_hd = '50' AND c_id = '02';

CREATE VIEW vSENCOM_選挙人属性 AS
    SELECT c_hd, c_id, c_key, c_skey, c_sskey, c_data, c_sdata, c_ssdata,
           c_sb1, c_sb2, c_sb3, c_sb4, c_sb5, c_sb6
    FROM SENCOM WHERE c_hd = '50' AND c_id = '03';

-- c_sb1 = 優先順
CREATE VIEW vSENCOM_異動事由 AS
    SELECT c_hd, c_id, c_key, c_skey, c_sskey, c_data, c_sdata, c_ssdata,
           c_sb1, c_sb2, c_sb3, c_sb4, c_sb5, c_sb6
    FROM SENCOM WHERE c_hd = '50' AND c_id = '10';

-- c_sb1 = '2' 台帳 / '3' 記号番号簿（閲覧ログはこの 2 つだけを出す: C閲覧ログ管理）
CREATE VIEW vSENCOM_閲覧目的 AS
    SELECT c_hd, c_id, c_key, c_skey, c_sskey, c_data, c_sdata, c_ssdata,
           c_sb1, c_sb2, c_sb3, c_sb4, c_sb5, c_sb6
    FROM SENCOM WHERE c_hd = '50' AND c_id = '32';

-- ホスト取込項目（新規用 Z2 と異動用 Z3）。c_sdata = 項目属性、c_ssdata = 個別属性。
-- 異動事由の項目は c_sdata 'jiyu'、c_ssdata 't'/'s1'/'s2'/'j'、c_key の 2〜3 文字目が異動事由コード。
CREATE VIEW vSENCOM_ホスト取込項目 AS
    SELECT c_hd, c_id, c_key, c_skey, c_sskey, c_data, c_sdata, c_ssdata,
           c_sb1, c_sb2, c_sb3, c_sb4, c_sb5, c_sb6
    FROM SENCOM WHERE c_hd = '50' AND c_id IN ('Z2', 'Z3');

-- ユーザー: c_key = ユーザーID、c_data = パスワード、c_sdata = ユーザー区分（'4' で更新可）
CREATE VIEW vSENCOM_ユーザー AS
    SELECT c_hd, c_id, c_key, c_skey, c_sskey, c_data, c_sdata, c_ssdata,
           c_sb1, c_sb2, c_sb3, c_sb4, c_sb5, c_sb6
    FROM SENCOM WHERE c_hd = '50' AND c_id = 'X1';

-- センタリング: c_key = センタリングCD、c_data = センタリング名
CREATE VIEW vSENCOM_センタリング AS
    SELECT c_hd, c_id, c_key, c_skey, c_sskey, c_data, c_sdata, c_ssdata,
           c_sb1, c_sb2, c_sb3, c_sb4, c_sb5, c_sb6
    FROM SENCOM WHERE c_hd = '50' AND c_id = 'X2';
