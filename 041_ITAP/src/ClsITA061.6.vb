' Sets up the form when it loads: it reads settings from the shared system and sub configuration
' tables, applies layout properties from a function configuration file to the header, detail and
' total controls, and fills the combo boxes from configuration rows and database queries. Most
' choices depend on the global chain mode `ITZ99Z.p_intChainMod`, and the codes in the store and
' group queries come from the global chain and vendor codes. The detail controls are first
' collected into `clcDetail` by name, because the detail property calls and the per-row lookups
' such as "cboShoCD" + row number rely on it. After the controls are filled, the method writes a
' start entry to the operation history, reads the center and property lists, and stores the
' classification check result last.
Option Strict Off
Option Explicit On

Imports ITZP.ClsITZ09E
Imports ITBP.ClsITB100               '--ADD 2009/02/12 得意先（物件）情報

Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------------------------------------------------------------------------'
    '   Class ID    : ClsITA061
    '------------------------------------------------------------------------------------------------------------------------------------------------'

    '------------------------------------------------------------------------------------------------------------------------------------------------'
    '   OnLoad処理
    '------------------------------------------------------------------------------------------------------------------------------------------------'
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' Loop variable for the `For Each` over `grpDetail.Controls`; each detail control is
        ' registered in `clcDetail` under its own name.
        Dim ctl As Control                  '----- コントロール
        Dim intLp As Integer                '----- ループカウント
        Dim intLp2 As Integer               '----- ループカウント

        ' Holds one combo item at a time, built as "Key2" or as "Key2:Value" from a sub
        ' configuration row.
        Dim strKey As String                'サブコンフィグファイル内のキーデータ
        ' Receives the rows from `GetConfInfo` and from each `DataTable.Select` below; it is
        ' reused for every lookup, so each block reads it right after filling it.
        Dim rowsSub() As DataRow            '----- サブコンフィグ用

        ' Filled by the master configuration lookups; only row 0 of each result is read.
        Dim rowsMSE() As DataRow            '----- HNDファイル用
        Dim rowsBST() As DataRow

        Dim strSql As String
        ' Output array filled by the `GetCboString*` helpers and reused for every combo; each use
        ' adds a clone, so later refills do not share one array.
        Dim aryData() As Object      'データ用配列
        Dim j As Integer                    '----- ループカウント

        ' Keeps "NO" unless the MSEGRP entry is found, so the group combo stays unfilled when the
        ' configuration has no such entry.
        Dim strGRPKbn As String = "NO"      '---ADD
        Dim strBSTKbn As String = "NO"      '---ADD

        ' Calls the base first, so any Load event handlers run before the setup below.
        MyBase.OnLoad(e)

        'コントロールリストボックスを作成
        For Each ctl In grpDetail.Controls
            'コントロールリストBOXに追加
            clcDetail.Add(ctl, ctl.Name, Nothing, Nothing)
        Next ctl

        ' Every call in this block that starts with a dot goes to `ITZ99Z.p_ITZ09E`, which holds
        ' the loaded system, sub and function configuration datasets.
        With ITZ99Z.p_ITZ09E

            'マスタコンフィグの取り込み
            If .GetConfInfo("ITMMSE", "MSEGRP", .p_dsSysConf.Tables(0), rowsMSE) = True Then
                ' Used only when the lookup returns True; the trimmed first row's VALUE is later
                ' compared with the exact text "YES".
                strGRPKbn = Trim(rowsMSE(0)("VALUE"))           '--ADD 2009/01/06
            End If
            'マスタコンフィグの取り込み
            If .GetConfInfo("ITMBST", "BUSITEN", .p_dsSysConf.Tables(0), rowsBST) = True Then
                ' Same pattern as the group setting, and it controls whether the property combo is
                ' filled further down.
                strBSTKbn = Trim(rowsBST(0)("VALUE"))           '--ADD 2009/02/24
            End If

            'サブコンフィグの取り込み       'change 20050627
            '---グリッド最大行数の取得
            If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), rowsSub) = True Then
                ' `Val` returns 0 for text that does not start with a number, so a non-numeric
                ' entry gives 0 rows; a missing entry leaves `intMaxRows` unchanged.
                intMaxRows = Val(rowsSub(0)("VALUE"))
            End If

            '---文具分類チェックの取得
            If .GetConfInfo("OPTION", "BUNRUI", "CHECK", .p_dsSubConf.Tables(0), rowsSub) = True Then
                ' This overload takes a third key; as with the maximum rows, a missing key leaves
                ' the field unchanged and non-numeric text gives 0.
                intBunruiCheck = Val(rowsSub(0)("VALUE"))
            End If

            '---将来品納区分デフォルトの取得             'add 20050823
            If .GetConfInfo("OPTION", "DEFAULT", "DNH_DAT_KBN", .p_dsSubConf.Tables(0), rowsSub) = True Then
                ' Stored as it stands, with no `Trim` or `Val`, unlike the two values above.
                strDNH_DAT_KBN = rowsSub(0)("VALUE")
            End If

            '----- W Format設定ファイル取込
            If ITZ99Z.p_ITZ09E.GetConfFile("ITAP", c_STRFUNCCONF) = True Then

                ' Runs only when `GetConfFile` returns True; otherwise the form and all its
                ' controls keep their designer properties, and the combos below are still filled.
                .SetFrmProp(Me.Name, Me, .p_dsFuncConf.Tables(c_STRFUNCCONF))

                ' Labels and group boxes go through the shared `SetCtlProp`, while the input
                ' controls further down use `ITA099.SetHeaderProp`.
                .SetCtlProp(Me.Name, Me.grpDen, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.grpHeader, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.grpDetail, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblDen, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblMise, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblDenKbn, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblBunCD, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblBin, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblHattyubi, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblNouhinbi, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblGroup, .p_dsFuncConf.Tables(c_STRFUNCCONF))              '--ADD 20060124
                .SetCtlProp(Me.Name, Me.lblBusiten, .p_dsFuncConf.Tables(c_STRFUNCCONF))            '--ADD 20090224
                .SetCtlProp(Me.Name, Me.lblFree1, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblFree2, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblFree3, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblFree4, .p_dsFuncConf.Tables(c_STRFUNCCONF))

                ' Input controls of the header, each matched against the function configuration by
                ' form name and control.
                ITA099.SetHeaderProp(Me.Name, Me.cboDen, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, Me.cboMise, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, Me.cboDenKbn, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, Me.cboBunCD, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, Me.cboBin, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, Me.dtpHattyubi, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, Me.dtpNouhinbi, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, Me.txtFree1, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, Me.txtFree2, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, Me.txtFree3, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, Me.txtFree4, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, Me.tbbDenhakkou, .p_dsFuncConf.Tables(c_STRFUNCCONF))

                'CHAIN MODE 毎の抑制条件
                Select Case ITZ99Z.p_intChainMod
                    ' Chain mode 1 lays out the four free combos. Modes 3, 7 and 9 add the group
                    ' and property combos, any other mode lays out only those two, and mode 9 also
                    ' turns the IME off for `txtFree2`.
                    Case 1
                        ITA099.SetHeaderProp(Me.Name, Me.cboFree5, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                        ITA099.SetHeaderProp(Me.Name, Me.cboFree6, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                        ITA099.SetHeaderProp(Me.Name, Me.cboFree1, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                        ITA099.SetHeaderProp(Me.Name, Me.cboFree3, .p_dsFuncConf.Tables(c_STRFUNCCONF))                                                 '--ADD 20060124
                    ' Modes 3 and 7 share the same set of six header controls.
                    Case 3, 7                                                               '--全体     --Mod 20060428 処理追加
                        ITA099.SetHeaderProp(Me.Name, Me.cboFree5, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                        ITA099.SetHeaderProp(Me.Name, Me.cboFree6, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                        ITA099.SetHeaderProp(Me.Name, Me.cboFree1, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                        ITA099.SetHeaderProp(Me.Name, Me.cboFree3, .p_dsFuncConf.Tables(c_STRFUNCCONF))                                                 '--ADD 20060124
                        ITA099.SetHeaderProp(Me.Name, Me.cboGroup, .p_dsFuncConf.Tables(c_STRFUNCCONF))                                                 '--ADD 20060124
                        ITA099.SetHeaderProp(Me.Name, Me.cboBusiten, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                    Case 9                                                                  '--リフォーム
                        ITA099.SetHeaderProp(Me.Name, Me.cboFree5, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                        ITA099.SetHeaderProp(Me.Name, Me.cboFree6, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                        ITA099.SetHeaderProp(Me.Name, Me.cboFree1, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                        ITA099.SetHeaderProp(Me.Name, Me.cboFree3, .p_dsFuncConf.Tables(c_STRFUNCCONF))                                                 '--ADD 20060124
                        ITA099.SetHeaderProp(Me.Name, Me.cboGroup, .p_dsFuncConf.Tables(c_STRFUNCCONF))                                                 '--ADD 20060124
                        ITA099.SetHeaderProp(Me.Name, Me.cboBusiten, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                        ' Only this mode turns the IME off for `txtFree2`; the other modes leave
                        ' its designer setting.
                        Me.txtFree2.ImeMode = ImeMode.Disable

                    ' This covers every mode not listed above, including 2; only the group and
                    ' property combos are laid out.
                    Case Else
                        ITA099.SetHeaderProp(Me.Name, Me.cboGroup, .p_dsFuncConf.Tables(c_STRFUNCCONF))                                                 '--ADD 20060124
                        ITA099.SetHeaderProp(Me.Name, Me.cboBusiten, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                End Select

                ' Applied in every chain mode, after the mode-specific controls.
                ITA099.SetHeaderProp(Me.Name, Me.ctlToolBar_Proof, .p_dsFuncConf.Tables(c_STRFUNCCONF))

                '明細ヘッダー
                .SetCtlProp(Me.Name, Me.lblShoCD, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                ' Column heading labels above the detail rows.
                .SetCtlProp(Me.Name, Me.lblIrisu, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblTani, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblLine, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblTanisu, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblSuryo, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblGentan, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblGenkin, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblBaitan, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblBaikin, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblFreeA, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblFreeB, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblFreeC, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblFreeD, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblFreeE, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblFreeF, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblFreeG, .p_dsFuncConf.Tables(c_STRFUNCCONF))

                '明細データ         'changr 20050605
                ITA099.SetDetailProp(Me.Name, "cboShoCD", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)
                ' Each detail field is passed by its name prefix together with `clcDetail` and the
                ' row range 1 to `c_INTMAXDETAIL`; this is why the collection has to be filled
                ' before these calls.
                ITA099.SetDetailProp(Me.Name, "txtKikaku", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)
                ITA099.SetDetailProp(Me.Name, "txtColor", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)
                ITA099.SetDetailProp(Me.Name, "txtSize", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)
                ITA099.SetDetailProp(Me.Name, "numIrisu", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)   '-----変更 2003.10.20
                ITA099.SetDetailProp(Me.Name, "txtTani", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)
                ITA099.SetDetailProp(Me.Name, "txtLine", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)
                ITA099.SetDetailProp(Me.Name, "numTanisu", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)   '-----変更 2003.10.20
                ITA099.SetDetailProp(Me.Name, "numSuryo", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)  '-----変更 2003.10.20
                ITA099.SetDetailProp(Me.Name, "numGentan", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)  '-----変更 2003.10.20
                ITA099.SetDetailProp(Me.Name, "numGenkin", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)  '-----変更 2003.10.20
                ITA099.SetDetailProp(Me.Name, "numBaitan", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)  '-----変更 2003.10.20
                ITA099.SetDetailProp(Me.Name, "numBaikin", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)  '-----変更 2003.10.20
                ITA099.SetDetailProp(Me.Name, "txtFreeA", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)
                ITA099.SetDetailProp(Me.Name, "txtFreeB", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)
                ITA099.SetDetailProp(Me.Name, "txtFreeC", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)
                ITA099.SetDetailProp(Me.Name, "txtFreeD", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)
                ITA099.SetDetailProp(Me.Name, "txtFreeE", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)
                ITA099.SetDetailProp(Me.Name, "numFreeF", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)   '-----変更 2003.10.20
                ITA099.SetDetailProp(Me.Name, "numFreeG", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)   '-----変更 2003.10.20

                '2003.10.09 追加
                '明細集計項目
                .SetCtlProp(Me.Name, Me.lblSuryoSum, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                ' Labels and inputs for the quantity, cost amount and sales amount totals.
                .SetCtlProp(Me.Name, Me.lblGenkinSum, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                .SetCtlProp(Me.Name, Me.lblBaikinSum, .p_dsFuncConf.Tables(c_STRFUNCCONF))

                ' The total boxes use the header method even though they sit below the detail
                ' rows.
                ITA099.SetHeaderProp(Me.Name, Me.numSuryoSum, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numGenkinSum, .p_dsFuncConf.Tables(c_STRFUNCCONF))
                ITA099.SetHeaderProp(Me.Name, Me.numBaikinSum, .p_dsFuncConf.Tables(c_STRFUNCCONF))

                'CHAIN MODE 毎の抑制条件
                Select Case ITZ99Z.p_intChainMod                                '----2003.11.13
                    ' Only chain mode 9 has the per-row `cboFreeD` and `cboFreeE` combos laid out;
                    ' they are filled later in the same mode.
                    Case 9                                                      '----2003.11.13: リフォーム
                        ' Same row range as the other detail fields.
                        ITA099.SetDetailProp(Me.Name, "cboFreeD", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)
                        ITA099.SetDetailProp(Me.Name, "cboFreeE", .p_dsFuncConf.Tables(c_STRFUNCCONF), clcDetail, 1, c_INTMAXDETAIL)
                End Select                                                      '----2003.11.13
            End If              'End If .GetConfFile

        End With

        ' Taken when the four-digit year format comes out shorter than four characters; the
        ' six-digit yyMMdd date then goes through `GetSeireki` with the first table of the
        ' `p_dsiTeranConf` dataset before being passed to `EditDateSrash`.
        If Format(System.DateTime.Now, "yyyy").Length < 4 Then
            ' The converted date goes through `EditDateSrash` just like the direct eight-digit
            ' path in the else branch.
            strNowYMD = ITZ99Z.p_ITZ09B.EditDateSrash(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)))
        Else
            ' Usual path: the eight-digit date, for example 20240315, is passed straight to
            ' `EditDateSrash`.
            strNowYMD = ITZ99Z.p_ITZ09B.EditDateSrash(Format(System.DateTime.Now, "yyyyMMdd"))
        End If

        '明細データコントロール初期化
        LPsubChangeMode(0, 0)

        '--------------
        '---店舗設定
        '--------------
        ITZ99Z.p_ITZ09G.GetCboStringMSECD(aryData, 1)
        ' The default store list is always added first; modes 1, 2, 3 and 7 then clear it and
        ' reload it from their own query.
        cboMise.Items.AddRange(aryData.Clone())
        ' Modes 1 and 7 list only stores whose data kind is '1', limited to the current chain and
        ' vendor and to rows not marked deleted, in store code order.
        If ITZ99Z.p_intChainMod = 1 OrElse ITZ99Z.p_intChainMod = 7 Then
            'Insert開始 '---07/25
            cboMise.Items.Clear()                                           '配列初期化
            ' `DISTINCT` over code and kana name means a code with two different kana names
            ' appears twice.
            strSql = "SELECT DISTINCT MSE_MSE_CD,MSE_MSE_KANA "
            strSql = strSql & "FROM  ITMMSE "
            strSql = strSql & "WHERE MSE_DATA_KBN = '1'"
            ' Single quotes in the chain and vendor codes are doubled, so a code such as A'B goes
            ' into the SQL literal as 'A''B'.
            strSql = strSql & "  AND MSE_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
            strSql = strSql & "  AND MSE_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"    'Change 2002.04.10
            strSql = strSql & "  AND MSE_DEL_F = 0"
            strSql = strSql & "  ORDER BY MSE_MSE_CD"
            ' The query result replaces `aryData`, and its clone becomes the store items.
            ITZ99Z.p_ITZ09G.GetCboString(aryData, 1, strSql, True)
            cboMise.Items.AddRange(aryData.Clone())
            'Insert終了 '---07/25
        ElseIf ITZ99Z.p_intChainMod = 2 Then            '----追加2003.11.11: 百貨店発注システム
            ' Mode 2 runs exactly the same query as modes 1 and 7.
            cboMise.Items.Clear()                                           '配列初期化
            strSql = "SELECT DISTINCT MSE_MSE_CD,MSE_MSE_KANA "
            strSql = strSql & "FROM  ITMMSE "
            strSql = strSql & "WHERE MSE_DATA_KBN = '1'"
            strSql = strSql & "  AND MSE_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
            strSql = strSql & "  AND MSE_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
            strSql = strSql & "  AND MSE_DEL_F = 0"
            strSql = strSql & "  ORDER BY MSE_MSE_CD"
            ITZ99Z.p_ITZ09G.GetCboString(aryData, 1, strSql, True)
            cboMise.Items.AddRange(aryData.Clone())
        ElseIf ITZ99Z.p_intChainMod = 3 Then            '---ADD 2009/01/06
            ' Mode 3 leaves out the `MSE_DATA_KBN = '1'` condition, so it lists rows of every data
            ' kind for the chain and vendor.
            cboMise.Items.Clear()                                           '配列初期化
            strSql = "SELECT DISTINCT MSE_MSE_CD,MSE_MSE_KANA "
            strSql = strSql & "FROM  ITMMSE "
            ' This is the first `WHERE` condition here because the data kind filter is left out.
            strSql = strSql & "WHERE MSE_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
            strSql = strSql & "  AND MSE_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
            strSql = strSql & "  AND MSE_DEL_F = 0"
            strSql = strSql & "  ORDER BY MSE_MSE_CD"
            ITZ99Z.p_ITZ09G.GetCboString(aryData, 1, strSql, True)
            cboMise.Items.AddRange(aryData.Clone())
        End If
        '----グループ（基本リストから物件の条件クリア分）
        If strGRPKbn = "YES" Then                   '---ADD 2009/01/06
            ' The default group list is used for every mode except 2, which clears it and reloads
            ' it from the query below.
            ITZ99Z.p_ITZ09G.GetCboStringGRPCD(aryData, 1)
            cboGroup.Items.AddRange(aryData.Clone())
            ' Groups come from the data kind '0' rows of the same table and are sorted by group
            ' code.
            If ITZ99Z.p_intChainMod = 2 Then                                   '---ADD 2009/01/06
                cboGroup.Items.Clear()                                         '配列初期化
                strSql = "SELECT DISTINCT MSE_GRP_CD,MSE_MSE_KANA "
                strSql = strSql & "FROM  ITMMSE "
                ' Data kind '0' here, in contrast with the '1' used for store rows above.
                strSql = strSql & "WHERE MSE_DATA_KBN = '0'"
                strSql = strSql & "  AND MSE_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'"
                strSql = strSql & "  AND MSE_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"
                strSql = strSql & "  AND MSE_DEL_F = 0"
                strSql = strSql & "  ORDER BY MSE_GRP_CD"
                ITZ99Z.p_ITZ09G.GetCboString(aryData, 1, strSql, True)
                cboGroup.Items.AddRange(aryData.Clone())
            End If
        End If

        '----物件
        If strBSTKbn = "YES" Then                   '---ADD 2009/02/24
            ' Filled only when the BUSITEN master entry is "YES"; otherwise the property combo
            ' keeps its designer items.
            ITZ99Z.p_ITZ09G.GetCboStringBSTCD(aryData, 1)
            cboBusiten.Items.AddRange(aryData.Clone())
        End If


        ' Both branches start with a blank entry so the user can pick no slip kind. Mode 9 shows
        ' only the Key2 code, while the other modes show "Key2:Value", for example Key2 "A1" with
        ' Value "X" becomes "A1:X".
        Select Case ITZ99Z.p_intChainMod
            Case 9
                '--------------
                '---伝票区分
                '--------------
                cboDenKbn.Items.Clear()
                cboDenKbn.Items.Add(Space(2))
                ' On an empty result the upper bound is -1, so the loop does not run and only the
                ' blank entry remains.
                rowsSub = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNH' and Key1 = 'DEN_KBN'", "key2 ASC")
                For intLp = rowsSub.GetLowerBound(0) To rowsSub.GetUpperBound(0)
                    strKey = rowsSub(intLp)("Key2")
                    cboDenKbn.Items.Add(strKey)
                Next
            Case Else
                '--------------
                '---伝票区分
                '--------------               'REP 20050614
                cboDenKbn.Items.Clear()
                cboDenKbn.Items.Add(Space(2))
                ' Same selection as mode 9; only the displayed text differs.
                rowsSub = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNH' and Key1 = 'DEN_KBN'", "key2 ASC")
                For intLp = rowsSub.GetLowerBound(0) To rowsSub.GetUpperBound(0)
                    strKey = rowsSub(intLp)("Key2")
                    strKey &= ":"
                    strKey &= rowsSub(intLp)("Value")
                    cboDenKbn.Items.Add(strKey)
                Next
        End Select

        '---------------
        '---文具分類
        '---------------                      'change 20050616
        cboBunCD.Items.Clear()
        ' A four-space blank first entry, against two spaces for the slip kind and one for the
        ' delivery run, so each combo has an empty choice.
        cboBunCD.Items.Add(Space(4))
        '----文具分類をコンフィグファイルから取得
        rowsSub = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNH' and Key1 = 'BUN_CD'", "key2 ASC")
        ' Shown as "Key2:Value" in Key2 order, whatever the chain mode.
        For intLp = rowsSub.GetLowerBound(0) To rowsSub.GetUpperBound(0)
            strKey = rowsSub(intLp)("Key2")
            strKey &= ":"
            strKey &= rowsSub(intLp)("Value")
            cboBunCD.Items.Add(strKey)
        Next

        '--------------
        '---便コンボ
        '--------------                      'change 20050616
        cboBin.Items.Clear()
        ' Filled the same way as the classification combo, from the BIN rows.
        cboBin.Items.Add(Space(1))
        rowsSub = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNH' and Key1 = 'BIN'", "key2 ASC")
        For intLp = rowsSub.GetLowerBound(0) To rowsSub.GetUpperBound(0)


            strKey = rowsSub(intLp)("Key2")
            strKey &= ":"
            strKey &= rowsSub(intLp)("Value")
            cboBin.Items.Add(strKey)

        Next
        '--------------
        '----フリー入力1
        '--------------
        If ITZ99Z.p_intChainMod = 1 Then            '--ADD 2009/05/08
            ' Mode 1 fills free combos 1, 3 and 6 from the txtFree1, txtFree3 and DAT_KBN sub
            ' configuration rows, and free combo 5 from the `GetCboStringTRICD` list.
            cboFree1.Items.Clear()
            cboFree1.Items.Add(Space(4))
            ' Rows are picked by the ITTDNH section and key1, and sorted by key2.
            rowsSub = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNH' and Key1 = 'txtFree1'", "key2 ASC")
            For intLp = rowsSub.GetLowerBound(0) To rowsSub.GetUpperBound(0)


                strKey = rowsSub(intLp)("Key2")
                strKey &= ":"
                strKey &= rowsSub(intLp)("Value")
                cboFree1.Items.Add(strKey)

            Next
            '--------------
            '----フリー入力2
            '--------------
            cboFree3.Items.Clear()                                      '----フリー区分
            cboFree3.Items.Add(Space(4))
            rowsSub = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNH' and Key1 = 'txtFree3'", "key2 ASC")
            For intLp = rowsSub.GetLowerBound(0) To rowsSub.GetUpperBound(0)
                strKey = rowsSub(intLp)("Key2")
                strKey &= ":"
                strKey &= rowsSub(intLp)("Value")
                cboFree3.Items.Add(strKey)

            Next
            '--------------
            '----フリー入力5
            '--------------
            'Insert開始 '---07/25
            ITZ99Z.p_ITZ09G.GetCboStringTRICD(aryData, 0)         '20050603
            ' There is no `Clear` before this `AddRange`, so the list is appended after any items
            ' the combo already holds.
            cboFree5.Items.AddRange(aryData.Clone())
            '--------------
            '----フリー入力6
            '--------------
            cboFree6.Items.Clear()                                          '----フリー区分
            cboFree6.Items.Add(Space(4))
            ' Free combo 6 takes its choices from the DAT_KBN rows in this mode.
            rowsSub = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNH' and Key1 = 'DAT_KBN'", "key2 ASC")
            For intLp = rowsSub.GetLowerBound(0) To rowsSub.GetUpperBound(0)
                strKey = rowsSub(intLp)("Key2")
                strKey &= ":"
                strKey &= rowsSub(intLp)("Value")
                cboFree6.Items.Add(strKey)

            Next
            'Insert終了 '---07/25
        ElseIf ITZ99Z.p_intChainMod = 7 Then           '--ADD 20060428  処理追加
            '--------------
            '----フリー入力1           
            '--------------
            cboFree1.Items.Clear()
            cboFree1.Items.Add(Space(4))
            ' Different key1 from modes 1, 3 and 9, which read txtFree1.
            rowsSub = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNH' and Key1 = 'txtFreeC'", "key2 ASC")
            For intLp = rowsSub.GetLowerBound(0) To rowsSub.GetUpperBound(0)


                strKey = rowsSub(intLp)("Key2")
                strKey &= ":"
                strKey &= rowsSub(intLp)("Value")
                cboFree1.Items.Add(strKey)

            Next
            ITZ99Z.p_ITZ09G.GetCboStringTRICD(aryData, 0)         '20050603
            ' Free combo 5 gets the same `GetCboStringTRICD` list as in mode 1.
            cboFree5.Items.AddRange(aryData.Clone())
            cboFree6.Items.Clear()                                          '----フリー区分
            cboFree6.Items.Add(Space(4))
            ' Mode 7 uses two fixed choices after the blank entry instead of configuration rows.
            cboFree6.Items.Add("通常発注")
            cboFree6.Items.Add("委託発注")
        ElseIf ITZ99Z.p_intChainMod = 3 Then            '--ADD 2009/05/08
            '--------------
            '----フリー入力1           
            '--------------
            cboFree1.Items.Clear()
            cboFree1.Items.Add(Space(4))
            rowsSub = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNH' and Key1 = 'txtFree1'", "key2 ASC")
            For intLp = rowsSub.GetLowerBound(0) To rowsSub.GetUpperBound(0)


                strKey = rowsSub(intLp)("Key2")
                strKey &= ":"
                strKey &= rowsSub(intLp)("Value")
                cboFree1.Items.Add(strKey)

            Next
            ' This combo is cleared and starts with a two-space blank entry, unlike the four-space
            ' entry of the other modes.
            cboFree5.Items.Clear()                                      '----フリー区分
            cboFree5.Items.Add(Space(2))
            rowsSub = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNH' and Key1 = 'txtGroup'", "key2 ASC")
            For intLp = rowsSub.GetLowerBound(0) To rowsSub.GetUpperBound(0)

                strKey = rowsSub(intLp)("Key2")
                strKey &= ":"
                strKey &= rowsSub(intLp)("Value")
                cboFree5.Items.Add(strKey)

            Next
            ITZ99Z.p_ITZ09G.GetCboStringTRICD(aryData, 0)         '20050603
            ' Mode 3 puts this list in free combo 3, not in free combo 5 as modes 1 and 7 do.
            cboFree3.Items.AddRange(aryData.Clone())
            ' The center choices are loaded only when `checkCenterCorrespond` returns True;
            ' otherwise the property label is blanked and free combo 6 is disabled.
            If checkCenterCorrespond() = True Then
                cboFree6.Items.Clear()                                          '----フリー区分
                cboFree6.Items.Add(Space(2))

                rowsSub = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNH' and Key1 = 'txtCenter'", "key2 ASC")
                For intLp = rowsSub.GetLowerBound(0) To rowsSub.GetUpperBound(0)
                    strKey = rowsSub(intLp)("Key2")
                    strKey &= ":"
                    strKey &= rowsSub(intLp)("Value")
                    cboFree6.Items.Add(strKey)

                Next

            Else
                ' Blanking this label and disabling `cboFree6` leaves the center combo without
                ' choices and not usable in this mode.
                Me.lblBusiten.Text = String.Empty
                Me.cboFree6.Enabled = False
            End If
            ' Rows 1 to `c_INTMAXDETAIL` are found by name in `clcDetail`, so every row's
            ' `cboShoCD` control has to be in `grpDetail`.
            For j = 1 To c_INTMAXDETAIL
                ' Turns the IME off for the product code combo on every detail row.
                CType(clcDetail("cboShoCD" + j.ToString), ComboBox).ImeMode = ImeMode.Disable
            Next

        ElseIf ITZ99Z.p_intChainMod = 9 Then

            '--------------
            '----フリー入力1           
            '--------------
            cboFree1.Items.Clear()
            cboFree1.Items.Add(Space(4))
            rowsSub = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNH' and Key1 = 'txtFree1'", "key2 ASC")
            For intLp = rowsSub.GetLowerBound(0) To rowsSub.GetUpperBound(0)
                strKey = rowsSub(intLp)("Key2")
                strKey &= ":"
                strKey &= rowsSub(intLp)("Value")
                cboFree1.Items.Add(strKey)
            Next


            'ADD START 2009/05/22 データ変更
            For intLp2 = 1 To c_INTMAXDETAIL
                'ADD START 2009/04/02 項目増加対応
                CType(clcDetail("cboFreeD" + intLp2.ToString), ComboBox).Items.Clear()
                CType(clcDetail("cboFreeD" + intLp2.ToString), ComboBox).Items.Add(Space(4))
                ' This is the only lookup in the method in the ITTDNM section rather than ITTDNH.
                rowsSub = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNM' and Key1 = 'txtFreeD'", "key2 ASC")

                'コンボボックスの値作成
                For intLp = rowsSub.GetLowerBound(0) To rowsSub.GetUpperBound(0)

                    strKey = rowsSub(intLp)("Key2")     'コード値(実データ用)
                    strKey &= ":"
                    strKey &= rowsSub(intLp)("Value")   'コード＋表示名称

                    ' The text stored is the code followed by a colon and the display name.
                    CType(clcDetail("cboFreeD" + intLp2.ToString), ComboBox).Items.Add(strKey)

                Next
                'ADD E N D 2009/04/02 項目増加対応
            Next

            ' Each row's `cboFreeE` gets the same ITTDNH txtFree1 rows that fill the header free
            ' combo 1.
            For intLp2 = 1 To c_INTMAXDETAIL
                'ADD START 2009/04/02 項目増加対応
                CType(clcDetail("cboFreeE" + intLp2.ToString), ComboBox).Items.Clear()
                CType(clcDetail("cboFreeE" + intLp2.ToString), ComboBox).Items.Add(Space(4))

                ' Same filter as the header free combo 1 above, selected again for each row.
                rowsSub = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNH' and Key1 = 'txtFree1'", "key2 ASC")

                For intLp = rowsSub.GetLowerBound(0) To rowsSub.GetUpperBound(0)

                    strKey = rowsSub(intLp)("Key2")     'コード値
                    strKey &= ":"
                    strKey &= rowsSub(intLp)("Value")

                    'コード+名称
                    CType(clcDetail("cboFreeE" + intLp2.ToString), ComboBox).Items.Add(strKey)

                Next
                'ADD E N D 2009/04/02 項目増加対応
            Next

            ' Disables the IME on each row's product code combo and first free text field.
            For j = 1 To c_INTMAXDETAIL
                CType(clcDetail("cboShoCD" + j.ToString), ComboBox).ImeMode = ImeMode.Disable
                ' The cast to `Object` makes the `ImeMode` assignment late-bound, which works here
                ' because `Option Strict` is Off.
                CType(clcDetail("txtFreeA" + j.ToString), Object).ImeMode = ImeMode.Disable
            Next
            'ADD E N D 2009/05/22 データ変更

        End If

        ' Repaints the form with the filled controls before the history entry is written and the
        ' lists are read.
        Refresh()

        '--------------
        '---ｵﾍﾟﾚｰｼｮﾝﾛｸﾞに開始ログ情報を書き込む
        '--------------
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "開始")


        '----センター一覧取り込み処理      --ADD 2006/02/24
        LPsubReadTRI()

        '----物件一覧取り込み処理      --ADD 2009/03/02
        LPsubReadBST()

        ' Runs last, once the classification combo and the `intBunruiCheck` setting are in place,
        ' and stores its result in `blnBunCD`.
        blnBunCD = Check_MUST_BunCD()     '分類チェック change 20080603
    End Sub

End Class
