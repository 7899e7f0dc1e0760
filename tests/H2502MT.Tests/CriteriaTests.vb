''' <summary>The criteria screen: entry, free selection, F3 中止, Shift+F1 担当者, Shift+F5 設定 and validation.</summary>
Public Class CriteriaTests

    ''' <summary>
    ''' Collects the HINBAN of every row of gdtbMain and sorts them, so the assertions do not depend
    ''' on the order in which the fetch returned the rows.
    ''' </summary>
    Private Shared Function Hinbans() As String()
        Return gdtbMain.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("HINBAN"))).OrderBy(Function(s) s).ToArray()
    End Function

    <Fact>
    Public Sub Entry_ReachesTheFetch()
        ' Only the product range is changed from the initial criteria, so the product numbers
        ' found in gdtbMain show whether the typed range reached the query.
        OnUi(Sub() RunProgram(Sub(c)
                                  c.txt品番From.Text = "A-001"
                                  c.txt品番To.Text = "A-002"
                                  ' A-001 100 of 160 sold (200000 of 320000) is A a, A-002 C c.
                                  AnswerAnalysis(Sub(a) Assert.Equal({1, 0, 0, 0, 0, 0, 0, 0, 0, 0, 1, 0, 0, 0, 0, 0}, ZoneCounts(a)))
                                  RunOn(c, "2026/11/30")
                              End Sub))
        ' The arrays are compared element by element, so a product outside the range or a missing
        ' one in range fails the test.
        Assert.Equal({"A-001", "A-002"}, Hinbans())
    End Sub

    <Fact>
    Public Sub FreeSelection_TicksRestrictTheFetch()
        OnUi(Sub()
                 ' Untick 駅前店 at the start and トップス (アイテム, opened on entering its box).
                 Dim frm = StartProgram()
                 ' The store selection is answered with the item at index 1 unticked before OK,
                 ' which leaves two stores ticked.
                 Answer(Of Frmプリント範囲.Frm店舗選択)(Sub(f)
                                                           f.lst選択.SetItemChecked(1, False)
                                                           f.btnOK.PerformClick()
                                                       End Sub)
                 Answer(Of Frmプリント範囲.mFrmプリント範囲)(Sub(c)
                                                                 ' The division answer is registered before the focus
                                                                 ' moves, so it is in place when entering txt部門From
                                                                 ' opens that selection.
                                                                 Answer(Of Frmプリント範囲.Frm部門選択)(Sub(f)
                                                                                                           f.lst選択.SetItemChecked(0, False)
                                                                                                           f.btnOK.PerformClick()
                                                                                                       End Sub)
                                                                 c.txt部門From.Focus()
                                                                 ' Pumps the queued window messages so the selection
                                                                 ' raised by the focus change has finished before the
                                                                 ' store box text is checked.
                                                                 Application.DoEvents()
                                                                 AnswerAnalysis(Sub(a) Assert.Equal("選択あり(2)", c.txt店舗From.Text))
                                                                 RunOn(c, "2026/11/30")
                                                                 ' Key 1 raises cntFkey_Down only while
                                                                 ' mcntFPintF_FUNC(1) is True, so this runs the fetch
                                                                 ' only if the screen has enabled F1.
                                                                 c.CntFP.cntFkey_Down_Chk(1)
                                                             End Sub)
                 ' The Shown handler is called only after all the answers are registered, so each
                 ' one is ready when its screen opens.
                 CallPrivate(frm, "FrmH2502MT_Shown", frm, EventArgs.Empty)
             End Sub)
        Assert.DoesNotContain("A-001", Hinbans())
        ' 15D rather than 15, because the comparison goes through Object.Equals and a boxed
        ' Integer never equals a boxed Decimal.
        Assert.Equal(15D, gdtbMain.Select("HINBAN = 'B-001'")(0)("U_KOSU"))
        ' Only the stores still ticked, 1 and 3, reach the store set of the summary form.
        Assert.Equal({1, 3}, gFrm集計明細.mudtTENPO_SET)
    End Sub

    <Fact>
    Public Sub F3_RestoresTheInitialValues()
        Dim strAfter() As String = Nothing
        OnUi(Sub() RunProgram(Sub(c)
                                  c.txt品番From.Text = "B"
                                  c.txt委託From.Text = "50"
                                  c.rbn1_2.Checked = True
                                  c.mblnERR_On = True
                                  Answer(Of Frmプリント範囲.Frm店舗選択)(Sub(f) f.btnOK.PerformClick())
                                  ' Keys are numbered 1 to 24, so 3 is F3.
                                  c.CntFP.cntFkey_Down_Chk(3)
                                  strAfter = {c.txt品番From.Text, c.txt委託From.Text, CStr(c.rbn1_1.Checked), CStr(c.mblnERR_On)}
                              End Sub))
        ' After F3 the product box is empty again, the consignment box is back to 70, the first
        ' radio button is checked and the error flag is cleared.
        Assert.Equal({"", "70", "True", "False"}, strAfter)
    End Sub

    <Fact>
    Public Sub ShiftF1_Operator_IsShownAndSavedAtExit()
        Dim strHeader As String = Nothing
        OnUi(Sub()
                 Dim frm = RunProgram(Sub(c)
                                          Answer(Of Form)(Sub(f)
                                                              f.Controls.OfType(Of TextBox).First().Text = "42"
                                                              f.AcceptButton.PerformClick()
                                                          End Sub)
                                          ' Shift+F1 is key 13, because the Shift keys follow
                                          ' F1-F12 as 13 to 24.
                                          c.CntFP.cntFkey_Down_Chk(13)
                                          strHeader = c.CntHP.mcntHP_NAME(8)
                                      End Sub)
                 ' The closed handler is called directly so that the settings are written back to
                 ' the file that is read below.
                 CallPrivate(frm, "mFrmH2502MT_FormClosed", frm, New FormClosedEventArgs(CloseReason.UserClosing))
             End Sub)
        Assert.Equal("00042", strHeader)
        ' The file is read as Shift_JIS, the same encoding the settings writer uses.
        Assert.Contains("<Xml担当者>00042</Xml担当者>", IO.File.ReadAllText(IO.Path.Combine(IniDir, "初期設定.xml"), Text.Encoding.GetEncoding("Shift_JIS")))
    End Sub

    <Fact>
    Public Sub ShiftF5_Settings_OkKeepsTheFolders_CancelChangesNothing()
        OnUi(Sub() RunProgram(Sub(c)
                                  ' The first pass confirms /tmp/pdf1 with OK and the second types
                                  ' /tmp/pdf2 and cancels, so the end state shows whether Cancel
                                  ' left the value alone.
                                  For Each blnOK In {True, False}
                                      Answer(Of FrmH2502MT_設定)(Sub(f)
                                                                   f.Controls.OfType(Of TextBox).First().Text = If(blnOK, "/tmp/pdf1", "/tmp/pdf2")
                                                                   If blnOK Then f.AcceptButton.PerformClick() Else f.CancelButton.PerformClick()
                                                               End Sub)
                                      c.CntFP.cntFkey_Down_Chk(17)
                                  Next
                              End Sub))
        Assert.Equal("/tmp/pdf1", gstrIniPDF_PATH)
        Assert.Equal("/tmp/pdf1", gobjCommDB.Xml初期設定.XmlPDF_PATH)
    End Sub

    <Fact>
    Public Sub Validation_KeepsTheErrorAndF12RefusesWithMessage17()
        Dim strMsg As New List(Of String)
        OnUi(Sub() RunProgram(Sub(c)
                                  For Each objCase In {({"txt日付From", "3", ""}), ({"txt日付From", "3", "2026/13/45"}),
                                                       ({"txt委託From", "13", "abc"}), ({"txt委託From", "13", "95"})}
                                      ' GetField without binding flags finds only public instance
                                      ' fields, so each box named here has to be a public field of
                                      ' the criteria form.
                                      CType(c.GetType().GetField(objCase(0)).GetValue(c), TextBox).Text = objCase(2)
                                      Assert.False(c.fnc入力チェック(CInt(objCase(1)), False))
                                      Assert.True(c.mblnERR_On)
                                      strMsg.Add(c.CntFP.mcntFPstrMsg)
                                      ' Valid values are put back after each case, so the next
                                      ' case is the only error on the screen.
                                      c.txt委託From.Text = "70"
                                      c.txt日付From.Text = "2026/11/30"
                                  Next
                                  c.txt委託From.Text = "80"
                                  c.txt委託To.Text = "60"
                                  ' With the second argument True, From 80 above To 60 fails, even
                                  ' though each value alone is in range.
                                  Assert.False(c.fnc入力チェック(13, True))
                                  ' F12 is refused while the error stands, and its message is
                                  ' recorded as the fifth expected text.
                                  c.CntFP.cntFkey_Down_Chk(12)
                                  strMsg.Add(c.CntFP.mcntFPstrMsg)
                                  c.txt委託To.Text = "90"
                                  ' Raising To to 90 makes the range valid, which also clears
                                  ' mblnERR_On.
                                  Assert.True(c.fnc入力チェック(13, True))
                                  Assert.False(c.mblnERR_On)
                              End Sub))
        ' The messages are trimmed before they are compared, so any padding around the message
        ' text does not affect the result.
        Assert.Equal({"基準日付を設定してください。", "基準日付を設定してください。", "ＡＢランクの累積構成比を設定してください。",
                      "ＡＢランクの累積構成比を設定してください。", "入力内容にエラーがあります。確認してください。"},
                     strMsg.Select(Function(s) s.Trim()))
    End Sub
End Class
