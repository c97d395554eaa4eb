-- IT2history.mdb のテーブル (Jet OLE DB の代替 stubs/OleDb が、テーブルのない IT2history.mdb を開いたときに流す)
-- 061 IT2History (clsRegistHistory) と 066 ClsScheduleHistory が書き、061 の履歴画面が読む
-- PH_NO は時刻（秒）とプロセスごとの連番: 別のプロセスの書き手は同じ秒に同じ番号を作りうるので一意にしない
CREATE TABLE PROC_HISTORY (
  PH_NO TEXT(14), -- 管理番号
  PH_CHAIN_CD TEXT(10), -- チェーンコード
  PH_CHAIN_NAME TEXT(50), -- チェーン名
  PH_CLAIM_CD TEXT(10), -- 利用者コード
  PH_CLAIM_NAME TEXT(50), -- 利用者名
  PH_LEVEL INTEGER, -- レベル
  PH_PROC_TYPE INTEGER, -- 処理区分
  PH_PROC_NAME TEXT(50), -- 処理名
  PH_PROC_CONTENTS TEXT(255), -- 処理内容
  PH_EXTRA_TEXT1 TEXT(255), -- 予備文字1 (バージョン)
  PH_EXTRA_TEXT2 TEXT(255), -- 予備文字2
  PH_EXTRA_NUM1 INTEGER, -- 予備数値1
  PH_EXTRA_NUM2 INTEGER, -- 予備数値2
  PH_ADD_DATE DATETIME, -- 登録日時
  CH_PROGRAM_ID TEXT(50) -- プログラムID
);
CREATE TABLE COMMUNICATION_HISTORY (
  CH_NO TEXT(14) PRIMARY KEY, -- 管理番号
  CH_CHAIN_CD TEXT(10), -- チェーンコード
  CH_CHAIN_NAME TEXT(50), -- チェーン名
  CH_CLAIM_CD TEXT(10), -- 利用者コード
  CH_CLAIM_NAME TEXT(50), -- 利用者名
  CH_LEVEL INTEGER, -- レベル
  CH_PROTOCOL TEXT(50), -- プロトコル
  CH_START_TIME DATETIME, -- 開始日時
  CH_END_TIME DATETIME, -- 終了日時
  CH_SR_TYPE TEXT(2), -- 送受信区分
  CH_DATA_KIND TEXT(50), -- データ種別
  CH_RECODE_LENGTH INTEGER, -- 件数
  CH_DATA_FILE TEXT(255), -- データファイル
  CH_DATA_SIZE INTEGER, -- データサイズ
  CH_MANAGE_NO INTEGER, -- モジュール番号
  CH_RESULT_CODE TEXT(50), -- 結果コード
  CH_EXTRA_TEXT1 TEXT(255), -- 予備文字1 (バージョン)
  CH_ADD_DATE DATETIME -- 登録日時
);
CREATE TABLE INOUT_HISTORY (
  IOH_NO TEXT(14) PRIMARY KEY, -- 管理番号
  IOH_CHAIN_CD TEXT(10), -- チェーンコード
  IOH_CHAIN_NAME TEXT(50), -- チェーン名
  IOH_CLAIM_CD TEXT(10), -- 利用者コード
  IOH_CLAIM_NAME TEXT(50), -- 利用者名
  IOH_LEVEL INTEGER, -- レベル
  IOH_ONLINE INTEGER, -- オンライン区分
  IOH_INOUT INTEGER, -- 入出力区分
  IOH_DATA_KIND TEXT(50), -- データ種別
  IOH_DATA_LENGTH INTEGER, -- 件数
  IOH_INPUT_P_COUNT INTEGER, -- 入力親件数
  IOH_INPUT_C_COUNT INTEGER, -- 入力子件数
  IOH_UPDATE_P_COUNT INTEGER, -- 更新親件数
  IOH_UPDATE_C_COUNT INTEGER, -- 更新子件数
  IOH_ERROR_P_COUNT INTEGER, -- エラー親件数
  IOH_ERROR_C_COUNT INTEGER, -- エラー子件数
  IOH_DATA_FILE TEXT(255), -- データファイル
  IOH_MESSAGE TEXT(255), -- メッセージ
  IOH_EXTRA_TEXT1 TEXT(255), -- 予備文字1 (バージョン)
  IOH_ADD_DATE DATETIME -- 登録日時
);
