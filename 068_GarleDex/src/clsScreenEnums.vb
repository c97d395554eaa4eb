''' <summary>
''' 画面定義XMLの区分値（clsScreenXml / clsScreenCtl の読み方どおり）
''' </summary>
Public Enum DataGridInputType
    QUANTITY_TYPE = 0       '数量入力
    UNITPRICE_TYPE = 1      '単価入力
    KG_WEIGHT_TYPE = 2      '重量入力
End Enum

'重複除去モード 0:なし 1:除去
Public Enum ComboSetDistinctType
    NO = 0
    YES = 1
End Enum

'NULL追加区分 0:空白追加 1:追加しない 2:空白除去
Public Enum NullItemAddto
    ADD = 0
    NO = 1
    REMOVE = 2
End Enum

'区分時分割数 0:分割なし 1～3:2～4項目
Public Enum ListSPLIT
    NO = 0
End Enum

'コンボ自動設定モード 1:SQL 2:コードリストXML
Public Enum ItemMakeType
    None = 0
    SQL = 1
    XML = 2
End Enum
