-- ORDERPLAN.mdb の表（発注予定）。034_JalveTix の発注予定一覧・週間発注書の印刷（メニュー 74 / 75）と発注予定データ出力（76）が読む。
-- 1 行が発注予定の 1 店舗・1 便分（ORDER_PLAN_LIST）、その商品ごとの数量が ORDER_PLAN_DETAILS。日付は yyyymmdd の文字、印刷日・登録日時は DATETIME。中身は空。
CREATE TABLE ORDER_PLAN_LIST (
  OPL_INDEX TEXT(21) PRIMARY KEY, -- インデックス
  OPL_CHAIN_CD TEXT(13), -- チェーンコード
  OPL_USER_CD TEXT(13), -- 利用会社コード
  OPL_SELLER_CD TEXT(13), -- 発注元コード
  OPL_SELLER_NAME TEXT(40), -- 発注元名称
  OPL_DATA_CREATE_DATE TEXT(10), -- 作成日（yyyymmdd）
  OPL_SCHEDULED_START_DATE TEXT(8), -- 納品予定開始日（yyyymmdd）
  OPL_FINL_DELV_CD TEXT(13), -- 最終納品先（店）コード
  OPL_FINL_DELV_NAME TEXT(40), -- 最終納品先名称
  OPL_DELV_SERVICE_CD TEXT(2), -- 便（01 が 1 便）
  OPL_GOODS_CATEG_CD TEXT(4), -- 商品分類
  OPL_FREE TEXT(100), -- 自由使用欄（カンマ区切り: 入数,規格,産地,曜日コード 1 月〜7 日,備考）
  OPL_PRINT_DATE DATETIME, -- 発注予定一覧の印刷日
  OPL_WEEKPRINT_DATE DATETIME, -- 週間発注書の印刷日
  OPL_ADD_DATE DATETIME -- 登録日時
);
CREATE TABLE ORDER_PLAN_DETAILS (
  OPD_INDEX TEXT(21), -- 発注予定のインデックス
  OPD_LINE_NO INTEGER, -- 行番号
  OPD_ORDER_ITEM_CD TEXT(14), -- 発注商品コード
  OPD_ITEM_NAME TEXT(40), -- 商品名
  OPD_ITEM_SPEC_KANA TEXT(40), -- 規格（カナ）
  OPD_ORDER_UNIT_CD TEXT(4), -- 発注単位コード
  OPD_ORDER_UNIT INTEGER, -- 発注単位（入数）
  OPD_ORIGNL_PRICE DOUBLE, -- 原単価
  OPD_SELL_PRICE INTEGER, -- 売単価
  OPD_ORDER_QUANT INTEGER, -- 発注数量
  PRIMARY KEY (OPD_INDEX, OPD_LINE_NO)
);
