''' <summary>
''' Shows sixteen zone buttons with their item counts, lets the user toggle each zone's selection,
''' and sends the selected zones to report output through the function-key panel CntFP1. Load binds
''' btn01–btn16 and lbl01–lbl16 into BtnZone and lblZone so that index n is zone n. Shown fills the
''' header, key panel, axis names and rank limits, then clears every selection. A zone's selection
''' is kept twice, as lblZone(n).Tag (1 or 0) and as the shared gblnZone_Flag(n), and every toggle
''' writes both. Before any F5–F9 output, fnc実行条件チェック requires at least one selected zone and
''' re-sorts the shared table gdtbMain. F5, F6, F7 and F9 then set gintPrintType and open
''' mFrmRptPrint modally, F8 writes CSV through gobjCommDB, and F12 prints a capture of the form.
''' </summary>
Public Class FrmH2502MT_分析表示
    Public strPrinter As String = ""
    ''' <summary>
    ''' Enable flags for the function keys, indexed by key number 1 to 24; index 0 is never read or
    ''' written here. Shown copies them to and from CntFP1.mcntFPintF_FUNC.
    ''' </summary>
    Dim Fkey(24) As Boolean
    ''' <summary>
    ''' Only indexes 1 to 16 are filled by Load, so the slot number equals the zone number used by
    ''' gintZone_Count and gblnZone_Flag.
    ''' </summary>
    Dim BtnZone(16) As Button '// ボタン指定用（Ｆ４）
    ''' <summary>
    ''' Text shows "選択" while the zone is chosen; Tag holds 1 or 0 and is summed by fnc実行条件チェック to
    ''' count selections.
    ''' </summary>
    Dim lblZone(16) As Label  '// ラベル指定用（Ｆ４）

    '=======================================================================
    '　処理概要：　　画面のロード処理             
    '    　－　　：　　　　            
    '=======================================================================
    Private Sub FrmH2502MT_分析表示_Load(sender As Object, e As EventArgs) Handles Me.Load

        '// フォーム属性
        Me.ControlBox = False                                       '// コントロールボックス
        ' With no control box and a fixed border the form cannot be resized, and the only close
        ' path in this code is the F1 handler.
        Me.Text = " "                                               '// フォームタイトル
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide  '// サイズグリップ
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D

        ''// ボタンコントロール
        BtnZone(1) = btn01
        ' Slot 0 of each array stays empty; every zone loop runs 1 to 16, so adding a zone needs a
        ' larger array, a new control here and a wider bound in each of those loops.
        BtnZone(2) = btn02
        BtnZone(3) = btn03
        BtnZone(4) = btn04
        BtnZone(5) = btn05
        BtnZone(6) = btn06
        BtnZone(7) = btn07
        BtnZone(8) = btn08
        BtnZone(9) = btn09
        BtnZone(10) = btn10
        BtnZone(11) = btn11
        BtnZone(12) = btn12
        BtnZone(13) = btn13
        BtnZone(14) = btn14
        BtnZone(15) = btn15
        BtnZone(16) = btn16

        ''// ラベルコントロール
        lblZone(1) = lbl01
        lblZone(2) = lbl02
        lblZone(3) = lbl03
        lblZone(4) = lbl04
        lblZone(5) = lbl05
        lblZone(6) = lbl06
        lblZone(7) = lbl07
        lblZone(8) = lbl08
        lblZone(9) = lbl09
        lblZone(10) = lbl10
        lblZone(11) = lbl11
        lblZone(12) = lbl12
        lblZone(13) = lbl13
        lblZone(14) = lbl14
        lblZone(15) = lbl15
        lblZone(16) = lbl16

    End Sub

    '=======================================================================
    '　処理概要：　　画面の表示した時の処理             
    '    　－　　：　　　　            
    '=======================================================================
    Private Sub FrmH2502MT_分析表示_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '// ヘッダー設定
        gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd()
        ' The header text is the first item record's memo field with trailing spaces trimmed;
        ' gHeaderTitle is reused later to build the CSV and PDF titles and file names.
        CntHP1.mcntHP_Init()
        CntHP1.mcntHP_NAME(0) = gHeaderTitle
        Call CntHP1.mcntHP_Disp()

        CntFP1.mcntFP_Init()
        CntFP1.mcntFPintF_FUNC(0) = True     '// 担当者
        CntFP1.mcntFPintF_FUNC(1) = True     '// 戻る
        CntFP1.mcntFPstrL_NAME(1) = "F1"
        CntFP1.mcntFPstrB_NAME(1) = "戻る"
        CntFP1.mcntFPcolBColor(1) = System.Drawing.Color.LightCoral
        CntFP1.mcntFPcolFColor(1) = System.Drawing.Color.Black
        ' Keys set False here (F3 and the entries at 13 and 17) still get names and colours, so
        ' enabling one later only needs its flag changed.
        CntFP1.mcntFPintF_FUNC(3) = False     '// 中止
        CntFP1.mcntFPstrL_NAME(3) = "F3"
        CntFP1.mcntFPstrB_NAME(3) = "中止"
        CntFP1.mcntFPcolBColor(3) = System.Drawing.Color.LightPink
        CntFP1.mcntFPcolFColor(3) = System.Drawing.Color.Red
        CntFP1.mcntFPintF_FUNC(5) = True     '// 表示
        CntFP1.mcntFPstrL_NAME(5) = "F5"
        CntFP1.mcntFPstrB_NAME(5) = "表示"
        CntFP1.mcntFPcolBColor(5) = gcolB表示
        CntFP1.mcntFPcolFColor(5) = gcolF表示
        CntFP1.mcntFPintF_FUNC(6) = True     '// 版別印字
        CntFP1.mcntFPstrL_NAME(6) = "F6"
        CntFP1.mcntFPstrB_NAME(6) = "即印字"
        CntFP1.mcntFPcolBColor(6) = gcolB即印字
        CntFP1.mcntFPcolFColor(6) = gcolF即印字
        CntFP1.mcntFPintF_FUNC(7) = True     '// ＰＤＦ
        CntFP1.mcntFPstrL_NAME(7) = "F7"
        CntFP1.mcntFPstrB_NAME(7) = "ＰＤＦ"
        CntFP1.mcntFPcolBColor(7) = gcolBＰＤＦ
        CntFP1.mcntFPcolFColor(7) = gcolFＰＤＦ
        CntFP1.mcntFPintF_FUNC(8) = True     '// ＣＳＶ
        CntFP1.mcntFPstrL_NAME(8) = "F8"
        CntFP1.mcntFPstrB_NAME(8) = "ＣＳＶ"
        CntFP1.mcntFPcolBColor(8) = gcolBＣＳＶ
        CntFP1.mcntFPcolFColor(8) = gcolFＣＳＶ
        CntFP1.mcntFPintF_FUNC(9) = True     '// 画像
        CntFP1.mcntFPstrL_NAME(9) = "F9"
        CntFP1.mcntFPstrB_NAME(9) = "画像"
        CntFP1.mcntFPcolBColor(9) = gcolFＣＳＶ
        CntFP1.mcntFPcolFColor(9) = gcolBＣＳＶ
        CntFP1.mcntFPintF_FUNC(12) = True    '// プリント
        CntFP1.mcntFPstrL_NAME(12) = "F12"
        CntFP1.mcntFPstrB_NAME(12) = "プリント"
        CntFP1.mcntFPcolBColor(12) = System.Drawing.Color.White
        CntFP1.mcntFPcolFColor(12) = System.Drawing.Color.Black
        CntFP1.mcntFPintF_FUNC(13) = False   '// 担当者
        CntFP1.mcntFPstrL_NAME(13) = "F1 "
        CntFP1.mcntFPstrB_NAME(13) = "担当者"
        CntFP1.mcntFPcolBColor(13) = System.Drawing.Color.LightGray
        CntFP1.mcntFPcolFColor(13) = System.Drawing.Color.Black
        CntFP1.mcntFPintF_FUNC(17) = False    '// 設定
        CntFP1.mcntFPstrL_NAME(17) = "F5 "
        CntFP1.mcntFPstrB_NAME(17) = "設定"
        CntFP1.mcntFPcolBColor(17) = System.Drawing.Color.LightGray
        CntFP1.mcntFPcolFColor(17) = System.Drawing.Color.Black

        ' Copies the panel's flags into Fkey and draws the panel once; the fixed Fkey assignments
        ' below then overwrite them and are pushed back and redrawn, so what finally shows is
        ' decided there, not by the flags set above. Index 0 is outside both copy loops.
        For ix As Integer = 1 To 24
            Fkey(ix) = CntFP1.mcntFPintF_FUNC(ix)
        Next
        Call CntFP1.cntsubFP_Disp(1)

        '// ヘッダー設定
        CntHP1.mcntHP_Disp()

        '// ラベルかくし（Ｆ４の選択用）
        For ix = 1 To 16
            ' Labels start blank; suBZone_Cunt_Disp below then sets every Tag to 0, so text and
            ' Tag agree that nothing is selected.
            lblZone(ix).Text = ""
        Next

        '// 印刷範囲の設定用
        Fkey(1) = True
        Fkey(3) = False
        Fkey(5) = True
        Fkey(6) = True
        Fkey(7) = True
        Fkey(8) = True
        ' F9 is enabled unless gintSwitchPicture is exactly 1; any other value, including 0, turns
        ' it on.
        If gintSwitchPicture <> 1 Then
            Fkey(9) = True
        Else
            Fkey(9) = False

        End If
        Fkey(12) = True
        Fkey(13) = False      '// 選択
        Fkey(17) = False      '// 設定

        For ix = 1 To 24
            CntFP1.mcntFPintF_FUNC(ix) = Fkey(ix)
        Next

        Call CntFP1.cntsubFP_Disp(1)

        txtTate.Text = gstrNameT
        txtYoko.Text = gstrNameY

        ' Both axes show the same limits, A from gintRank_A and B from gintRank_B, formatted "#0",
        ' so 5 shows "5" and 0 shows "0".
        txtTA.Text = Format(gintRank_A, "#0")
        txtYA.Text = Format(gintRank_A, "#0")
        txtTB.Text = Format(gintRank_B, "#0")
        txtYB.Text = Format(gintRank_B, "#0")

        '//   ゾーンをクリアする処理
        Call suBZone_Cunt_Disp()

        Me.Refresh()

    End Sub

    '=======================================================================
    '　処理概要：　　キー押下時のイベント処理             
    '    　－　　：　　　　            
    '=======================================================================
    Private Sub Frm分析表示_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        '// ファンクションキーコード判断            
        If e.KeyCode >= System.Windows.Forms.Keys.F1 And e.KeyCode <= System.Windows.Forms.Keys.F24 Then
            ' Key codes F1 to F24 are consecutive, so the offset from Keys.F1 gives the key
            ' number; e.g. F8 gives 8, the number the handler below switches on.
            Call CntFP1.cntFkey_Down_Chk(e.KeyCode - System.Windows.Forms.Keys.F1 + 1)
        End If
        ' The event is marked handled for every key, function key or not.
        e.Handled = True

    End Sub

    '=======================================================================
    '　処理概要：　　Ｆキーの処理
    '    　－　　：　　　　            
    '=======================================================================
    Private Sub CntFP1_cntFkey_Down(e As Integer) Handles CntFP1.cntFkey_Down

        Dim refFrmRptPrint As mFrmRptPrint
        Dim alngRtn As Integer

        '//==============================================================================
        '// PF1  --->  画面終了
        '//==============================================================================
        Select Case e
            ' F1 closes the form without confirmation.
            Case 1
                Me.Close()

            ' F5, F6, F7 and F9 each run fnc実行条件チェック first, which also re-sorts gdtbMain, and only
            ' then open mFrmRptPrint with gintPrintType set to 1, 2, 3 or 5 respectively.
            Case 5
                '// 帳票発行
                If fnc実行条件チェック() = True Then
                    gintPrintType = 1
                    refFrmRptPrint = New mFrmRptPrint
                    refFrmRptPrint.ShowDialog()
                    refFrmRptPrint = Nothing
                End If


            Case 6
                '// 帳票発行
                If fnc実行条件チェック() = True Then
                    ' Messages 24 and 25 bracket the print; cntsubFP_Disp(5) plus Refresh repaints
                    ' the message area before the modal dialog blocks the UI thread.
                    If gobjCommDB.FncGET_MSG(24, 24) = True Then
                        CntFP1.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                    End If

                    CntFP1.cntsubFP_Disp(5)
                    CntFP1.Refresh()

                    gintPrintType = 2
                    refFrmRptPrint = New mFrmRptPrint
                    refFrmRptPrint.ShowDialog()
                    refFrmRptPrint = Nothing

                    If gobjCommDB.FncGET_MSG(25, 25) = True Then
                        CntFP1.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                    End If

                    CntFP1.cntsubFP_Disp(5)
                    CntFP1.Refresh()

                End If

            Case 7
                If fnc実行条件チェック() = True Then
                    '// 　ＰＤＦボタンが　押された時の処理
                    If gobjCommDB.FncGET_MSG(28, 28) = True Then
                        CntFP1.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                    End If
                    CntFP1.cntsubFP_Disp(5)

                    ' The save dialog runs first; the print form opens with type 3 only when
                    ' subPDFFile_Out returns 0, and any other status leaves the message it already
                    ' set.
                    alngRtn = subPDFFile_Out()
                    If alngRtn = 0 Then
                        gintPrintType = 3
                        refFrmRptPrint = New mFrmRptPrint
                        refFrmRptPrint.ShowDialog()
                        refFrmRptPrint = Nothing

                    End If
                Else
                    ' When no zone is selected, the message area is blanked after the check's
                    ' message box.
                    CntFP1.mcntFPstrMsg = ""
                    CntFP1.cntsubFP_Disp(5)

                End If


            Case 8
                If fnc実行条件チェック() = True Then
                    Call subＣＳＶ書出処理()

                Else
                    CntFP1.mcntFPstrMsg = ""
                    CntFP1.cntsubFP_Disp(5)

                End If

            Case 9
                If fnc実行条件チェック() = True Then
                    gintPrintType = 5
                    refFrmRptPrint = New mFrmRptPrint
                    refFrmRptPrint.ShowDialog()
                    refFrmRptPrint = Nothing
                End If

            ' F12 does not require a zone selection and does not re-sort gdtbMain.
            Case 12

                '// "画面プリント実行中です。"    
                CntFP1.mcntFPstrMsg = "画面プリント実行中です。"
                CntFP1.cntsubFP_Disp(5)
                CntFP1.Refresh()

                gintPrintType = 4
                ' Type 4 passes the capture through Bmp; this path disposes both the bitmap and
                ' the print form after the dialog closes, while the other paths only drop the
                ' reference.
                refFrmRptPrint = New mFrmRptPrint()

                refFrmRptPrint.Bmp = GetScreenImage()
                refFrmRptPrint.ShowDialog()
                refFrmRptPrint.Bmp.Dispose()
                refFrmRptPrint.Dispose()
                refFrmRptPrint = Nothing


                '// "画面プリント終了しました。"    
                CntFP1.mcntFPstrMsg = "画面プリント終了しました。"
                CntFP1.cntsubFP_Disp(5)
                CntFP1.Refresh()


        End Select

        e = 0

    End Sub

    '===============================================================================
    '   処理名  : 実行条件チェック
    '
    '   機能    : プレビュー、印刷、ＣＳＶ、終了処理
    '　　　    
    '　　　　
    '
    '   Arg      : None
    '
    '   Return   : True  - 終了
    '              False - 終了以外
    '
    '   備考    : 
    '
    '===============================================================================
    Private Function fnc実行条件チェック() As Boolean
        Dim bolRtn As Boolean
        Dim intCount As Integer
        Dim ix As Integer

        ' Counts selections by summing every lblZone Tag (each 0 or 1); e.g. zones 2 and 7 chosen
        ' give 2. A True result has the side effect of replacing gdtbMain with a sorted copy, so
        ' callers that pass read the table in the new order.
        bolRtn = True
        intCount = 0

        '//     選択対象あるか
        For ix = 1 To 16
            intCount = intCount + CInt(lblZone(ix).Tag)
        Next

        If intCount = 0 Then
            MsgBox("対象が選択されていません。")
            bolRtn = False

        Else
            Call submdtbMan_Sort()
        End If

        Return bolRtn

    End Function

    Private Sub submdtbMan_Sort()

        Dim dtbData As DataTable
        Dim strSortZyu As String
        Dim strSort_S_KOSU As String
        Dim strSort_U_KOSU As String

        '// ランク順のソート条件
        strSortZyu = " T_RANKU DESC , Y_RANKU DESC "

        strSort_S_KOSU = ""
        strSort_U_KOSU = ""

        Select Case gintRbn1_Type
            Case 1
                strSort_S_KOSU = " , U_KOSU DESC , U_URKEI DESC　"
            Case 2
                strSort_S_KOSU = " , U_URKEI DESC , U_KOSU DESC "
            Case 3
                strSort_S_KOSU = " , S_KOSU DESC , S_UKEI DESC "
            Case 4
                strSort_S_KOSU = " , S_UKEI DESC , S_KOSU DESC "
            Case 5
                strSort_S_KOSU = " , Z_KOSU DESC , Z_UKEI DESC "
            Case 6
                strSort_S_KOSU = " , Z_UKEI DESC , Z_KOSU DESC "
            Case 7
                strSort_S_KOSU = " , A_RITU DESC , A_KIN  DESC "
            Case 8
                strSort_S_KOSU = "  , A_KIN  DESC　, A_RITU DESC "
        End Select

        '// 単品数順のソート条件
        Select Case gintRbn3_Type
            Case 1
                strSort_U_KOSU = " , U_KOSU DESC , U_URKEI DESC　"
            Case 2
                strSort_U_KOSU = " , U_URKEI DESC , U_KOSU DESC "
            Case 3
                strSort_U_KOSU = " , S_KOSU DESC , S_UKEI DESC "
            Case 4
                strSort_U_KOSU = " , S_UKEI DESC , S_KOSU DESC "
            Case 5
                strSort_U_KOSU = " , Z_KOSU DESC , Z_UKEI DESC "
            Case 6
                strSort_U_KOSU = " , Z_UKEI DESC , Z_KOSU DESC "
            Case 7
                strSort_U_KOSU = " , A_RITU DESC , A_KIN  DESC "
            Case 8
                strSort_U_KOSU = " , A_KIN  DESC , A_RITU DESC "
        End Select

        Dim dv As DataView = gdtbMain.DefaultView
        ' Clone copies only the schema, so dtbData starts empty and receives the rows in view
        ' order below.
        dtbData = gdtbMain.Clone
        ' Example: gintRbn1_Type 2 and gintRbn3_Type 3 sort by T_RANKU, Y_RANKU, then U_URKEI,
        ' U_KOSU, then S_KOSU, S_UKEI, all descending.
        dv.Sort = strSortZyu & strSort_S_KOSU & strSort_U_KOSU

        For Each drv As DataRowView In dv
            dtbData.ImportRow(drv.Row)
        Next

        ' The old table is emptied before the global is repointed, so any other reference still
        ' holding it, including dv, sees no rows.
        gdtbMain.Clear()
        gdtbMain = dtbData

    End Sub

    '===============================================================================
    '   処理名  : ゾーン件数表示
    '
    '   機能    : ゾーン件数を表示し、選択を解除する
    '　　　    
    '　　　　
    '
    '   Arg      : None
    '
    '   備考    : 
    '
    '===============================================================================
    Private Sub suBZone_Cunt_Disp()

        ' Shows each zone's count as a whole number with no grouping ("#####0", so 0 shows "0" and
        ' 12345 shows "12345") and clears both selection markers; it does not blank the label
        ' text, which Shown does just before calling it.
        For ix As Integer = 1 To 16
            BtnZone(ix).Text = Format(gintZone_Count(ix), "#####0")
            lblZone(ix).Tag = 0
            gblnZone_Flag(ix) = False
        Next

    End Sub

    '===============================================================================
    '   処理名  : ゾーンした時の処理
    '
    '   機能    : ゾーンした時の処理
    '　　　    
    '　　　　
    '
    '   Arg      : None
    '
    '   備考    : 
    '
    '===============================================================================
    Private Sub subZone_Click(sender As Object, e As EventArgs)

        Dim intZone As Integer

        ' Takes the zone number from the clicked button's Tag, which must hold 1 to 16 for the
        ' lblZone lookup; the toggle itself matches subZone_Click_Sub.
        intZone = CInt(CType(sender, Button).Tag)

        If CInt(lblZone(intZone).Tag) = 1 Then
            lblZone(intZone).Text = ""
            lblZone(intZone).Tag = 0
            gblnZone_Flag(intZone) = False
            lblZone(intZone).Refresh()
        Else
            lblZone(intZone).Text = "選択"
            lblZone(intZone).Tag = 1
            gblnZone_Flag(intZone) = True
            lblZone(intZone).Refresh()
        End If

    End Sub


    ''' <summary>
    ''' Each button handler passes its own fixed zone number instead of reading a Tag.
    ''' </summary>
    Private Sub btn01_Click(sender As Object, e As EventArgs) Handles btn01.Click
        Call subZone_Click_Sub(1)

    End Sub

    Private Sub btn02_Click(sender As Object, e As EventArgs) Handles btn02.Click
        Call subZone_Click_Sub(2)

    End Sub

    Private Sub btn03_Click(sender As Object, e As EventArgs) Handles btn03.Click
        Call subZone_Click_Sub(3)

    End Sub

    Private Sub btn04_Click(sender As Object, e As EventArgs) Handles btn04.Click
        Call subZone_Click_Sub(4)

    End Sub

    Private Sub btn05_Click(sender As Object, e As EventArgs) Handles btn05.Click
        Call subZone_Click_Sub(5)

    End Sub

    Private Sub btn06_Click(sender As Object, e As EventArgs) Handles btn06.Click
        Call subZone_Click_Sub(6)

    End Sub

    Private Sub btn07_Click(sender As Object, e As EventArgs) Handles btn07.Click
        Call subZone_Click_Sub(7)

    End Sub

    Private Sub btn08_Click(sender As Object, e As EventArgs) Handles btn08.Click
        Call subZone_Click_Sub(8)

    End Sub

    Private Sub btn09_Click(sender As Object, e As EventArgs) Handles btn09.Click
        Call subZone_Click_Sub(9)

    End Sub

    Private Sub btn10_Click(sender As Object, e As EventArgs) Handles btn10.Click
        Call subZone_Click_Sub(10)

    End Sub

    Private Sub btn11_Click(sender As Object, e As EventArgs) Handles btn11.Click
        Call subZone_Click_Sub(11)

    End Sub

    Private Sub btn12_Click(sender As Object, e As EventArgs) Handles btn12.Click
        Call subZone_Click_Sub(12)

    End Sub

    Private Sub btn13_Click(sender As Object, e As EventArgs) Handles btn13.Click
        Call subZone_Click_Sub(13)

    End Sub

    Private Sub btn14_Click(sender As Object, e As EventArgs) Handles btn14.Click
        Call subZone_Click_Sub(14)

    End Sub

    Private Sub btn15_Click(sender As Object, e As EventArgs) Handles btn15.Click
        Call subZone_Click_Sub(15)

    End Sub

    Private Sub btn16_Click(sender As Object, e As EventArgs) Handles btn16.Click
        Call subZone_Click_Sub(16)

    End Sub

    Private Sub subZone_Click_Sub(intI As Integer)

        '// ラベルコントロール
        If CInt(lblZone(intI).Tag) = 1 Then
            lblZone(intI).Text = ""
            lblZone(intI).Tag = 0
            gblnZone_Flag(intI) = False
            lblZone(intI).Refresh()
        Else
            lblZone(intI).Text = "選択"
            lblZone(intI).Tag = 1
            gblnZone_Flag(intI) = True
            lblZone(intI).Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Returns a bitmap the size of the client area, copied from the screen at the client area's
    ''' screen position, so any window lying over the form at that moment is captured too; the
    ''' caller owns and disposes the bitmap.
    ''' </summary>
    Private Function GetScreenImage() As Bitmap
        '// フォームのクライアント領域のサイズを取得
        Dim frmSize As Size = Me.ClientSize

        ' フォームのクライアント領域の原点をスクリーン座標に変換する
        Dim frmPt As Point = Me.PointToScreen(New Point(0, 0))
        '// Bitmapの作成
        Dim imageBmp As New Bitmap(frmSize.Width, frmSize.Height)

        Dim g As Graphics = Graphics.FromImage(imageBmp)

        Try
            '// 画面をコピーする
            g.CopyFromScreen(frmPt, Point.Empty, frmSize)
        Finally
            ' The Graphics is released in Finally even if the copy throws; the bitmap itself is
            ' returned undisposed.
            If Not (g Is Nothing) Then g.Dispose()
        End Try

        Return imageBmp

    End Function

    Private Sub subＣＳＶ書出処理()
        Dim strRtn As String
        Dim intRtn As Integer

        ' Message 26 is shown before the file dialog; the outcome is read back from
        ' mintCSV_Write_Status: 0 writes the file, 1 and 2 show messages 21 and 22, and any other
        ' value shows 20.
        If gobjCommDB.FncGET_MSG(26, 26) = True Then
            CntFP1.mcntFPstrMsg = gobjCommDB.mstrMsg_1
        End If

        ' The title and file name both strip full-width and half-width spaces from gHeaderTitle;
        ' e.g. a header "売上 分析" gives the title "売上分析ＣＳＶ書出し" and the name "売上分析_" plus gstrPGMID
        ' plus ".csv".
        CntFP1.cntsubFP_Disp(5)

        '// 　フォルダーとファイル名
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＣＳＶ書出し"

        '// 　Form_Load時フォルダー設定
        If gintIniCSV_WRITE_Last = 1 Then
            ' A setting of 1 starts the dialog in the last folder used; any other value uses the
            ' configured default folder.
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If
        '// 　メイン画面設定
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".csv"

        '// 　フィルター
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"

        ' Runs the file dialog with the fields set above and leaves the chosen name and a status
        ' code on gobjCommDB.
        gobjCommDB.pfcCSV_Write_Main()

        strRtn = gobjCommDB.mstrCSV_Write_File_Name
        intRtn = gobjCommDB.mintCSV_Write_Status
        If intRtn = 0 Then

            ' Heading lines are written before any data; if either step fails the data step is
            ' skipped and the last-folder setting is left unchanged.
            If fncCSV_Write_Head() = True Then

                If fncCSV_Write_Item() = True Then

                    If gobjCommDB.FncGET_MSG(27, 27) = True Then
                        CntFP1.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                    End If

                    ' Only a fully successful write stores the folder in
                    ' gstrIniCSV_WRITE_PATHLast, which the next export reads when the last-folder
                    ' setting is 1.
                    CntFP1.cntsubFP_Disp(5)

                    '// ワーク変数へ書き込み
                    gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path
                End If
            End If

        ElseIf intRtn = 1 Then
            '// 新規作成のエラーの時処理
            If gobjCommDB.FncGET_MSG(21, 21) = True Then
                CntFP1.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            CntFP1.cntsubFP_Disp(5)

        ElseIf intRtn = 2 Then
            '// 上書きのエラーの時処理
            If gobjCommDB.FncGET_MSG(22, 22) = True Then
                CntFP1.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            CntFP1.cntsubFP_Disp(5)

        Else
            '//"処理がキャンセルされました。"                    
            If gobjCommDB.FncGET_MSG(20, 20) = True Then
                CntFP1.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            CntFP1.cntsubFP_Disp(5)
        End If

    End Sub

    '===============================================================================
    '   処理名  : CSV書出主処理
    '
    '   機能    : 項目のＣＳＶ書出処理を行う
    '
    '   Arg     : None(Formの変数で取得)
    '
    '   Return  : True  - 正常終了
    '             False - 異常終了
    '
    '   解説    :
    '
    '   備考    :   本ソース内でPROTECTED or PRIVATE で定義
    '===============================================================================
    Private Function fncCSV_Write_Head() As Boolean
        Dim bolRtn As Boolean
        Dim strCSVString As String

        ' The first line is the header title with spaces removed plus the program ID in
        ' parentheses, ending in CRLF; this first write passes False, where every later write for
        ' the file passes True.
        strCSVString = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(" & gstrPGMID & ")" & vbCrLf

        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, strCSVString) = True Then
            If fncCSV_Write_Title() = True Then
                bolRtn = True
            Else
                bolRtn = False  '// ERR
            End If
        Else    '//"処理がキャンセルされました。"
            ' On failure message 20 is shown in a message box, and False stops the caller before
            ' any data row.
            If gobjCommDB.FncGET_MSG(20, 20) = True Then
                MsgBox(gobjCommDB.mstrMsg_1)
            End If
            bolRtn = False  '// ERR
        End If

        Return bolRtn  '//
    End Function
    '===============================================================================
    '   処理名  : CSV書出主処理
    '
    '   機能    : 項目のＣＳＶ書出処理を行う
    '
    '   Arg     : None(Formの変数で取得)
    '
    '   Return  : True  - 正常終了
    '             False - 異常終了
    '
    '   解説    :
    '
    '   備考    :   本ソース内でPROTECTED or PRIVATE で定義
    '===============================================================================
    Private Function fncCSV_Write_Title() As Boolean
        Dim bolRtn As Boolean
        Dim strCSVString As String

        strCSVString = ""

        ' Builds the heading line from entry 1 of gudt帳票ヘッダー項目Data: thirteen names, the first two
        ' followed by gstrNameT and gstrNameY in parentheses, each name followed by a comma, so
        ' the line ends with a trailing comma like the data rows.
        With gudt帳票ヘッダー項目Data(1)
            strCSVString = strCSVString & .mstrHeaderNm1 & "(" & gstrNameT & "),"
            strCSVString = strCSVString & .mstrHeaderNm2 & "(" & gstrNameY & "),"
            strCSVString = strCSVString & .mstrHeaderNm3 & ","
            strCSVString = strCSVString & .mstrHeaderNm4 & ","
            strCSVString = strCSVString & .mstrHeaderNm5 & ","
            strCSVString = strCSVString & .mstrHeaderNm6 & ","
            strCSVString = strCSVString & .mstrHeaderNm7 & ","
            strCSVString = strCSVString & .mstrHeaderNm8 & ","
            strCSVString = strCSVString & .mstrHeaderNm9 & ","
            strCSVString = strCSVString & .mstrHeaderNm10 & ","
            strCSVString = strCSVString & .mstrHeaderNm11 & ","
            strCSVString = strCSVString & .mstrHeaderNm12 & ","
            strCSVString = strCSVString & .mstrHeaderNm13 & ","
        End With

        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strCSVString) = True Then

            bolRtn = True
        Else    '//"処理がキャンセルされました。"
            If gobjCommDB.FncGET_MSG(20, 20) = True Then
                MsgBox(gobjCommDB.mstrMsg_1)
            End If
            bolRtn = False  '// ERR
        End If
        Return bolRtn  '//
    End Function
    '===============================================================================
    '   処理名  : CSV書出し処理
    '
    '   機能    : 該当項目のＣＳＶ書出処理を行う
    '
    '   Arg     : None(Public) 
    '
    '   Return  : True  - 正常終了
    '             False - 異常終了
    '
    '   解説    :
    '   備考
    '
    '   更新    : 
    '===============================================================================
    Private Function fncCSV_Write_Item() As Boolean

        Dim bolRtn As Boolean       '//
        Dim intMaxRow As Integer    '//
        Dim intCount As Integer     '//
        Dim dtrPrint As DataRow
        Dim strCSVString As String
        Dim frmW As Frmプリント範囲.mFrmプリント範囲

        ' Walks gdtbMain in its current order, which fnc実行条件チェック has just sorted, and writes one
        ' line for each row whose ZONE is a selected zone.
        intMaxRow = gdtbMain.Rows.Count
        intCount = 0

        frmW = gFrmプリント範囲

        ' Progress runs from 0 to row count minus 1; with an empty table the maximum becomes -1,
        ' the loop does not run, and True is returned with no data lines.
        CntFP1.mcntFPintPbar(0) = intMaxRow - 1

        CntFP1.mcntFPintPbar(1) = 0

        bolRtn = True

        For intCount = 0 To intMaxRow - 1

            CntFP1.mcntFPintPbar(1) = intCount
            CntFP1.cntsubFP_Disp(6)                ' 処理件数の表示

            dtrPrint = gdtbMain.Rows(intCount)

            ' ZONE is converted with CInt and used directly as an index into gblnZone_Flag, so
            ' every row's ZONE must lie within that array's bounds.
            If gblnZone_Flag(CInt(dtrPrint("ZONE"))) = True Then

                strCSVString = ""
                ' Thirteen values per line match the thirteen headings; e.g. T_RANKU 3 and Y_RANKU
                ' 0 begin the line with "A,z,".
                strCSVString = strCSVString & FncRANK_Nmae(1, CInt(dtrPrint("T_RANKU"))) & ","
                strCSVString = strCSVString & FncRANK_Nmae(2, CInt(dtrPrint("Y_RANKU"))) & ","
                ' The text columns are quoted, with their quote marks doubled, so that a comma or a
                ' quote mark in a name stays inside its column.
                strCSVString = strCSVString & """" & CStr(dtrPrint("HINBAN")).Replace("""", """""") & ""","
                strCSVString = strCSVString & """" & CStr(dtrPrint("NAME")).Replace("""", """""") & ""","
                strCSVString = strCSVString & """" & CStr(dtrPrint("MNAME")).Replace("""", """""") & ""","
                ' Numbers are written without grouping separators; counts and amounts go through
                ' CInt (Z_UKEI through CLng), so a value beyond that type's range raises an
                ' overflow.
                strCSVString = strCSVString & Format(CInt(dtrPrint("S_KOSU")), "#0") & ","
                strCSVString = strCSVString & Format(CInt(dtrPrint("S_UKEI")), "#0") & ","
                strCSVString = strCSVString & Format(CInt(dtrPrint("U_KOSU")), "#0") & ","
                strCSVString = strCSVString & Format(CInt(dtrPrint("U_URKEI")), "###0") & ","
                ' A_RITU keeps two decimals: 12.5 becomes "12.50" and 0.5 becomes "0.50".
                strCSVString = strCSVString & Format(CDec(dtrPrint("A_RITU")), "###0.00") & ","
                strCSVString = strCSVString & Format(CInt(dtrPrint("A_KIN")), "#0") & ","
                strCSVString = strCSVString & Format(CInt(dtrPrint("Z_KOSU")), "#0") & ","
                strCSVString = strCSVString & Format(CLng(dtrPrint("Z_UKEI")), "#0") & ","

                ' The first failed write shows message 20, returns False and stops at that row.
                If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strCSVString) = False Then

                    If gobjCommDB.FncGET_MSG(20, 20) = True Then
                        MsgBox(gobjCommDB.mstrMsg_1)
                    End If
                    bolRtn = False
                    Exit For
                End If

            End If

        Next intCount

        frmW = Nothing

        Return bolRtn  '//

    End Function


    ''' <summary>
    ''' Maps a rank 0 to 3 to a letter, upper case for type 1 (used for T_RANKU) and lower case for
    ''' any other type; 3 gives A or a, 0 gives Z or z, and a rank outside 0 to 3 gives an empty
    ''' string.
    ''' </summary>
    Private Function FncRANK_Nmae(intType As Integer, intRanku As Integer) As String
        Dim strName As String

        strName = ""
        '  Z -> A -> B -> C
        If intType = 1 Then
            Select Case intRanku
                Case 3
                    strName = "A"
                Case 2
                    strName = "B"
                Case 1
                    strName = "C"
                Case 0
                    strName = "Z"
            End Select
        Else
            '　z -> a -> b -> c
            Select Case intRanku
                Case 3
                    strName = "a"
                Case 2
                    strName = "b"
                Case 1
                    strName = "c"
                Case 0
                    strName = "z"
            End Select

        End If

        FncRANK_Nmae = strName

    End Function

    Private Function subPDFFile_Out() As Integer
        Dim strRtn As String
        Dim intRtn As Integer

        '//==========================================================
        '//   ＰＤＦ書き込みルーチン初期処理
        '//==========================================================

        '//　フォルダーとファイル名
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"
        ' Reuses gobjCommDB's CSV dialog fields for the PDF file; unlike the CSV path, the folder
        ' always starts at gstrIniPDF_PATH and the chosen folder is not stored for next time.
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH

        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"

        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"

        gobjCommDB.pfcCSV_Write_Main()

        strRtn = gobjCommDB.mstrCSV_Write_File_Name
        intRtn = gobjCommDB.mintCSV_Write_Status
        ' Statuses 0, 1, 2 and any other value show messages 29, 22, 23 and 20; the new-file error
        ' here uses 22 where the CSV path uses 21.
        If intRtn = 0 Then          'OK

            '// "ＰＤＦ書込み"
            If gobjCommDB.FncGET_MSG(29, 29) = True Then
                CntFP1.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            CntFP1.cntsubFP_Disp(5)

        ElseIf intRtn = 1 Then      '// 新規作成のエラーの時処理
            If gobjCommDB.FncGET_MSG(22, 22) = True Then
                CntFP1.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            CntFP1.cntsubFP_Disp(5)

        ElseIf intRtn = 2 Then      '// 上書きのエラーの時処理
            '//"PDFファイルが開かれています。ファイルを閉じて再度印刷してください。"
            If gobjCommDB.FncGET_MSG(23, 23) = True Then
                CntFP1.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            CntFP1.cntsubFP_Disp(5)

        Else
            '//"処理がキャンセルされました。"                    
            If gobjCommDB.FncGET_MSG(20, 20) = True Then
                CntFP1.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            CntFP1.cntsubFP_Disp(5)
        End If

        ' The raw status is returned; the F7 handler opens the print form only for 0.
        Return intRtn

    End Function

End Class
