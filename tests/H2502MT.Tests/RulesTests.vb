''' <summary>The rules the run rests on: ranks, zones, the merge of the stages, periods, cancel, the maker-or-supplier switch.</summary>
Public Class RulesTests

    ''' <summary>
    ''' Every row gets brand 101 and a value in just one column. The row is returned so that callers
    ''' can set more columns.
    ''' </summary>
    Private Shared Function AddRow(ByVal strHinban As String, ByVal strColumn As String, ByVal decValue As Decimal) As DataRow
        Dim row = gdtbMain.NewRow()
        row("MAKER") = 101
        row("HINBAN") = strHinban
        row(strColumn) = decValue
        gdtbMain.Rows.Add(row)
        Return row
    End Function

    Private Shared Function Ranks() As Integer()
        ' Ranks are read in the table's current row order.
        Return gdtbMain.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("T_RANKU"))).ToArray()
    End Function

    <Fact>
    Public Sub Ranks_FollowTheRunningTotalAgainstTheThresholds()
        OnUi(Sub()
                 ' StartProgram builds a fresh gdtbMain with no rows and runs no stage, so only
                 ' the rows added here take part.
                 Dim frm = StartProgram()
                 gintRank_A = 70
                 gintRank_B = 90
                 ' Totals 1000 with 70/90: 400, 250, 150, 100, 100 give 3, 3, 2, 1, 1; a zero gives 0.
                 For Each intV In {100, 0, 400, 150, 250, 100}
                     AddRow("H" & gdtbMain.Rows.Count, "U_KOSU", intV)
                 Next
                 ' The total is set directly, since no stage ran to compute it.
                 gdecTU_Kosu = 1000
                 ' Type 1 ranks on U_KOSU, the column these rows fill.
                 gintRbn1_Type = 1
                 CallPrivate(frm, "subたてランク処理")
                 Assert.Equal({3, 3, 2, 1, 1, 0}, Ranks())
                 ' The rate axis counts rows: 10 rated rows give thresholds 3 and 9.
                 gdtbMain.Clear()
                 ' The rates 49 down to 40 are already in descending order. Rows 1–2 stay below 3
                 ' and give rank 3, rows 3–8 stay below 9 and give 2, and rows 9–10 give 1.
                 For intI = 1 To 10
                     AddRow("R" & intI, "A_RITU", 50 - intI)
                 Next
                 gdecTA_ritu = 10
                 gintRbn1_Type = 7
                 CallPrivate(frm, "subたてランク処理")
                 Assert.Equal({3, 3, 2, 2, 2, 2, 2, 2, 1, 1}, Ranks())
             End Sub)
    End Sub

    <Fact>
    Public Sub Zones_NumberTheRankPairs()
        OnUi(Sub()
                 Dim frm = StartProgram()
                 ' The tens digit is the vertical rank and the units digit the horizontal one, so
                 ' 21 means T_RANKU 2, Y_RANKU 1.
                 For Each intTY In {33, 21, 12, 0, 30, 21}
                     Dim row = AddRow("Z" & gdtbMain.Rows.Count, "T_RANKU", intTY \ 10)
                     row("Y_RANKU") = intTY Mod 10
                 Next
                 ' The zone is (3 − T) × 4 + (3 − Y) + 1. For example, 33 gives 1, 21 gives 7, 12
                 ' gives 10, 30 gives 4 and 00 gives 16. The counts are indexed by zone number.
                 CallPrivate(frm, "subランクアイテム数")
                 Assert.Equal({1, 7, 10, 16, 4, 7}, gdtbMain.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ZONE"))))
                 Assert.Equal(2, gintZone_Count(7))
                 Assert.Equal(6, gintZone_Count.Sum())
             End Sub)
    End Sub

    <Fact>
    Public Sub Merge_AddsTheStagesOfOneKeyIntoOneRow()
        OnUi(Sub()
                 Dim frm = StartProgram()
                 Dim dtb As New DataTable
                 For Each strCol In {"GMAKER", "GSIIRE", "GHINBAN", "SIRALL_KOSU", "SIRALL_DKEI", "SIRALL_UKEI", "URIALL_KOSU", "URIALL_DKEI", "URIALL_URKEI"}
                     ' The columns match what a stage hands over: the key as brand, supplier and
                     ' product number, then purchase and sales figures.
                     dtb.Columns.Add(strCol, If(strCol = "GHINBAN", GetType(String), GetType(Decimal)))
                 Next
                 dtb.Rows.Add(101, 501, "A-001", 10, 1000, 2000, 4, 400, 1000)
                 dtb.Rows.Add(101, 501, "A-001", 0, 0, 0, 6, 1000, 1000)
                 gFrm集計明細.gudtOutTable_1 = dtb
                 CallPrivate(frm, "subdtbData_To_dtbMain_Syori", 1)
                 ' Stage 1 takes the SIRALL columns and stage 2 the URIALL columns into the same
                 ' keyed row. Sales of 4 + 6 = 10 bring in 1000 + 1000 = 2000 at a cost of 400 +
                 ' 1000 = 1400. That is a profit of 600, or 30 % of sales.
                 CallPrivate(frm, "subdtbData_To_dtbMain_Syori", 2)
                 Assert.Equal(1, gdtbMain.Rows.Count)
                 Dim row = gdtbMain.Rows(0)
                 Assert.Equal({10D, 10D, 2000D, 600D, 30D, "Ｔシャツ白", "ブランドＡ", 10},
                              {row("S_KOSU"), row("U_KOSU"), row("U_URKEI"), row("A_KIN"), row("A_RITU"), row("NAME"), row("MNAME"), row("BUMON")})
                 ' A loss that turns the merged profit negative leaves no rate.
                 dtb.Rows.Clear()
                 dtb.Rows.Add(101, 501, "A-001", 0, 0, 0, 1, 1000, 0)
                 ' The row stays the same object and stage 2 adds into it. 600 + (0 − 1000) gives
                 ' −400, and the rate falls to 0.
                 CallPrivate(frm, "subdtbData_To_dtbMain_Syori", 2)
                 Assert.Equal({-400D, 0D}, {row("A_KIN"), row("A_RITU")})
                 ' With the switch at 1 the stages key on the supplier and name it.
                 gintSwitchMakerSiire = 1
                 ' Keyed on the supplier column, the result row carries MAKER 501.
                 CallPrivate(frm, "subdtbData_To_dtbMain_Syori", 1)
                 Assert.Equal("東京商事", gdtbMain.Select("MAKER = 501")(0)("MNAME"))
             End Sub)
    End Sub

    <Fact>
    Public Sub Periods_TakeTheStartFromTheDateHelper()
        ' A-001 sells 20 a Monday (two stores) from 2026-10-05 to 2026-11-30; weeks start on Monday.
        Dim dicKosu As New Dictionary(Of String, Decimal)
        OnUi(Sub() RunProgram(Sub(c)
                                  ' Each period is run with its own date. The screen is answered
                                  ' before RunOn because F12 opens it.
                                  For Each objCase In {({"rbn2_1", "2026/11/30"}), ({"rbn2_2", "2026/11/30"}), ({"rbn2_3", "2026/11/30"}),
                                                       ({"rbn2_4", "2026/10/12"}), ({"rbn2_5", "2026/11/30"})}
                                      CType(c.GetType().GetField(objCase(0)).GetValue(c), RadioButton).Checked = True
                                      AnswerAnalysis(Sub(a) dicKosu(objCase(0)) = CDec(gdtbMain.Select("HINBAN = 'A-001'")(0)("U_KOSU")))
                                      RunOn(c, objCase(1))
                                  Next
                              End Sub))
        ' November has five Mondays (100). From 2026-10-05 to 2026-11-30 there are nine (180), and
        ' up to 10/12 there are two (40).
        Assert.Equal({20D, 20D, 100D, 40D, 180D}, {dicKosu("rbn2_1"), dicKosu("rbn2_2"), dicKosu("rbn2_3"), dicKosu("rbn2_4"), dicKosu("rbn2_5")})
    End Sub

    <Fact>
    Public Sub FailedStage_StopsTheLaterStages()
        Dim blnShown As Boolean
        Try
            OnUi(Sub() RunProgram(Sub(c)
                                      ' Without this table the stage that reads it fails. The
                                      ' Finally restores it for the tests that follow.
                                      ExecSql("ALTER TABLE sitzm RENAME TO sitzm_x")
                                      AnswerAnalysis(Sub(a) blnShown = True)
                                      AnswerMsg()
                                      RunOn(c, "2026/11/30")
                                  End Sub))
        Finally
            ExecSql("ALTER TABLE sitzm_x RENAME TO sitzm")
        End Try
        Assert.Single(lstMsg)
        Assert.False(blnShown)
        ' No row holds any sales or stock quantity, so the stages after the failure left nothing.
        Assert.Equal(0D, gdtbMain.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("U_KOSU")) + CDec(r("Z_KOSU"))))
    End Sub
End Class
