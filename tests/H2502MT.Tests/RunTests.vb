''' <summary>F12 実行, F9 再分析, the analysis screen and F1 戻る; the rules they rest on.</summary>
Public Class RunTests

    ' November 2026 (月次, 2026/11/30), sales quantity by vertical axis, sales amount by horizontal:
    ' U_KOSU A-001 100, A-002 60, B-003 40, B-001 30, A-003 20, C-001 20, B-002 10, C-002 10 (290,
    ' thresholds 203 and 261) give A A A B B C C C; U_URKEI B-001 240000, A-001 200000, B-003 200000,
    ' A-002 120000, A-003 100000, C-001 60000, B-002 60000, C-002 40000 (1020000, thresholds 714000
    ' and 918000) give a a a b b c c c. Zones: A-001 1, B-003 1, A-002 2, B-001 5, A-003 6, C-001,
    ' B-002, C-002 11; the four product numbers without sales (A-004, B-004, C-003, C-004) 16.
    Private Shared ReadOnly intNovember() As Integer = {2, 1, 0, 0, 1, 1, 0, 0, 0, 0, 3, 0, 0, 0, 0, 4}

    <Fact>
    Public Sub F12_RunOnSampleData_GivesZoneCounts_AndF1Returns()
        Dim intCounts() As Integer = Nothing
        Dim blnBack As Boolean
        OnUi(Sub() RunProgram(Sub(c)
                                  RunOn(c, "2026/11/30")
                                  blnBack = c.Visible
                              End Sub,
                              Sub(a)
                                  intCounts = ZoneCounts(a)
                                  Assert.Equal("売上数", a.Controls("txtTate").Text)
                                  Assert.Equal("70", a.Controls("txtTA").Text)
                              End Sub))
        Assert.Equal(intNovember, intCounts)
        Assert.True(blnBack)
    End Sub

    <Fact>
    Public Sub F12_PeriodFromTo_CountsOnlyThePeriod()
        ' 期間指定 2026/11/02 - 2026/11/02: one sales day at two stores, a fifth of November
        ' (A-001 20, A-002 12, B-003 8, B-001 6, ...), so the same order and the same zones.
        Dim intCounts() As Integer = Nothing
        OnUi(Sub() RunProgram(Sub(c)
                                  c.rbn2_6.Checked = True
                                  c.txt日付To.Text = "2026/11/02"
                                  RunOn(c, "2026/11/02")
                              End Sub,
                              Sub(a) intCounts = ZoneCounts(a)))
        Assert.Equal(intNovember, intCounts)
        Assert.Equal(20D, gdtbMain.Select("HINBAN = 'A-001'")(0)("U_KOSU"))
    End Sub

    <Fact>
    Public Sub F9_Reanalysis_WithAnotherAxis_ChangesTheRanks()
        ' Vertical axis 仕入数 (purchases of 2026/11/01 at two stores, 312 in all, thresholds 218.4
        ' and 280.8): A-001 80, A-002 60, B-003 40, B-001 30 (210) A; A-003 20, C-003 20, C-001 20
        ' (270) B; C-004 12, A-004 10, B-002 10, C-002 10 C; B-004 Z. With the sales amounts of
        ' November across: zones 1 A-001 B-003 B-001, 2 A-002, 6 A-003, 7 C-001, 8 C-003,
        ' 11 B-002 C-002, 12 C-004 A-004, 16 B-004.
        Dim intFirst() As Integer = Nothing
        Dim intSecond() As Integer = Nothing
        OnUi(Sub() RunProgram(Sub(c)
                                  AnswerAnalysis(Sub(a) intFirst = ZoneCounts(a))
                                  RunOn(c, "2026/11/30")
                                  c.rbn1_3.Checked = True
                                  AnswerAnalysis(Sub(a)
                                                     intSecond = ZoneCounts(a)
                                                     Assert.Equal("仕入数", a.Controls("txtTate").Text)
                                                 End Sub)
                                  AnswerMsg(DialogResult.OK)
                                  c.CntFP.cntFkey_Down_Chk(9)
                              End Sub))
        Assert.Equal(intNovember, intFirst)
        Assert.Equal({3, 1, 0, 0, 0, 1, 1, 1, 0, 0, 2, 2, 0, 0, 0, 1}, intSecond)
    End Sub

    <Fact>
    Public Sub F12_NoData_ShowsMessage15()
        Dim blnShown As Boolean
        OnUi(Sub() RunProgram(Sub(c)
                                  AnswerAnalysis(Sub(a) blnShown = True)
                                  AnswerMsg()
                                  c.txt品番From.Text = "ZZ"
                                  RunOn(c, "2026/11/30")
                              End Sub))
        Assert.Equal({"該当するデータがありません。"}, lstMsg)
        Assert.False(blnShown)
    End Sub
    <Fact>
    Public Sub Switch999_330_GroupsAndNamesBySupplier()
        Try
            OnUi(Sub()
                     StartProgram()
                     ExecSql("UPDATE sname SET value1 = 1 WHERE kaisya = 1 AND main = 999 AND sub = 330")
                     RunProgram(Sub(c) RunOn(c, "2026/11/30"), Sub(a) a.Refresh())
                 End Sub)
        Finally
            ExecSql("UPDATE sname SET value1 = 0 WHERE kaisya = 1 AND main = 999 AND sub = 330")
        End Try
        Assert.Equal(1, gintSwitchMakerSiire)
        ' A-001 (brand 101) is bought from 東京商事 (501), B-001 (brand 102) from 大阪繊維 (502).
        Dim rowA = gdtbMain.Select("MAKER = 501 AND HINBAN = 'A-001'")(0)
        Assert.Equal({"東京商事", 100D}, {rowA("MNAME"), rowA("U_KOSU")})
        Assert.Equal("大阪繊維", gdtbMain.Select("MAKER = 502 AND HINBAN = 'B-001'")(0)("MNAME"))
    End Sub
End Class
