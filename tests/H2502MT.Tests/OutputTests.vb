''' <summary>The outputs of the analysis screen (F5 to F9, F12) for the zones selected after a November run.</summary>
Public Class OutputTests
    ' Zones 1 (A-001, B-003) and 11 (C-001, B-002, C-002) of the November run.
    Private Shared ReadOnly strSelected() As String = {"A-001", "B-003", "C-001", "B-002", "C-002"}

    ''' <summary>Runs November, selects zones 1 and 11 and hands the analysis screen to act.</summary>
    Private Shared Sub OnAnalysis(ByVal act As Action(Of FrmH2502MT_分析表示), Optional ByVal objCommDB As NnsCommDB.clsCommDB = Nothing)
        ' RunProgram starts the program. Its first lambda runs the November period to 2026/11/30,
        ' and F12 opens the analysis screen, which goes to the second lambda. After that lambda
        ' returns, F1 closes the screen. objCommDB is passed to StartProgram so that a TestCommDB
        ' can answer the save dialogs.
        OnUi(Sub() RunProgram(Sub(c) RunOn(c, "2026/11/30"),
                              Sub(a)
                                  ' ZoneCounts reads btn01 to btn16 as zones 1 to 16, so these two
                                  ' clicks pick zones 1 and 11, the five product numbers in
                                  ' strSelected.
                                  CType(a.Controls("btn01"), Button).PerformClick()
                                  CType(a.Controls("btn11"), Button).PerformClick()
                                  ' act runs only after both zones are picked, so every output it
                                  ' starts covers just those rows.
                                  act(a)
                              End Sub, objCommDB))
    End Sub

    ''' <summary>The standard output of a tool run to its end.</summary>
    Private Shared Function ToolOutput(ByVal strTool As String, ByVal strArgs As String) As String
        ' Standard output can be redirected only with UseShellExecute off.
        Dim psi As New ProcessStartInfo(strTool, strArgs) With {.RedirectStandardOutput = True, .UseShellExecute = False}
        Using p = Process.Start(psi)
            ' The output is read to its end before waiting. If the tool fills the pipe, it cannot
            ' block on a reader that never comes.
            Dim strOut = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return strOut
        End Using
    End Function

    Private Shared Function PrintJobs() As Integer
        ' Each non-empty line of lpstat is one job, and "-W all" keeps finished jobs listed. A job
        ' that completes during the test still counts.
        Return ToolOutput("lpstat", "-W all -o").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length
    End Function

    <Fact>
    Public Sub F5_Preview_HoldsTheSelectedRows()
        Dim strRows() As String = Nothing
        OnAnalysis(Sub(a)
                       ' F5 does not return until the preview closes, so the answer is queued
                       ' first. The timer hands the preview over once it is shown.
                       Answer(Of mFrmRptPrint)(Sub(r)
                                                   strRows = mFrmRptPrint.fnc対象行().Select(Function(row) CStr(row("HINBAN"))).ToArray()
                                                   Assert.Equal(1, mFrmRptPrint.fncPage_Count())
                                                   ' The off-screen bitmap gives a Graphics to draw
                                                   ' page 1 without a printer. The draw call returns 5
                                                   ' for the single page, one for each selected row.
                                                   Using bmp As New Bitmap(1169, 827), g = Graphics.FromImage(bmp)
                                                       Assert.Equal(5, mFrmRptPrint.fncPage_Draw(g, 1))
                                                   End Using
                                                   ' Closing the preview lets the F5 call return.
                                                   r.Close()
                                               End Sub)
                       a.CntFP1.cntFkey_Down_Chk(5)
                   End Sub)
        ' Both lists are sorted, so only the set of product numbers is compared, not their order.
        Assert.Equal(strSelected.OrderBy(Function(s) s), strRows.OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub F6_Print_And_F12_ScreenPrint_SendJobsToThePrinter()
        ' The queue may already hold jobs, so the count is taken relative to this starting value.
        Dim intBefore = PrintJobs()
        Dim strMsg As New List(Of String)
        OnAnalysis(Sub(a)
                       ' Each key leaves its message in mcntFPstrMsg, and the next key overwrites
                       ' it, so the message is read after each one.
                       a.CntFP1.cntFkey_Down_Chk(6)
                       strMsg.Add(a.CntFP1.mcntFPstrMsg)
                       a.CntFP1.cntFkey_Down_Chk(12)
                       strMsg.Add(a.CntFP1.mcntFPstrMsg)
                   End Sub)
        Assert.Equal(intBefore + 2, PrintJobs())
        Assert.Equal({"印刷が終了しました。", "画面プリント終了しました。"}, strMsg)
    End Sub

    <Fact>
    Public Sub F7_Pdf_HoldsTheSelectedRows()
        ' The save dialog answers with a path that has no extension. The PDF is then looked for at
        ' that path plus ".PDF".
        Dim objCommDB As New TestCommDB With {.strFile = IO.Path.Combine(IO.Path.GetTempPath(), "h2502mt-test")}
        ' A PDF left over from an earlier run could pass the checks, so it is removed first.
        IO.File.Delete(objCommDB.strFile & ".PDF")
        OnAnalysis(Sub(a) a.CntFP1.cntFkey_Down_Chk(7), objCommDB)
        ' With "-" as the output file, pdftotext writes the text to standard output.
        Dim strText = ToolOutput("pdftotext", objCommDB.strFile & ".PDF -")
        For Each strHinban In strSelected
            Assert.Contains(strHinban, strText)
        Next
        Assert.Contains("Ｔシャツ白", strText)
        ' A-002 lies in zone 2, which is not picked, so it must not appear.
        Assert.DoesNotContain("A-002", strText)
    End Sub

    <Fact>
    Public Sub F8_Csv_WritesTitleColumnsAndTheSelectedRows()
        Dim objCommDB As New TestCommDB With {.strFile = IO.Path.Combine(IO.Path.GetTempPath(), "h2502mt-test")}
        OnAnalysis(Sub(a)
                       ' The name is changed in gdtbMain after the selection and before F8. The
                       ' CSV therefore takes its names from the table as it stands when it is
                       ' written.
                       gdtbMain.Select("HINBAN = 'B-003'")(0)("NAME") = "スカート, ""M"""
                       a.CntFP1.cntFkey_Down_Chk(8)
                   End Sub, objCommDB)
        Dim strLines = IO.File.ReadAllLines(objCommDB.strFile & ".CSV", Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Equal("品番ＡＢＣＺ分析(H2502MT)", strLines(0))
        Assert.Equal("縦ランク(売上数),横ランク(売上額),品番,品番名称,ブランド,仕入数量,仕入金額,売上数量,売上金額,粗利益率,粗利益額,在庫数量,在庫金額,", strLines(1))
        ' Seven lines: the title, the column header and the five selected rows.
        Assert.Equal(7, strLines.Length)
        ' A-001: bought 80 (160000), sold 100 (200000, cost 100000), stock 40 + 160 - 180 = 20.
        Assert.Contains("A,a,""A-001"",""Ｔシャツ白"",""ブランドＡ"",80,160000,100,200000,50.00,100000,20,40000,", strLines)
        ' A comma or a quote mark in a name stays inside its quoted column.
        Assert.Contains(",""B-003"",""スカート, """"M"""""",""ブランドＢ"",", strLines.Single(Function(l) l.Contains("B-003")))
        ' Splitting on commas still gives the product number at index 2. The only name with a
        ' comma sits in the column after it.
        Assert.Equal(strSelected.OrderBy(Function(s) s), strLines.Skip(2).Select(Function(l) l.Split(","c)(2).Trim(""""c)).OrderBy(Function(s) s))
        ' The folder of the CSV is remembered without its trailing slash. The exit test shows it
        ' is saved on close.
        Assert.Equal(IO.Path.GetTempPath().TrimEnd("/"c), gstrIniCSV_WRITE_PATHLast)
    End Sub

    <Fact>
    Public Sub F9_ImageReport_ShowsPicturesAndLeavesMissingOnesBlank()
        Dim intPageRows As Integer
        OnAnalysis(Sub(a)
                       ' F9 opens the same preview type, and it is answered before the key for the
                       ' same reason as with F5.
                       Answer(Of mFrmRptPrint)(Sub(r)
                                                   intPageRows = mFrmRptPrint.fncPage_Rows()
                                                   r.Close()
                                               End Sub)
                       a.CntFP1.cntFkey_Down_Chk(9)
                   End Sub)
        Assert.Equal(5, gintPrintType)
        ' The image report puts 7 rows on a page.
        Assert.Equal(7, intPageRows)
        ' The picture lookup is a private shared method, so it is called through its Type. A-001
        ' has a picture, and B-002 gets Nothing, which leaves its cell blank.
        Assert.NotNull(CallPrivate(GetType(mFrmRptPrint), "fnc画像取得", "A-001"))
        Assert.Null(CallPrivate(GetType(mFrmRptPrint), "fnc画像取得", "B-002"))
    End Sub

    <Fact>
    Public Sub NothingSelected_EachOutputSaysSo()
        ' No zone is clicked here, so nothing is selected when each output key is pressed.
        OnUi(Sub() RunProgram(Sub(c) RunOn(c, "2026/11/30"),
                              Sub(a)
                                  For intKey = 5 To 9
                                      ' Each answer is removed once used, so one message answer is
                                      ' queued before each of F5 to F9.
                                      AnswerMsg()
                                      a.CntFP1.cntFkey_Down_Chk(intKey)
                                  Next
                              End Sub))
        Assert.Equal(Enumerable.Repeat("対象が選択されていません。", 5), lstMsg)
    End Sub

    <Fact>
    Public Sub SaveDialog_Statuses_GiveTheirMessages()
        Dim strDir = IO.Path.Combine(IO.Path.GetTempPath(), "h2502mt-dir")
        ' A directory in the place of the output file means the file cannot be created.
        IO.Directory.CreateDirectory(strDir & ".CSV")
        IO.Directory.CreateDirectory(strDir & ".PDF")
        Dim strLocked = IO.Path.Combine(IO.Path.GetTempPath(), "h2502mt-locked")
        Dim objCommDB As New TestCommDB
        Dim strMsg As New List(Of String)
        ' These files are held open with no sharing for the whole run, so the program cannot write
        ' to them.
        Using fsCsv As New IO.FileStream(strLocked & ".CSV", IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None),
              fsPdf As New IO.FileStream(strLocked & ".PDF", IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            OnAnalysis(Sub(a)
                           For Each strFile In {strDir, strLocked, ""}
                               objCommDB.strFile = strFile
                               ' F8 then F7 for each answer, so the messages alternate between CSV
                               ' and PDF.
                               For intKey = 8 To 7 Step -1
                                   a.CntFP1.cntFkey_Down_Chk(intKey)
                                   strMsg.Add(a.CntFP1.mcntFPstrMsg)
                               Next
                           Next
                       End Sub, objCommDB)
        End Using
        ' CSV: 1 cannot create 21, 2 cannot overwrite 22, cancel 20; PDF: 1 gives 22, 2 gives 23, cancel 20.
        Assert.Equal({"ＣＳＶファイルを作成できませんでした。", "ファイルに書き込めませんでした。",
                      "ファイルに書き込めませんでした。", "ＰＤＦファイルが開かれています。ファイルを閉じて再度印刷してください。",
                      "処理がキャンセルされました。", "処理がキャンセルされました。"}, strMsg)
    End Sub
End Class
