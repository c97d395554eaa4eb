' Lets the user open a layout-definition dialog for any of seven record types (file header, slip
' header, slip option, detail, detail option, slip trailer, file trailer) after checking and
' saving what is on this form. Each handler runs the same sequence: LP_DataCheckProc must pass,
' LP_DataSaveProc stores the screen, and then a modal ClsITF042 form is built from the record-type
' ID, a FIXED/CSV title, the start position, the overall record length, that record type's length
' and its trimmed identifier text. In multi-record mode (pr_blnMultiData) the ID is strFileID plus
' a per-type suffix. Otherwise the ID comes from per-type arrays indexed by the number that
' strXmlNM maps to.
Option Strict Off
Option Explicit On

Partial Public Class ClsITF041
#Region "変数"
    Inherits System.Windows.Forms.Form

#End Region

#Region "スプレッド　クリック　イベント"


	''' <summary>
	''' Shared Click handler for all seven links; the clicked link decides which record type's
	''' length box, identifier box and ID are passed to the dialog.
	''' </summary>
	Private Sub LinkLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkFTRecset.Click, lnkDTRecset.Click, lnkMORecset.Click, lnkDMRecset.Click, lnkHORecset.Click, lnkDHRecset.Click, lnkFHRecset.Click
		Dim myFH As System.Windows.Forms.Form
		Dim strTitle As String
		Dim intNo As Integer

		' 画面入力チェック
		If LP_DataCheckProc = False Then
			' A failed check returns before LP_DataSaveProc, so invalid input is never saved and
			' no dialog opens.
			Exit Sub
		End If

		' データ保存
		LP_DataSaveProc()

		'複数レコードタイプ用　レイアウト画面　表示
		If pr_blnMultiData = True Then
			' In multi-record mode the title follows the rdoFix radio button rather than strXmlNM:
			' checked gives "FIXED", unchecked gives "CSV".
			If (rdoFix.Checked = True) Then
				strTitle = "FIXED"
			Else
				strTitle = "CSV"
			End If

			' The dispatch compares the sender's control Name as a string, so renaming a link
			' label silently stops its case from matching and no dialog opens.
			Select Case CType(sender, System.Windows.Forms.Control).Name
				Case "lnkFHRecset"
					' The record ID is strFileID with a type suffix appended, so the file-header
					' link gets strFileID & c_MLT_FH. CInt throws if a length box does not hold a
					' number, so those boxes must be numeric by this point.
					myFH = New ClsITF042(ITZ99Z, ITF099, "ファイルヘッダ", strFileID & c_MLT_FH, strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numFHRLen.Text), Trim(txtFHIdt.Text))
					myFH.ShowDialog()

				Case "lnkDHRecset"
					myFH = New ClsITF042(ITZ99Z, ITF099, "伝票ヘッダ", strFileID & c_MLT_DH, strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numDHRLen.Text), Trim(txtDHIdt.Text))
					myFH.ShowDialog()

				Case "lnkHORecset"
					myFH = New ClsITF042(ITZ99Z, ITF099, "伝票オプション", strFileID & c_MLT_HO, strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numHORLen.Text), Trim(txtHOIdt.Text))
					myFH.ShowDialog()

				Case "lnkDMRecset"
					' The detail record uses the literal suffix "RLDM" where the other six types
					' use c_MLT_* constants.
					myFH = New ClsITF042(ITZ99Z, ITF099, "明細", strFileID & "RLDM", strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numDMRLen.Text), Trim(txtDMIdt.Text))
					myFH.ShowDialog()

				Case "lnkMORecset"
					myFH = New ClsITF042(ITZ99Z, ITF099, "明細オプション", strFileID & c_MLT_MO, strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numMORLen.Text), Trim(txtMOIdt.Text))
					myFH.ShowDialog()

				Case "lnkDTRecset"
					myFH = New ClsITF042(ITZ99Z, ITF099, "伝票トレーラ", strFileID & c_MLT_DT, strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numDTRLen.Text), Trim(txtDTIdt.Text))
					myFH.ShowDialog()

				Case "lnkFTRecset"
					myFH = New ClsITF042(ITZ99Z, ITF099, "ファイルトレーラ", strFileID & c_MLT_FT, strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numFTRLen.Text), Trim(txtFTIdt.Text))
					myFH.ShowDialog()

			End Select

		Else
			' Maps the format name to an array index and title: receive, send and buy give 1–6,
			' and the _IN variants give 7–10. Odd indexes are FIXED and even ones CSV, so
			' c_SND_CSV gives intNo 4, "CSV", and the slip-trailer link then opens strDT(4).
			Select Case strXmlNM
				Case c_RCV_FIX
					intNo = 1
					strTitle = "FIXED"
				Case c_RCV_CSV
					intNo = 2
					strTitle = "CSV"
				Case c_SND_FIX
					intNo = 3
					strTitle = "FIXED"
				Case c_SND_CSV
					intNo = 4
					strTitle = "CSV"
				Case c_BUY_FIX
					intNo = 5
					strTitle = "FIXED"
				Case c_BUY_CSV
					intNo = 6
					strTitle = "CSV"

				Case c_RCV_FIX_IN
					intNo = 7
					strTitle = "FIXED"
				Case c_RCV_CSV_IN
					intNo = 8
					strTitle = "CSV"
				Case c_SND_FIX_IN
					intNo = 9
					strTitle = "FIXED"
				Case c_SND_CSV_IN
					intNo = 10
					strTitle = "CSV"
			End Select

			'単一レコードタイプ　レイアウト画面　表示
			Select Case CType(sender, System.Windows.Forms.Control).Name
				Case "lnkFHRecset"
					' Each record type reads its own array (strFH, strDH, strHO, strDM, strMO,
					' strDT, strFT) at the same intNo, so every array must have entries for
					' indexes 1 through 10.
					myFH = New ClsITF042(ITZ99Z, ITF099, "ファイルヘッダ", strFH(intNo), strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numFHRLen.Text), Trim(txtFHIdt.Text))
					myFH.ShowDialog()

				Case "lnkDHRecset"
					myFH = New ClsITF042(ITZ99Z, ITF099, "伝票ヘッダ", strDH(intNo), strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numDHRLen.Text), Trim(txtDHIdt.Text))
					myFH.ShowDialog()

				Case "lnkHORecset"
					myFH = New ClsITF042(ITZ99Z, ITF099, "伝票オプション", strHO(intNo), strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numHORLen.Text), Trim(txtHOIdt.Text))
					myFH.ShowDialog()

				Case "lnkDMRecset"
					myFH = New ClsITF042(ITZ99Z, ITF099, "明細", strDM(intNo), strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numDMRLen.Text), Trim(txtDMIdt.Text))
					myFH.ShowDialog()

				Case "lnkMORecset"
					myFH = New ClsITF042(ITZ99Z, ITF099, "明細オプション", strMO(intNo), strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numMORLen.Text), Trim(txtMOIdt.Text))
					myFH.ShowDialog()

				Case "lnkDTRecset"
					myFH = New ClsITF042(ITZ99Z, ITF099, "伝票トレーラ", strDT(intNo), strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numDTRLen.Text), Trim(txtDTIdt.Text))
					myFH.ShowDialog()

				Case "lnkFTRecset"
					myFH = New ClsITF042(ITZ99Z, ITF099, "ファイルトレーラ", strFT(intNo), strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numFTRLen.Text), Trim(txtFTIdt.Text))
					myFH.ShowDialog()

			End Select
		End If

	End Sub

	''' <summary>
	''' Same check, save and dialog sequence as LinkLabel_Click, but it ignores pr_blnMultiData and
	''' always takes the single-record path. It has no Handles clause, so it runs only when attached
	''' with AddHandler.
	''' </summary>
	Private Sub lnkpath_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
		Dim myFH As System.Windows.Forms.Form
		Dim strTitle As String
		Dim intNo As Integer

		' 画面入力チェック
		If LP_DataCheckProc = False Then
			Exit Sub
		End If

		' データ保存
		LP_DataSaveProc()


		' If strXmlNM matches none of the ten constants, intNo stays 0 and strTitle stays Nothing,
		' and those values are passed on to the dialog.
		Select Case strXmlNM
			Case c_RCV_FIX
				intNo = 1
				strTitle = "FIXED"
			Case c_RCV_CSV
				intNo = 2
				strTitle = "CSV"
			Case c_SND_FIX
				intNo = 3
				strTitle = "FIXED"
			Case c_SND_CSV
				intNo = 4
				strTitle = "CSV"
			Case c_BUY_FIX
				intNo = 5
				strTitle = "FIXED"
			Case c_BUY_CSV
				intNo = 6
				strTitle = "CSV"

			Case c_RCV_FIX_IN
				intNo = 7
				strTitle = "FIXED"
			Case c_RCV_CSV_IN
				intNo = 8
				strTitle = "CSV"
			Case c_SND_FIX_IN
				intNo = 9
				strTitle = "FIXED"
			Case c_SND_CSV_IN
				intNo = 10
				strTitle = "CSV"
		End Select

		' ShowDialog is modal, so this handler does not return until the layout dialog closes.
		Select Case CType(sender, System.Windows.Forms.Control).Name
			Case "lnkFHRecset"
				myFH = New ClsITF042(ITZ99Z, ITF099, "ファイルヘッダ", strFH(intNo), strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numFHRLen.Text), Trim(txtFHIdt.Text))
				myFH.ShowDialog()

			Case "lnkDHRecset"
				myFH = New ClsITF042(ITZ99Z, ITF099, "伝票ヘッダ", strDH(intNo), strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numDHRLen.Text), Trim(txtDHIdt.Text))
				myFH.ShowDialog()

			Case "lnkHORecset"
				myFH = New ClsITF042(ITZ99Z, ITF099, "伝票オプション", strHO(intNo), strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numHORLen.Text), Trim(txtHOIdt.Text))
				myFH.ShowDialog()

			Case "lnkDMRecset"
				myFH = New ClsITF042(ITZ99Z, ITF099, "明細", strDM(intNo), strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numDMRLen.Text), Trim(txtDMIdt.Text))
				myFH.ShowDialog()

			Case "lnkMORecset"
				myFH = New ClsITF042(ITZ99Z, ITF099, "明細オプション", strMO(intNo), strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numMORLen.Text), Trim(txtMOIdt.Text))
				myFH.ShowDialog()

			Case "lnkDTRecset"
				myFH = New ClsITF042(ITZ99Z, ITF099, "伝票トレーラ", strDT(intNo), strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numDTRLen.Text), Trim(txtDTIdt.Text))
				myFH.ShowDialog()

			Case "lnkFTRecset"
				myFH = New ClsITF042(ITZ99Z, ITF099, "ファイルトレーラ", strFT(intNo), strTitle, CInt(numStrtPos.Text), CInt(numRLen.Text), CInt(numFTRLen.Text), Trim(txtFTIdt.Text))
				myFH.ShowDialog()

		End Select
	End Sub


#End Region

#Region "メンバー変数"
#End Region

End Class
