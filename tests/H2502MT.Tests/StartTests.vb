''' <summary>The start, F1 終了 and the definition file that does not parse.</summary>
Public Class StartTests

    <Fact>
    Public Sub Start_WritesDefinitionsAndReadsSettingsAndMasters()
        OnUi(Sub()
                 ' By default the definition file is deleted first, so Load writes and reads the
                 ' defaults.
                 StartProgram()
                 Assert.True(IO.File.Exists(DefinitionFile))
                 Assert.Equal(10, gudt項目Data(1).mintFlag)
                 Assert.Equal(70, gudt項目Data(13).mlngInitFrom)
                 Assert.Equal("zzzzzzzzzzzzzzz", gudt項目Data(16).mstrInitTo)
                 Assert.True(gudtラジオボックス項目Data(2).mblnchkNm3_Chk)
                 Assert.Equal("縦ランク", gudt帳票ヘッダー項目Data(1).mstrHeaderNm1)
                 Assert.Equal(1, gintIni会社)
                 Assert.Equal(99999, gintIni処理店舗)
                 Assert.Equal(4, gint期首)
                 Assert.Equal(0, gintSwitchMakerSiire)
                 Assert.EndsWith("images/", gstrImageUrl)
                 ' Load gives gdtbMain its columns, ZONE among them.
                 Assert.True(gdtbMain.Columns.Contains("ZONE"))
                 ' The next start reads the file it wrote.
                 IO.File.WriteAllText(DefinitionFile, IO.File.ReadAllText(DefinitionFile, Text.Encoding.GetEncoding("Shift_JIS")).Replace("品番ＡＢＣＺ分析", "品番分析テスト"), Text.Encoding.GetEncoding("Shift_JIS"))
                 ' True keeps the edited file, so this start reads the new name from it.
                 StartProgram(True)
                 Assert.StartsWith("品番分析テスト", gudt項目Data(0).mstrMemo1)
             End Sub)
    End Sub

    <Fact>
    Public Sub Exit_SavesOperatorAndCsvFolder()
        OnUi(Sub()
                 Dim frm = StartProgram()
                 glngIni担当者 = 123
                 gstrIniCSV_WRITE_PATHLast = "/tmp/csvlast"
                 ' The close handler is called directly, without closing a shown form.
                 CallPrivate(frm, "mFrmH2502MT_FormClosed", frm, New FormClosedEventArgs(CloseReason.UserClosing))
                 Dim strIni = IO.File.ReadAllText(IO.Path.Combine(IniDir, "初期設定.xml"), Text.Encoding.GetEncoding("Shift_JIS"))
                 ' The operator is written padded to five digits.
                 Assert.Contains("<Xml担当者>00123</Xml担当者>", strIni)
                 Assert.Contains("<XmlCSV_WRITE_PATHLast>/tmp/csvlast</XmlCSV_WRITE_PATHLast>", strIni)
                 Assert.Null(gobjCommDB)
             End Sub)
    End Sub

    <Fact>
    Public Sub BadDefinitionFile_ShowsMessage90()
        OnUi(Sub()
                 IO.Directory.CreateDirectory(IniDir)
                 ' The file is valid XML but lacks the elements the definitions need.
                 IO.File.WriteAllText(DefinitionFile, "<XmlData><Xml名称>broken</Xml名称></XmlData>")
                 AnswerMsg()
                 ' True keeps the broken file in place for Load to read.
                 StartProgram(True)
                 Assert.Equal({"画面定義ファイルが読み込めませんでした。"}, lstMsg)
             End Sub)
        ' The program itself, as a user starts it (its folder is not the test host's): OK on the
        ' message ends it, with nothing thrown.
        Dim strDir = AppDomain.CurrentDomain.BaseDirectory
        ' The program started on its own reads the INI folder under its own base directory, so the
        ' broken file is copied there.
        Dim strFile = IO.Path.Combine(strDir, "INI", IO.Path.GetFileName(DefinitionFile))
        IO.File.Copy(DefinitionFile, strFile, True)
        Dim psi As New ProcessStartInfo("mono", "H2502MT.exe") With {.WorkingDirectory = strDir, .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using p = Process.Start(psi)
            ' xdotool waits, for at most 60 seconds, for a visible window named exactly OK, then
            ' clicks inside it.
            Process.Start("timeout", "60 xdotool search --sync --onlyvisible --name ^OK$ mousemove --window %1 10 10 click 1").WaitForExit()
            Dim blnEnded = p.WaitForExit(60000)
            ' A program still running after a minute is killed so that it does not outlive the
            ' test.
            If Not blnEnded Then p.Kill()
            Assert.True(blnEnded, "The program did not end.")
            ' Both output streams are read after the exit, and neither may mention an exception.
            Assert.DoesNotContain("Exception", p.StandardOutput.ReadToEnd() & p.StandardError.ReadToEnd())
            Assert.Equal(0, p.ExitCode)
        End Using
        ' The copy is removed so that later starts of the program read a good definition file.
        IO.File.Delete(strFile)
    End Sub
End Class
