' Stand-in for the maker's range form (Frmプリント範囲.mFrmプリント範囲): the criteria screen that
' a program fills from its definitions and drives through the events below.
Namespace Frmプリント範囲

    Public Class mFrmプリント範囲
        Inherits Form

        Public Event Frmプリント範囲_ShownGo()
        Public Event Frmプリント範囲_Disp_New_Go()
        Public Event Frmプリント範囲_Out(ByVal e As Integer)
        Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
        Public Event Frmプリント範囲_Lost(ByVal e As Integer)
        Public Event Frmプリント範囲_Got(ByVal e As Integer)
        Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)

        Public gudt項目Data() As 項目Data
        Public gudtチェックボックス項目Data() As ボックス項目Data
        Public gudtラジオボックス項目Data() As ボックス項目Data
        Public gudtCommandData() As CommandData
        Public mstr画面定義_File As String = ""
        Public gobjCommDB As NnsCommDB.clsCommDB
        Public mcnnMate As Npgsql.NpgsqlConnection
        Public glngIni担当者 As Long
        Public mblnERR_On As Boolean
        Public mblnChk_Cancel As Boolean
        Public Fkey(24) As Boolean

        Public WithEvents CntHP As New cntHaedPanel86.cntHeadPanel86
        Public WithEvents CntFP As New cntFkeyPanel86.cntFkeyPanel86

        Public txt店舗From, txt店舗To, txt年月From, txt年月To, txt日付From, txt日付To, txt大分類From, txt大分類To,
               txt分類From, txt分類To, txt部門From, txt部門To, txt仕入先From, txt仕入先To, txtメーカーFrom, txtメーカーTo,
               txt商品From, txt商品To, txt得意先From, txt得意先To, txt担当者From, txt担当者To, txtクラスFrom, txtクラスTo,
               txt委託From, txt委託To, txtレポートFrom, txtレポートTo, txtレジFrom, txtレジTo, txt品番From, txt品番To,
               txtカラーFrom, txtカラーTo, txtサイズFrom, txtサイズTo, txt季節From, txt季節To, txt年月日From, txt年月日To As New NnsTextBox.NnsTextBox
        Public rbn1_1, rbn1_2, rbn1_3, rbn1_4, rbn1_5, rbn1_6, rbn1_7, rbn1_8,
               rbn2_1, rbn2_2, rbn2_3, rbn2_4, rbn2_5, rbn2_6, rbn2_7, rbn2_8,
               rbn3_1, rbn3_2, rbn3_3, rbn3_4, rbn3_5, rbn3_6, rbn3_7, rbn3_8 As New RadioButton

        ''' <summary>The From and To boxes of slots 1-23, by slot.</summary>
        Protected txtFrom(23), txtTo(23) As NnsTextBox.NnsTextBox
        Protected rbn(3, 8) As RadioButton
        ''' <summary>The check boxes of check groups 1-2, by group and item.</summary>
        Protected chk(2, 8) As CheckBox

        ''' <summary>The slots of the free selections 1-5 (店舗, 部門, 仕入先, メーカー, 季節).</summary>
        Private ReadOnly mint自由Slot() As Integer = {0, 1, 6, 7, 8, 19}
        Private ReadOnly mtxt順序 As New List(Of NnsTextBox.NnsTextBox)   'Tab/Enter順
        Private mblnSet As Boolean                                      '初期値設定中
        Private mint入力Slot As Integer                                 '最後に入った項目
        Private mbln入力To As Boolean

        Public Sub New()
            txtFrom = {Nothing, txt店舗From, txt年月From, txt日付From, txt大分類From, txt分類From, txt部門From, txt仕入先From,
                       txtメーカーFrom, txt商品From, txt得意先From, txt担当者From, txtクラスFrom, txt委託From, txtレポートFrom,
                       txtレジFrom, txt品番From, txtカラーFrom, txtサイズFrom, txt季節From, txt年月日From,
                       New NnsTextBox.NnsTextBox, New NnsTextBox.NnsTextBox, New NnsTextBox.NnsTextBox}
            txtTo = {Nothing, txt店舗To, txt年月To, txt日付To, txt大分類To, txt分類To, txt部門To, txt仕入先To,
                     txtメーカーTo, txt商品To, txt得意先To, txt担当者To, txtクラスTo, txt委託To, txtレポートTo,
                     txtレジTo, txt品番To, txtカラーTo, txtサイズTo, txt季節To, txt年月日To,
                     New NnsTextBox.NnsTextBox, New NnsTextBox.NnsTextBox, New NnsTextBox.NnsTextBox}
            Dim rbnAll() As RadioButton = {rbn1_1, rbn1_2, rbn1_3, rbn1_4, rbn1_5, rbn1_6, rbn1_7, rbn1_8,
                                           rbn2_1, rbn2_2, rbn2_3, rbn2_4, rbn2_5, rbn2_6, rbn2_7, rbn2_8,
                                           rbn3_1, rbn3_2, rbn3_3, rbn3_4, rbn3_5, rbn3_6, rbn3_7, rbn3_8}
            For i As Integer = 0 To 23
                rbn(i \ 8 + 1, i Mod 8 + 1) = rbnAll(i)
            Next
            For i As Integer = 1 To 2
                For j As Integer = 1 To 8
                    chk(i, j) = New CheckBox
                Next
            Next
            KeyPreview = True
            FormBorderStyle = FormBorderStyle.Fixed3D
            ControlBox = False
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(1016, 730)
            BackColor = Color.FromArgb(224, 224, 224)
            CntHP.SetBounds(0, 0, 1016, 80)
            CntFP.SetBounds(0, 630, 1016, 99)
            Controls.Add(CntHP)
            Controls.Add(CntFP)
        End Sub

        ''' <summary>Copies Fkey to the key panel and shows it.</summary>
        Public Sub subFkey_Function()
            For i As Integer = 1 To 24
                CntFP.mcntFPintF_FUNC(i) = Fkey(i)
            Next
            CntFP.cntsubFP_Disp(1)
        End Sub

        ''' <summary>Raises Out for every enabled key; F3 (中止) and Shift+F1 (担当者) are also handled here.</summary>
        Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
            '入力中の項目もチェック（エラー時 mblnERR_On、フォーカスを戻す）
            If mint入力Slot > 0 AndAlso Not fnc自由(mint入力Slot) AndAlso Not fnc入力チェック(mint入力Slot, mbln入力To) Then
                If mbln入力To Then txtTo(mint入力Slot).Focus() Else txtFrom(mint入力Slot).Focus()
            End If
            RaiseEvent Frmプリント範囲_Out(e)
            Select Case e
                Case 3
                    sub中止()
                Case 13
                    sub担当者入力()
            End Select
            subフォーカス復帰()
        End Sub

        ''' <summary>
        ''' Gives the keyboard back to the active box after a dialog opened from here has closed
        ''' (under Mono the keys otherwise stay with the closed dialog).
        ''' </summary>
        Private Sub subフォーカス復帰()
            If Visible AndAlso ActiveControl IsNot Nothing Then ActiveControl.Focus()
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyCode >= Keys.F1 AndAlso e.KeyCode <= Keys.F12 Then
                CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1 + If(e.Shift, 12, 0))
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            glngIni担当者 = CLng(Val(gobjCommDB.Xml初期設定.Xml担当者))
            sub画面作成()
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>Closes even when a box is in error (Close validates the boxes).</summary>
        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            e.Cancel = False
            MyBase.OnFormClosing(e)
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            RaiseEvent Frmプリント範囲_ShownGo()
            RaiseEvent Frmプリント範囲_Disp_New_Go()
        End Sub

#Region "画面作成"
        ''' <summary>
        ''' Builds the inputs of the shown items (caption, From, "～" and To, note), the radio and
        ''' check groups from the definitions, and fills them with the initial values.
        ''' </summary>
        Private Sub sub画面作成()
            Dim lstSlot As New List(Of Integer)
            For intSlot As Integer = 1 To 23
                With gudt項目Data(intSlot)
                    txtFrom(intSlot).MaxByte = fncMaxByte(intSlot)
                    txtTo(intSlot).MaxByte = fncMaxByte(intSlot)
                    If .mintFlag = 0 Then Continue For
                    lstSlot.Add(intSlot)

                    '項目名
                    Dim lbl As New Label
                    lbl.AutoSize = True
                    lbl.Text = .mstrName.Trim
                    Controls.Add(lbl)
                    lbl.Location = New Point(.mintPosX - 4 - lbl.PreferredWidth, .mintPosY + 3)
                    'From
                    Dim intWidth As Integer = If(fnc自由(intSlot), 110, Math.Max(3, txtFrom(intSlot).MaxByte) * 8 + 10)
                    txtFrom(intSlot).SetBounds(.mintPosX, .mintPosY, intWidth, 22)
                    txtFrom(intSlot).ReadOnly = fnc自由(intSlot)
                    subTxt設定(txtFrom(intSlot), intSlot, False)
                    Dim intRight As Integer = txtFrom(intSlot).Right
                    'To
                    If .mintToTxtFlag = 1 AndAlso Not fnc自由(intSlot) Then
                        Dim lblKara As New Label With {.AutoSize = True, .Text = "～"}
                        Controls.Add(lblKara)
                        lblKara.Location = New Point(intRight + 4, .mintPosY + 3)
                        txtTo(intSlot).SetBounds(lblKara.Left + lblKara.PreferredWidth + 4, .mintPosY, intWidth, 22)
                        subTxt設定(txtTo(intSlot), intSlot, True)
                        intRight = txtTo(intSlot).Right
                    End If
                    '注記
                    If .mintNoteFlag = 1 Then
                        Dim lblNote As New Label
                        lblNote.AutoSize = True
                        lblNote.Text = .mstrNoteContents.Trim
                        lblNote.Font = New Font(Font.FontFamily, 8)
                        Controls.Add(lblNote)
                        lblNote.Location = New Point(intRight + 8, .mintPosY + 5)
                    End If
                End With
            Next

            'Tab/Enter順（mintIndex順）
            lstSlot.Sort(Function(a, b) gudt項目Data(a).mintIndex.CompareTo(gudt項目Data(b).mintIndex))
            For Each intSlot As Integer In lstSlot
                mtxt順序.Add(txtFrom(intSlot))
                If Controls.Contains(txtTo(intSlot)) Then mtxt順序.Add(txtTo(intSlot))
            Next
            For i As Integer = 0 To mtxt順序.Count - 1
                mtxt順序(i).TabIndex = i
            Next

            'ラジオ・チェック
            For intG As Integer = 1 To 3
                subGroup作成(gudtラジオボックス項目Data(intG), intG, rbn)
            Next
            For intG As Integer = 1 To 2
                subGroup作成(gudtチェックボックス項目Data(intG), intG, chk)
            Next

            sub初期値設定()
        End Sub

        ''' <summary>Adds a box to the form with its events for slot intSlot.</summary>
        Private Sub subTxt設定(ByVal txt As NnsTextBox.NnsTextBox, ByVal intSlot As Integer, ByVal blnTo As Boolean)
            Controls.Add(txt)
            AddHandler txt.Enter, Sub(s, e) subTxt_Got(txt, intSlot, blnTo)
            AddHandler txt.Validating, Sub(s, e) subTxt_Lost(intSlot, blnTo, e)
            AddHandler txt.KeyDown, Sub(s, e) subTxt_KeyDown(txt, intSlot, blnTo, e)
            AddHandler txt.TextChanged, Sub(s, e) If Not mblnSet Then RaiseEvent Frmプリント範囲_Txtchg(intSlot)
        End Sub

        ''' <summary>Builds one radio or check group: its GroupBox and the items of the definition.</summary>
        Private Sub subGroup作成(ByVal udt As ボックス項目Data, ByVal intG As Integer, ByVal objItem(,) As ButtonBase)
            Dim gbx As New GroupBox With {.Text = udt.mstrGbxNm.Trim, .Visible = udt.mintFlag <> 0, .TabIndex = Controls.Count}
            gbx.SetBounds(udt.mintLocationX, udt.mintLocationY, udt.mintSizeWidth, udt.mintSizeHeight)
            Controls.Add(gbx)
            For intN As Integer = 1 To 8
                Dim objBtn As ButtonBase = objItem(intG, intN)
                Dim n As Integer = intN
                objBtn.Text = fncBox項目(udt, "mstrchkNm" & n)
                objBtn.AutoSize = True
                objBtn.Location = New Point(fncBox項目(udt, "mintchkNm" & n & "_X"), fncBox項目(udt, "mintchkNm" & n & "_Y"))
                objBtn.Visible = fncBox項目(udt, "mblnchkNm" & n & "Flag")
                gbx.Controls.Add(objBtn)
                If TypeOf objBtn Is RadioButton Then
                    AddHandler DirectCast(objBtn, RadioButton).CheckedChanged, Sub(s, e) subRbn_Chg(intG, n)
                Else
                    AddHandler DirectCast(objBtn, CheckBox).CheckedChanged, Sub(s, e) subChk_Chg(intG, n)
                End If
            Next
        End Sub

        ''' <summary>Reads one field of a group definition by name (mstrchkNm1, mintchkNm1_X, ...).</summary>
        Private Function fncBox項目(ByVal udt As ボックス項目Data, ByVal strField As String) As Object
            Return GetType(ボックス項目Data).GetField(strField).GetValue(udt)
        End Function

        ''' <summary>Every input, radio and check back to its initial value of the definitions.</summary>
        Private Sub sub初期値設定()
            mblnSet = True
            For intSlot As Integer = 1 To 23
                txtFrom(intSlot).Text = fnc初期値(intSlot, False)
                txtTo(intSlot).Text = fnc初期値(intSlot, True)
                If fnc自由(intSlot) Then sub自由選択表示(intSlot)
            Next
            For intG As Integer = 1 To 3
                For intN As Integer = 1 To 8
                    rbn(intG, intN).Checked = fncBox項目(gudtラジオボックス項目Data(intG), "mblnchkNm" & intN & "_Chk")
                    If intG <= 2 Then chk(intG, intN).Checked = fncBox項目(gudtチェックボックス項目Data(intG), "mblnchkNm" & intN & "_Chk")
                Next
            Next
            mblnSet = False
        End Sub

        ''' <summary>
        ''' The initial text of a box: mstrInitFrom/To for 品番, else mlngInitFrom/To; a date item
        ''' whose initial value is 0 (or not a date) starts at the system date.
        ''' </summary>
        Private Function fnc初期値(ByVal intSlot As Integer, ByVal blnTo As Boolean) As String
            With gudt項目Data(intSlot)
                If intSlot = 16 Then Return If(blnTo, .mstrInitTo, .mstrInitFrom).Trim
                Dim strInit As String = CStr(If(blnTo, .mlngInitTo, .mlngInitFrom))
                If .mintNoteFlag = 2 Then
                    If Not fnc日付(intSlot, strInit) Then
                        strInit = CStr(If(intSlot = 2, gobjCommDB.mintSYSDATE \ 100, gobjCommDB.mintSYSDATE))
                    End If
                    Return fnc日付表示(intSlot, strInit)
                End If
                Return strInit
            End With
        End Function

        ''' <summary>The byte limit of a box; date items take their slashed form (yyyy/MM/dd, yyyy/MM).</summary>
        Private Function fncMaxByte(ByVal intSlot As Integer) As Integer
            With gudt項目Data(intSlot)
                If .mintNoteFlag = 2 Then Return Math.Max(.mintNnsMaxByte, If(intSlot = 2, 7, 10))
                Return .mintNnsMaxByte
            End With
        End Function
#End Region

#Region "入力イベント・チェック"
        Private Sub subTxt_Got(ByVal txt As NnsTextBox.NnsTextBox, ByVal intSlot As Integer, ByVal blnTo As Boolean)
            mint入力Slot = intSlot
            mbln入力To = blnTo
            If fnc自由(intSlot) Then
                RaiseEvent Frmプリント範囲_Got(100 + Array.IndexOf(mint自由Slot, intSlot))
            Else
                txt.SelectAll()
                RaiseEvent Frmプリント範囲_Got(intSlot)
            End If
        End Sub

        Private Sub subTxt_Lost(ByVal intSlot As Integer, ByVal blnTo As Boolean, ByVal e As System.ComponentModel.CancelEventArgs)
            If mblnChk_Cancel Then Exit Sub
            'エラー時はフォーカスを移さない
            e.Cancel = Not fnc自由(intSlot) AndAlso Not fnc入力チェック(intSlot, blnTo)
            RaiseEvent Frmプリント範囲_Lost(intSlot)
        End Sub

        Private Sub subTxt_KeyDown(ByVal txt As NnsTextBox.NnsTextBox, ByVal intSlot As Integer, ByVal blnTo As Boolean, ByVal e As KeyEventArgs)
            If e.KeyCode <> Keys.Enter Then Exit Sub
            e.SuppressKeyPress = True
            RaiseEvent Frmプリント範囲_TxtIn(intSlot)
            If fnc自由(intSlot) OrElse fnc入力チェック(intSlot, blnTo) Then
                '次の入力へ
                mtxt順序((mtxt順序.IndexOf(txt) + 1) Mod mtxt順序.Count).Focus()
            End If
        End Sub

        ''' <summary>
        ''' Checks the From (blnTo False) or To box of slot intSlot: not empty, a number (text only for
        ''' 品番, slot 16), not over the maximum (mlngInitTo), a real date for date items (年月 yyyymm,
        ''' else yyyymmdd; slashes allowed), From not greater than To. A good entry clears
        ''' mblnERR_On and the message (and shows a date with slashes); a bad one sets mblnERR_On and
        ''' shows the guidance mstrMemo1 in the message line. Returns True when good.
        ''' </summary>
        Public Function fnc入力チェック(ByVal intSlot As Integer, ByVal blnTo As Boolean) As Boolean
            Dim blnOK As Boolean = fnc値チェック(intSlot, blnTo)
            mblnERR_On = Not blnOK
            CntFP.mcntFPstrMsg = If(blnOK, "", gudt項目Data(intSlot).mstrMemo1.Trim)
            CntFP.cntsubFP_Disp(5)
            Return blnOK
        End Function

        Private Function fnc値チェック(ByVal intSlot As Integer, ByVal blnTo As Boolean) As Boolean
            Dim txt As NnsTextBox.NnsTextBox = If(blnTo, txtTo(intSlot), txtFrom(intSlot))
            With gudt項目Data(intSlot)
                If intSlot = 16 Then
                    '品番：文字・空白可、From≦To のみ
                    Return .mintToTxtFlag <> 1 OrElse txtFrom(16).Text.Trim = "" OrElse
                           String.CompareOrdinal(txtFrom(16).Text, txtTo(16).Text) <= 0
                End If
                Dim strValue As String = fnc数字(intSlot, txt.Text)
                If strValue = "" OrElse strValue.Length > 18 OrElse CDec(strValue) > .mlngInitTo Then Return False
                If .mintNoteFlag = 2 Then
                    If Not fnc日付(intSlot, strValue) Then Return False
                    txt.Text = fnc日付表示(intSlot, strValue)
                End If
                If .mintToTxtFlag = 1 Then
                    Dim strFrom As String = fnc数字(intSlot, txtFrom(intSlot).Text)
                    Dim strTo As String = fnc数字(intSlot, txtTo(intSlot).Text)
                    If strFrom <> "" AndAlso strTo <> "" AndAlso strFrom.Length <= 18 AndAlso strTo.Length <= 18 AndAlso
                       CDec(strFrom) > CDec(strTo) Then Return False
                End If
            End With
            Return True
        End Function

        ''' <summary>The digits of a box (slashes removed for date items); "" when empty or not a number.</summary>
        Private Function fnc数字(ByVal intSlot As Integer, ByVal strText As String) As String
            strText = strText.Trim
            If gudt項目Data(intSlot).mintNoteFlag = 2 Then strText = strText.Replace("/", "")
            If strText Like "*[!0-9]*" Then Return ""
            Return strText
        End Function

        ''' <summary>True when strDigits is a date: yyyymm for 年月 (slot 2), else yyyymmdd.</summary>
        Private Function fnc日付(ByVal intSlot As Integer, ByVal strDigits As String) As Boolean
            Dim dtm As Date
            Return Date.TryParseExact(strDigits, If(intSlot = 2, "yyyyMM", "yyyyMMdd"),
                                      Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtm)
        End Function

        ''' <summary>A date of digits with slashes: yyyy/MM for 年月 (slot 2), else yyyy/MM/dd.</summary>
        Private Function fnc日付表示(ByVal intSlot As Integer, ByVal strDigits As String) As String
            If intSlot = 2 Then Return strDigits.Substring(0, 4) & "/" & strDigits.Substring(4, 2)
            Return strDigits.Substring(0, 4) & "/" & strDigits.Substring(4, 2) & "/" & strDigits.Substring(6, 2)
        End Function

        Private Sub subRbn_Chg(ByVal intG As Integer, ByVal intN As Integer)
            If mblnSet OrElse Not rbn(intG, intN).Checked Then Exit Sub
            Select Case intG
                Case 1
                    RaiseEvent Frmプリント範囲_Rbn1Chg(intN)
                Case 2
                    RaiseEvent Frmプリント範囲_Rbn2Chg(intN)
                Case 3
                    RaiseEvent Frmプリント範囲_Rbn3Chg(intN)
            End Select
        End Sub

        Private Sub subChk_Chg(ByVal intG As Integer, ByVal intN As Integer)
            If mblnSet Then Exit Sub
            If intG = 1 Then
                RaiseEvent Frmプリント範囲_Chk1Chg(intN)
            Else
                RaiseEvent Frmプリント範囲_Chk2chg(intN)
            End If
        End Sub
#End Region

#Region "ファンクション"
        ''' <summary>F3 中止: inputs, radios and checks back to the definitions, error and message cleared.</summary>
        Private Sub sub中止()
            sub初期値設定()
            mblnERR_On = False
            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)
            RaiseEvent Frmプリント範囲_Disp_New_Go()
        End Sub

        ''' <summary>Shift+F1 担当者: asks for the operator code (up to five digits).</summary>
        Private Sub sub担当者入力()
            Dim strCd As String = InputBox("担当者コードを入力してください。（５桁以内）", "担当者", Format(glngIni担当者, "00000")).Trim
            If strCd = "" OrElse strCd.Length > 5 OrElse strCd Like "*[!0-9]*" Then Exit Sub
            sub担当者設定(CLng(strCd))
        End Sub

        ''' <summary>Keeps the operator code in glngIni担当者 and shows it in the header.</summary>
        Public Sub sub担当者設定(ByVal lng担当者 As Long)
            glngIni担当者 = lng担当者
            CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
            CntHP.mcntHP_Disp()
        End Sub
#End Region

#Region "自由選択"
        Public Sub Sub店舗自由選択()
            sub自由選択(1)
        End Sub

        Public Sub Sub部門自由選択()
            sub自由選択(6)
        End Sub

        Public Sub Subメーカー自由選択()
            sub自由選択(8)
        End Sub

        Public Sub Sub季節自由選択()
            sub自由選択(19)
        End Sub

        ''' <summary>Opens the list of slot intSlot and shows its state in the box.</summary>
        Private Sub sub自由選択(ByVal intSlot As Integer)
            fnc自由選択Form(intSlot).sub選択(mcnnMate, CInt(gobjCommDB.Xml初期設定.Xml会社))
            subフォーカス復帰()
            If fnc自由(intSlot) Then sub自由選択表示(intSlot)
        End Sub

        ''' <summary>True when slot intSlot is a free-selection item (flag 10 or 11).</summary>
        Private Function fnc自由(ByVal intSlot As Integer) As Boolean
            Return (gudt項目Data(intSlot).mintFlag = 10 OrElse gudt項目Data(intSlot).mintFlag = 11) AndAlso
                   Array.IndexOf(mint自由Slot, intSlot) > 0
        End Function

        Private Function fnc自由選択Form(ByVal intSlot As Integer) As Frm自由選択
            Select Case intSlot
                Case 1
                    Return gFrm店舗選択
                Case 6
                    Return gFrm部門選択
                Case 7
                    Return gFrm仕入選択
                Case 8
                    Return gFrmメーカー選択
                Case Else
                    Return gFrm季節選択
            End Select
        End Function

        ''' <summary>"全て" when every code is ticked (or the list is not opened yet), else "選択あり(n)".</summary>
        Private Sub sub自由選択表示(ByVal intSlot As Integer)
            Dim frm As Frm自由選択 = fnc自由選択Form(intSlot)
            Dim intSel As Integer = frm.mudtSET.Count(Function(udt) udt.blnSEL)
            txtFrom(intSlot).Text = If(intSel = frm.mintMax, "全て", "選択あり(" & intSel & ")")
        End Sub

        Public gFrm店舗選択 As New Frm店舗選択
        Public gFrm部門選択 As New Frm部門選択
        Public gFrm仕入選択 As New Frm仕入選択
        Public gFrmメーカー選択 As New Frmメーカー選択
        Public gFrm季節選択 As New Frm季節選択
#End Region
    End Class
End Namespace
