' Sets up the form when it loads. It reads configuration switches, applies layout settings from a
' function configuration table to the header, detail and footer controls, and stores today's date.
' It then fills every combo box and finishes with the form's own read routines. Detail-row
' controls are first gathered into clcDetail by name, so the per-row setup and the product-code
' loop can look them up. Combo contents come from three sources: generic loaders on ITZ09G, SQL
' filtered by the logged-in chain and vendor codes, and rows of the sub configuration table keyed
' 'ITTDNH'. p_intChainMod picks which source each list uses, and the YES/NO flags decide whether
' the group and branch lists are filled at all.
Option Explicit On 

Imports ITBP.ClsITZ99Z
Imports ITAP.ClsITA099
Imports ITZP.ClsITZ09B
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09E
Imports ITZP.ClsITZ09F
Imports ITZP.ClsITZ09G
Imports ITZP.ClsITZ09J
Imports ITYP.ClsITY004
Imports ITYP.ClsITY005
Imports ITYP.ClsITY006
Imports ITYP.ClsITY007
Imports ITYP.ClsITY008
Imports ITYP.ClsITY009
Imports ITYP.ClsITY010
Imports ITYP.ClsITY011
Imports ITYP.ClsITY012
Imports ITZP.ClsITZ09Z

Partial Public Class CLSITA064
	Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

	''' <summary>
	''' Runs the whole initialisation in a fixed order: base load, configuration, layout, date, mode
	''' change, combo filling, refresh, history log, read routines, then the
	''' mandatory-classification check.
	''' </summary>
	Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
		'初期処理
		Dim strHIN As String = "NO"              '品名制御フラグ
		' Both flags start as "NO", so a missing configuration row leaves the group and branch
		' combo lists empty; only the exact trimmed value "YES" enables them.
		Dim strBST As String = "NO"              '物流拠点制御フラグ

		' Loop variable used only to copy the detail group's controls into clcDetail.
		Dim c As System.Windows.Forms.Control

		' The base call raises the Load event first, so any Load handler runs before
		' configuration, layout and combo contents are applied below.
		MyBase.OnLoad(e)

		'明細部を詰め直す
		For Each c In Me.grpDetail.Controls
			' Each control is keyed by its Name, which lets later code find a row's control by
			' building a name such as "cboShoCD" plus the row number.
			Me.clcDetail.Add(c, c.Name)
		Next c
		'-------------------------------------
		'２．制御情報の取得
		'-------------------------------------
		Dim P_dtrRow() As DataRow

		With ITZ99Z.P_ITZ09E
			' Each lookup writes its matching rows into P_dtrRow and returns True only when a row
			' is found; only the first row's VALUE is used.
			If .GetConfInfo("ITMMSE", "MSEGRP", .p_dsSysConf.Tables(0), P_dtrRow) = True Then
				strHIN = Trim(P_dtrRow(0).Item("VALUE"))
			End If
			If .GetConfInfo("ITMBST", "BUSITEN", .p_dsSysConf.Tables(0), P_dtrRow) = True Then
				strBST = Trim(P_dtrRow(0).Item("VALUE"))
			End If
			' MAXROWS goes through Val before CInt, so a non-numeric value becomes 0 instead of
			' throwing; when the row is missing, intMaxRows keeps whatever value it already had.
			If .GetConfInfo("OPTION", "MAXROWS", .p_dsSubConf.Tables(0), P_dtrRow) = True Then
				'最大行数の取得
				intMaxRows = CInt(Val(P_dtrRow(0).Item("VALUE")))
			End If
            ' Overload with a third key, so the classification-check switch is matched on three
            ' levels under OPTION; the value is converted numerically, the same way as MAXROWS.
            If .GetConfInfo("OPTION", "BUNRUI", "CHECK", .p_dsSubConf.Tables(0), P_dtrRow) = True Then
                'ITA103分類チェック制御の取得
                intBunruiCheck = CInt(Val(P_dtrRow(0).Item("VALUE")))
            End If
            ' The default data kind is stored with CStr only, without the Trim applied to the two
            ' flags, so any padding in the configured value is kept.
            If .GetConfInfo("OPTION", "DEFAULT", "DNH_DAT_KBN", .p_dsSubConf.Tables(0), P_dtrRow) = True Then
                'データ区分デフォルト値
                strDNH_DAT_KBN = CStr(P_dtrRow(0).Item("VALUE"))
            End If
       
        End With

		'グリッド初期設定
        If ITZ99Z.p_ITZ09E.GetConfFile("ITAP", c_STRFUNCCONF) = True Then
            ' All layout work in this block depends on GetConfFile succeeding; if it returns
            ' False, the form keeps its designer layout and no header, detail or footer properties
            ' are applied.
            Call ITZ99Z.p_ITZ09E.SetFrmProp(Me.Name, Me, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.grpDen, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.grpHeader, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.grpDetail, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblDen, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblMise, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblDenKbn, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblBunCD, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblBin, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblHattyubi, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblNouhinbi, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblGroup, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblBusiten, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblFree1, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblFree2, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblFree3, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblFree4, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))

            'Header
            Call ITA099.SetHeaderProp(Me.Name, Me.cboDen, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ' Header input controls go through ITA099.SetHeaderProp rather than SetCtlProp, and
            ' they use the same function configuration table as the labels above.
            Call ITA099.SetHeaderProp(Me.Name, Me.cboMise, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.cboDenKbn, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.cboBunCD, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.cboBin, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.dtpHattyubi, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.dtpNouhinbi, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.cboGroup, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.cboBusiten, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.txtFree1, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.txtFree2, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.txtFree3, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.txtFree4, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.txtFree5, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.txtFree6, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.txtFree7, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.tbbDenhakkou, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.cboFree1, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.cboFree3, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.cboFree5, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.cboFree6, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.dtpSyukkabi, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))

            'Detail 
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblShoCD, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblIrisu, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblTani, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblLine, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblTanisu, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblSuryo, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblGentan, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblGenkin, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblBaitan, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblBaikin, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblFreeA, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblFreeB, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblFreeC, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblFreeD, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblFreeE, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblFreeF, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblFreeG, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))

            ' Per-row settings are applied across rows 1 to c_INTMAXDETAIL by base name, using the
            ' controls collected in clcDetail. Because of this, every row number in that range
            ' needs a control with that base name.
            Call ITA099.SetDetailProp(Me.Name, "cboShoCD", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "txtKikaku", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "txtColor", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "txtSize", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "numIrisu", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "txtTani", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "txtLine", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "numTanisu", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "numSuryo", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "numGentan", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "numGenkin", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "numBaitan", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "numBaikin", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "txtFreeA", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "txtFreeB", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "txtFreeC", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "txtFreeD", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "txtFreeE", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "numFreeF", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)
            Call ITA099.SetDetailProp(Me.Name, "numFreeG", ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF), Me.clcDetail, 1, c_INTMAXDETAIL)

            'Footer
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblSuryoSum, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            ' Footer captions use the generic SetCtlProp, while the three total fields below go
            ' through SetHeaderProp like the header inputs.
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblGenkinSum, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITZ99Z.p_ITZ09E.SetCtlProp(Me.Name, Me.lblBaikinSum, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))

            Call ITA099.SetHeaderProp(Me.Name, Me.numSuryoSum, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.numGenkinSum, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
            Call ITA099.SetHeaderProp(Me.Name, Me.numBaikinSum, ITZ99Z.P_ITZ09E.p_dsFuncConf.Tables(c_STRFUNCCONF))
        End If

        '日付の取得
        '取得した日付内容について、西暦４桁に編集
        If Format(Date.Now, "yyyy").Length < 4 Then
            '西暦４ケタでない場合
            strNowYMD = ITZ99Z.P_ITZ09B.EditDateSrash(ITZ99Z.P_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.P_ITZ09E.p_dsiTeranConf.Tables(0)))
        Else
            ' When the four-digit year format yields four characters, the date is formatted
            ' directly as yyyyMMdd; otherwise the two-digit yyMMdd form is converted through
            ' GetSeireki with the configuration table. Either way, the result passes through
            ' EditDateSrash into strNowYMD.
            strNowYMD = ITZ99Z.P_ITZ09B.EditDateSrash(Format(Date.Now, "yyyyMMdd"))
        End If

        ' Called after the date is stored and before any combo box is filled.
        Call LPsubChangeMode(0, 0)

        'ログインの事業者によって条件選択
		Dim strSQL As String
		' Shared buffer refilled by every loader call below; each fill is cloned before AddRange,
		' so the combo receives a separate array from the one the next loader overwrites.
		Dim varBumon() As Object

		'-------------------------------------
		'３．コンボボックスのセット
		'-------------------------------------
        'ミセ

        Call ITZ99Z.P_ITZ09G.GetCboStringMSECD(varBumon, 1)
        ' Every mode first gets the generic store list; the modes listed below then discard it and
        ' reload it.
        With cboMise
            .Items.AddRange(CType(varBumon.Clone, Object()))
        End With
		' For chain modes 1, 2, 3 and 8, the store list is rebuilt from ITMMSE rows with data kind
		' '1' that are not deleted and match the logged-in chain and vendor codes, sorted by store
		' code. Single quotes in those codes are doubled before they are spliced into the SQL
		' text.
		Select Case ITZ99Z.p_intChainMod
			Case 1, 2, 3, 8
				With cboMise
					.Items.Clear()
					strSQL = "SELECT DISTINCT MSE_MSE_CD,MSE_MSE_KANA "
					strSQL &= "FROM  ITMMSE "
					strSQL &= "WHERE MSE_DATA_KBN = '1'"
					strSQL &= "  AND MSE_SYA_CD = '" & Replace(ITZ99Z.P_strChainCD, "'", "''") & "'"
					strSQL &= "  AND MSE_TRI_CD = '" & Replace(ITZ99Z.P_strVenderCD, "'", "''") & "'"
					strSQL &= "  AND MSE_DEL_F = 0"
					strSQL &= "  ORDER BY MSE_MSE_CD"
					Call ITZ99Z.P_ITZ09G.GetCboString(varBumon, 1, strSQL, True)
					.Items.AddRange(CType(varBumon.Clone, Object()))
				End With
		End Select

		'グループ
		If strHIN = "YES" Then
			Call ITZ99Z.P_ITZ09G.GetCboStringGRPCD(varBumon, 1)
			With cboGroup
				.Items.AddRange(CType(varBumon.Clone, Object()))
			End With

			' Only chain mode 2 replaces the generic group list. It queries group codes from
			' ITMMSE rows with data kind '0', using the same chain, vendor and deletion filter as
			' the store query.
			Select Case ITZ99Z.p_intChainMod
				Case 2
					With cboGroup
						.Items.Clear()
						strSQL = "SELECT DISTINCT MSE_GRP_CD,MSE_MSE_KANA "
						strSQL &= "FROM  ITMMSE "
						strSQL &= "WHERE MSE_DATA_KBN = '0'"
						strSQL &= "  AND MSE_SYA_CD = '" & Replace(ITZ99Z.P_strChainCD, "'", "''") & "'"
						strSQL &= "  AND MSE_TRI_CD = '" & Replace(ITZ99Z.P_strVenderCD, "'", "''") & "'"
						strSQL &= "  AND MSE_DEL_F = 0"
						strSQL &= "  ORDER BY MSE_GRP_CD"
						Call ITZ99Z.P_ITZ09G.GetCboString(varBumon, 1, strSQL, True)
						.Items.AddRange(CType(varBumon.Clone, Object()))
					End With
			End Select
		End If

		' The branch combo is filled only when the branch flag read above is "YES"; otherwise it
		' keeps no items.
		If strBST = "YES" Then
			Call ITZ99Z.P_ITZ09G.GetCboStringBSTCD(varBumon, 1)
			With cboBusiten
				.Items.AddRange(CType(varBumon.Clone, Object()))
			End With
		End If

		'伝票区分
		With cboDenKbn
			.Items.Clear()
			' The leading blank entry lets the user choose no value. Its width differs per list:
			' two spaces here, four for the classification and free lists, one for the service
			' list.
			.Items.Add(Space(2))
			Dim drsDNH() As DataRow

			'範囲設定 マスタ
			'                                  このソースExcel資料の記述
			'抽出条件１ データ区分              [DNH][DAT_KBN]
			'抽出条件２ 項目キー               [  ]["txtDATKBN"]
			drsDNH = ITZ99Z.P_ITZ09E.p_dsSubConf.Tables(0).Select _
				("Kubun = 'ITTDNH' and Key1 = 'DEN_KBN'", "key2 ASC")

			' Select returns an empty array when no rows match, giving bounds 0 to -1, so the loop
			' is skipped and only the blank entry remains.
			For intCnt As Integer = drsDNH.GetLowerBound(0) To drsDNH.GetUpperBound(0)
				' Each entry is built as Key2, a colon, then Value; for example, a row with Key2
				' "A" and Value "B" shows as "A:B". Rows are in ascending Key2 order because of
				' the sort passed to Select.
				Dim strsubkubun As String = CStr(drsDNH(intCnt).Item("Key2"))
				strsubkubun &= ":"
				strsubkubun &= drsDNH(intCnt).Item("Value")
				.Items.Add(strsubkubun)
			Next
		End With
		'分類CD
		With cboBunCD
			.Items.Clear()
			' Same pattern as the slip-kind list, but it reads the 'BUN_CD' rows and starts with a
			' four-space blank.
			.Items.Add(Space(4))
			Dim drsDNH() As DataRow

			'範囲設定 マスタ
			'                                  このソースExcel資料の記述
			'抽出条件１ データ区分              [DNH][DAT_KBN]
			'抽出条件２ 項目キー               [  ]["txtDATKBN"]
			drsDNH = ITZ99Z.P_ITZ09E.p_dsSubConf.Tables(0).Select _
				("Kubun = 'ITTDNH' and Key1 = 'BUN_CD'", "key2 ASC")

			For intCnt As Integer = drsDNH.GetLowerBound(0) To drsDNH.GetUpperBound(0)
				Dim strsubkubun As String = CStr(drsDNH(intCnt).Item("Key2"))
				strsubkubun &= ":"
				strsubkubun &= drsDNH(intCnt).Item("Value")
				.Items.Add(strsubkubun)
			Next
		End With
		'便
		With cboBin
			.Items.Clear()
			' Same pattern again for the 'BIN' rows, starting with a one-space blank.
			.Items.Add(Space(1))
			Dim drsDNH() As DataRow

			'範囲設定 マスタ
			'                                  このソースExcel資料の記述
			'抽出条件１ データ区分              [DNH][DAT_KBN]
			'抽出条件２ 項目キー               [  ]["txtDATKBN"]
			drsDNH = ITZ99Z.P_ITZ09E.p_dsSubConf.Tables(0).Select _
				("Kubun = 'ITTDNH' and Key1 = 'BIN'", "key2 ASC")

			For intCnt As Integer = drsDNH.GetLowerBound(0) To drsDNH.GetUpperBound(0)
				Dim strsubkubun As String = CStr(drsDNH(intCnt).Item("Key2"))
				strsubkubun &= ":"
				strsubkubun &= drsDNH(intCnt).Item("Value")
				.Items.Add(strsubkubun)
			Next
		End With
		'自由項目１~７：コンボボックスの内容をセット
		Select Case ITZ99Z.p_intChainMod
            ' In mode 1, free items 1 and 3 come from their own configuration keys, free item 5
            ' comes from the generic loader with argument 0, and free item 6 lists the 'DAT_KBN'
            ' rows. Modes other than 1 and 3 leave all four free combos unfilled.
            Case 1            '標準
                '自由項目１
                With cboFree1
                    .Items.Clear()
                    .Items.Add(Space(4))
                    Dim drsDNH() As DataRow

                    '範囲設定 マスタ
                    'Key2、VALUEが対象
                    '抽出条件１ データ区分              [DNH][DAT_KBN]
                    '抽出条件２ 項目キー               [  ]["txtDATKBN"]
                    drsDNH = ITZ99Z.P_ITZ09E.p_dsSubConf.Tables(0).Select _
                        ("Kubun = 'ITTDNH' and Key1 = 'txtFree1'", "key2 ASC")

                    For intCnt As Integer = drsDNH.GetLowerBound(0) To drsDNH.GetUpperBound(0)
                        Dim strsubkubun As String = CStr(drsDNH(intCnt).Item("Key2"))
                        strsubkubun &= ":"
                        strsubkubun &= drsDNH(intCnt).Item("Value")
                        .Items.Add(strsubkubun)
                    Next
                End With
                '自由項目３
                With cboFree3
                    .Items.Clear()
                    .Items.Add(Space(4))
                    Dim drsDNH() As DataRow

                    '範囲設定 マスタ
                    'Key2、VALUEが対象
                    '抽出条件１ データ区分              [DNH][DAT_KBN]
                    '抽出条件２ 項目キー               [  ]["txtDATKBN"]
                    drsDNH = ITZ99Z.P_ITZ09E.p_dsSubConf.Tables(0).Select _
                        ("Kubun = 'ITTDNH' and Key1 = 'txtFree3'", "key2 ASC")

                    For intCnt As Integer = drsDNH.GetLowerBound(0) To drsDNH.GetUpperBound(0)
                        Dim strsubkubun As String = CStr(drsDNH(intCnt).Item("Key2"))
                        strsubkubun &= ":"
                        strsubkubun &= drsDNH(intCnt).Item("Value")
                        .Items.Add(strsubkubun)
                    Next
                End With
                '自由項目５
                Call ITZ99Z.P_ITZ09G.GetCboStringTRICD(varBumon, 0)
                ' Unlike the lists around it, this combo is not cleared first and gets no added
                ' blank entry; it shows exactly what the loader returned.
                With cboFree5
                    .Items.AddRange(CType(varBumon.Clone, Object()))
                End With
                '自由項目6
                '範囲設定 マスタ
                'Key2、VALUEが対象
                '抽出条件１ データ区分              [DNH][DAT_KBN]
                '抽出条件２ 項目キー               [  ]["txtDATKBN"]
                With cboFree6
                    .Items.Clear()
                    .Items.Add(Space(4))
                    Dim drsDNH() As DataRow
                    ' Free item 6 reuses the 'DAT_KBN' keys, so its entries use the same
                    ' Key2:Value format as the lists above.
                    drsDNH = ITZ99Z.P_ITZ09E.p_dsSubConf.Tables(0).Select _
                        ("Kubun = 'ITTDNH' and Key1 = 'DAT_KBN'", "key2 ASC")
                    For intCnt As Integer = drsDNH.GetLowerBound(0) To drsDNH.GetUpperBound(0)
                        Dim strsubkubun As String = CStr(drsDNH(intCnt).Item("Key2"))
                        strsubkubun &= ":"
                        strsubkubun &= drsDNH(intCnt).Item("Value")
                        .Items.Add(strsubkubun)
                    Next
                End With
            ' Mode 3 swaps the sources of free items 3 and 5 compared with mode 1: free item 5
            ' lists the 'txtGroup' configuration rows with a two-space blank, and free item 3
            ' takes the generic loader list. Free item 6 is not filled in this mode.
            Case 3
                '自由項目１
                With cboFree1
                    .Items.Clear()
                    .Items.Add(Space(4))
                    Dim drsDNH() As DataRow

                    '範囲設定 マスタ
                    'Key2、VALUEが対象
                    '抽出条件１ データ区分              [DNH][DAT_KBN]
                    '抽出条件２ 項目キー               [  ]["txtDATKBN"]
                    drsDNH = ITZ99Z.P_ITZ09E.p_dsSubConf.Tables(0).Select _
                        ("Kubun = 'ITTDNH' and Key1 = 'txtFree1'", "key2 ASC")

                    For intCnt As Integer = drsDNH.GetLowerBound(0) To drsDNH.GetUpperBound(0)
                        Dim strsubkubun As String = CStr(drsDNH(intCnt).Item("Key2"))
                        strsubkubun &= ":"
                        strsubkubun &= drsDNH(intCnt).Item("Value")
                        .Items.Add(strsubkubun)
                    Next
                End With
                '自由項目5
                With cboFree5
                    .Items.Clear()
                    ' Two-space blank here, unlike the four spaces used for free item 1.
                    .Items.Add(Space(2))
                    Dim drsDNH() As DataRow

                    '範囲設定 マスタ
                    'Key2、VALUEが対象
                    '抽出条件１ データ区分              [DNH][DAT_KBN]
                    '抽出条件２ 項目キー               [  ]["txtDATKBN"]
                    drsDNH = ITZ99Z.P_ITZ09E.p_dsSubConf.Tables(0).Select _
                        ("Kubun = 'ITTDNH' and Key1 = 'txtGroup'", "key2 ASC")

                    For intCnt As Integer = drsDNH.GetLowerBound(0) To drsDNH.GetUpperBound(0)
                        Dim strsubkubun As String = CStr(drsDNH(intCnt).Item("Key2"))
                        strsubkubun &= ":"
                        strsubkubun &= drsDNH(intCnt).Item("Value")
                        .Items.Add(strsubkubun)
                    Next
                End With
                'cboFree3

                Call ITZ99Z.P_ITZ09G.GetCboStringTRICD(varBumon, 0)
                ' As in mode 1, the loader result is appended without clearing the combo and
                ' without a blank entry.
                With cboFree3

                    .Items.AddRange(CType(varBumon.Clone, Object()))
                End With
                '-------------------------------------
                '　生産総リ対応  Start  2007/10/1
                '-------------------------------------
                Dim intCot As Integer
                ' Visits product-code combos 1 to c_INTMAXDETAIL by name through clcDetail, so
                ' each numbered name must exist there or the lookup fails.
                For intCot = 1 To c_INTMAXDETAIL Step 1
                    ' Turning IME off restricts these combos to direct keyboard input, and this
                    ' happens only in chain mode 3.
                    CType(clcDetail.Item("cboShoCD" & intCot.ToString), ComboBox).ImeMode = System.Windows.Forms.ImeMode.Disable
                Next intCot
                '-------------------------------------
                '　生産総リ対応  End    2007/10/1
                '-------------------------------------
        End Select
        '-------------------------------------
        '３．コントロールのリフレッシュ
        '-------------------------------------
        'ボディ表示
        Call Me.Refresh()
		'-------------------------------------
		'４．Ｆ１６対応
		'-------------------------------------
		'画面ヒストリーfile出力
		Call ITZ99Z.P_ITZ09F.WriteOPHistory(2, ITZ99Z.P_strChainCD, ITZ99Z.P_strChainNM,
				ITZ99Z.P_strVenderCD, ITZ99Z.P_strVenderNM, ITZ99Z.P_ITZ09C.GetFormName(Me), ITZ99Z.P_ITZ09C.GetFormName(Me) & "開始")

		'-------------------------------------
		'５．独自処理
		'-------------------------------------

        Call LPsubReadTRI()
        ' The read routines run last, after every combo has its items, so anything they select or
        ' look up can find the loaded entries.
        Call LPsubReadBST()

        ' Evaluated once, at the end of load, and kept in blnBunCD; nothing in this method
        ' recomputes it.
        If Check_MUST_BunCD() Then
			'必須
			blnBunCD = True
		Else
			'Ｍ入力不可
			blnBunCD = False
		End If
	End Sub

#End Region

End Class
