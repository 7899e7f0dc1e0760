''' <summary>
''' The report dialog of the analysis screen. gintPrintType chooses the output: 1 preview, 2 print,
''' 3 PDF to gobjCommDB.mstrCSV_Write_File_Name, 4 print Bmp, 5 the image report.
''' </summary>
''' <remarks>
''' The report holds the rows of gdtbMain whose ZONE is selected in gblnZone_Flag, in the order of
''' gdtbMain. A page is laid out in points on A4 landscape (842 x 595), and the same routine draws
''' it on a printer or preview page (Graphics) and on a PDF page (XGraphics). Types 1 and 5 show the
''' preview; types 2, 3 and 4 do their work when the dialog is shown and then close it.
''' </remarks>
Public Class mFrmRptPrint
    Inherits Form

    Public Bmp As Bitmap

    Private Const mstrFontName As String = "IPAGothic"
    Private Const mstrFontFile As String = "/usr/share/fonts/opentype/ipafont-gothic/ipag.ttf"
    Private Const msngPageW As Single = 842
    Private Const msngPageH As Single = 595
    Private Const msngMargin As Single = 28
    Private Const msngBodyTop As Single = 92
    Private Const msngBodyBottom As Single = 550
    Private Const msngPictureW As Single = 64

    Private mppcPreview As PrintPreviewControl
    Private WithEvents btn前頁 As Button
    Private WithEvents btn次頁 As Button
    Private WithEvents btn閉じる As Button
    Private lblPage As Label
    Private mintPageMax As Integer

    '=======================================================================
    '　処理概要：　　画面のロード処理（表示・画像はプレビューを組み立てる）
    '=======================================================================
    Private Sub mFrmRptPrint_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim pnlTool As Panel

        Me.Text = gHeaderTitle
        Me.StartPosition = FormStartPosition.CenterScreen

        If gintPrintType <> 1 And gintPrintType <> 5 Then
            Me.Size = New Size(360, 100)
            Return
        End If

        Me.Size = New Size(1100, 820)
        pnlTool = New Panel With {.Dock = DockStyle.Top, .Height = 36}
        btn前頁 = New Button With {.Text = "前頁", .Location = New Point(8, 6), .Size = New Size(80, 24)}
        btn次頁 = New Button With {.Text = "次頁", .Location = New Point(96, 6), .Size = New Size(80, 24)}
        btn閉じる = New Button With {.Text = "閉じる", .Location = New Point(184, 6), .Size = New Size(80, 24)}
        lblPage = New Label With {.Location = New Point(280, 10), .AutoSize = True}
        pnlTool.Controls.AddRange(New Control() {btn前頁, btn次頁, btn閉じる, lblPage})

        mppcPreview = New PrintPreviewControl With {.Dock = DockStyle.Fill}
        mppcPreview.Document = fncPrintDocument_Create(Nothing, True)

        ' The fill control goes in first so that the tool panel docks at the top before it.
        Me.Controls.Add(mppcPreview)
        Me.Controls.Add(pnlTool)

        mintPageMax = fncPage_Count()
        Call subPage_Disp()

    End Sub

    '=======================================================================
    '　処理概要：　　画面表示時の処理（即印字・ＰＤＦ・画面プリントを行って閉じる）
    '=======================================================================
    Private Sub mFrmRptPrint_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If gintPrintType = 1 Or gintPrintType = 5 Then Return

        Me.Refresh()
        Try
            Select Case gintPrintType
                Case 2
                    fncPrintDocument_Create(Nothing).Print()
                Case 3
                    fncPDF_Write(gobjCommDB.mstrCSV_Write_File_Name)
                Case 4
                    fncPrintDocument_Create(Bmp).Print()
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Me.Close()

    End Sub

    Private Sub btn前頁_Click(sender As Object, e As EventArgs) Handles btn前頁.Click
        If mppcPreview.StartPage > 0 Then mppcPreview.StartPage -= 1
        Call subPage_Disp()
    End Sub

    Private Sub btn次頁_Click(sender As Object, e As EventArgs) Handles btn次頁.Click
        If mppcPreview.StartPage < mintPageMax - 1 Then mppcPreview.StartPage += 1
        Call subPage_Disp()
    End Sub

    Private Sub btn閉じる_Click(sender As Object, e As EventArgs) Handles btn閉じる.Click
        Me.Close()
    End Sub

    Private Sub subPage_Disp()
        lblPage.Text = (mppcPreview.StartPage + 1) & " / " & mintPageMax
    End Sub

    ''' <summary>
    ''' Makes the document of the report on A4 landscape, on gstrPrinterNm when it is set, else on
    ''' the default printer. With bmpScreen it prints that one picture fitted to the page instead.
    ''' blnPreview makes it for the preview.
    ''' </summary>
    Public Shared Function fncPrintDocument_Create(bmpScreen As Bitmap, Optional blnPreview As Boolean = False) As Printing.PrintDocument
        Dim docPrint As New Printing.PrintDocument
        Dim intPage As Integer = 0

        If Len(Trim(gstrPrinterNm)) > 0 Then
            docPrint.PrinterSettings.PrinterName = Trim(gstrPrinterNm)
        End If
        docPrint.DocumentName = gHeaderTitle
        If blnPreview = True Then
            ' Mono's preview ignores Landscape and makes its page of PaperSize as it is, so the
            ' preview is given the A4 sheet turned on its side instead.
            docPrint.DefaultPageSettings.PaperSize = New Printing.PaperSize("A4", 1169, 827)
        Else
            docPrint.DefaultPageSettings.Landscape = True
            docPrint.DefaultPageSettings.PaperSize = New Printing.PaperSize("A4", 827, 1169)
        End If

        AddHandler docPrint.BeginPrint, Sub(sender As Object, e As Printing.PrintEventArgs) intPage = 0
        AddHandler docPrint.PrintPage,
            Sub(sender As Object, e As Printing.PrintPageEventArgs)
                If bmpScreen IsNot Nothing Then
                    subImage_Fit(e.Graphics, bmpScreen, e.MarginBounds)
                    e.HasMorePages = False
                Else
                    intPage += 1
                    fncPage_Draw(e.Graphics, intPage, Not blnPreview)
                    e.HasMorePages = intPage < fncPage_Count()
                End If
            End Sub

        Return docPrint

    End Function

    ''' <summary>Writes the report to strFile as a PDF in IPA Gothic. Returns the page count.</summary>
    Public Shared Function fncPDF_Write(strFile As String) As Integer
        Dim intPageMax As Integer = fncPage_Count()

        If GlobalFontSettings.FontResolver Is Nothing Then
            GlobalFontSettings.FontResolver = New clsFontResolver
        End If

        Using docPdf As New PdfDocument
            docPdf.Info.Title = gHeaderTitle
            For intPage As Integer = 1 To intPageMax
                Dim pagPdf As PdfPage = docPdf.AddPage()
                pagPdf.Width = XUnit.FromPoint(msngPageW)
                pagPdf.Height = XUnit.FromPoint(msngPageH)
                Using xgr As XGraphics = XGraphics.FromPdfPage(pagPdf)
                    fncPage_Draw(New clsCanvas With {.X = xgr}, intPage)
                End Using
            Next
            docPdf.Save(strFile)
        End Using

        Return intPageMax

    End Function

    ''' <summary>The rows of gdtbMain whose ZONE is selected in gblnZone_Flag, in table order.</summary>
    Public Shared Function fnc対象行() As List(Of DataRow)
        Dim lstRow As New List(Of DataRow)

        For Each dtrRow As DataRow In gdtbMain.Rows
            If gblnZone_Flag(CInt(dtrRow("ZONE"))) = True Then lstRow.Add(dtrRow)
        Next

        Return lstRow

    End Function

    ''' <summary>Rows on one page: 28 for the report, 7 for the image report (type 5).</summary>
    Public Shared Function fncPage_Rows() As Integer
        Return CInt(Math.Floor((msngBodyBottom - msngBodyTop) / fncRow_Height()))
    End Function

    ''' <summary>The number of pages of the report; an empty report still has its one page.</summary>
    Public Shared Function fncPage_Count() As Integer
        Return Math.Max(1, CInt(Math.Ceiling(fnc対象行().Count / fncPage_Rows())))
    End Function

    Private Shared Function fncRow_Height() As Single
        If gintPrintType = 5 Then Return 64
        Return 16
    End Function

    ''' <summary>
    ''' The 13 fields of one row as the CSV writes them: ranks as A/B/C/Z and a/b/c/z, product
    ''' number, name, brand, the quantities and amounts, the gross profit rate with two decimals.
    ''' </summary>
    Public Shared Function fnc明細項目(dtrRow As DataRow) As String()
        Return New String() {
            fncRank_Name(CInt(dtrRow("T_RANKU"))),
            LCase(fncRank_Name(CInt(dtrRow("Y_RANKU")))),
            CStr(dtrRow("HINBAN")),
            CStr(dtrRow("NAME")),
            CStr(dtrRow("MNAME")),
            Format(CInt(dtrRow("S_KOSU")), "#0"),
            Format(CInt(dtrRow("S_UKEI")), "#0"),
            Format(CInt(dtrRow("U_KOSU")), "#0"),
            Format(CInt(dtrRow("U_URKEI")), "###0"),
            Format(CDec(dtrRow("A_RITU")), "###0.00"),
            Format(CInt(dtrRow("A_KIN")), "#0"),
            Format(CInt(dtrRow("Z_KOSU")), "#0"),
            Format(CLng(dtrRow("Z_UKEI")), "#0")}
    End Function

    Private Shared Function fncRank_Name(intRanku As Integer) As String
        Select Case intRanku
            Case 3
                Return "A"
            Case 2
                Return "B"
            Case 1
                Return "C"
            Case 0
                Return "Z"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Draws page intPage (from 1) of the report on g and returns the number of rows drawn. On a
    ''' printer page (blnPrinter) the page unit becomes Point; else it becomes Display, where a
    ''' preview page or a bitmap of 1169 x 827 pixels holds the page.
    ''' </summary>
    ''' <remarks>
    ''' Under Mono the libgdiplus DrawString places text in device units whatever the page unit:
    ''' pixels on a preview bitmap, points on the PostScript page of a printer. Each unit above is
    ''' the one that matches its device, and no world transform is used.
    ''' </remarks>
    Public Shared Function fncPage_Draw(g As Graphics, intPage As Integer, Optional blnPrinter As Boolean = False) As Integer
        If blnPrinter = True Then
            g.PageUnit = GraphicsUnit.Point
            Return fncPage_Draw(New clsCanvas With {.G = g, .K = 1}, intPage)
        End If
        g.PageUnit = GraphicsUnit.Display
        Return fncPage_Draw(New clsCanvas With {.G = g, .K = 100 / 72}, intPage)
    End Function

    Private Shared Function fncPage_Draw(cnv As clsCanvas, intPage As Integer) As Integer
        Dim lstRow As List(Of DataRow) = fnc対象行()
        Dim intRows As Integer = fncPage_Rows()
        Dim sngRowH As Single = fncRow_Height()
        Dim sngLeft As Single = msngMargin
        Dim sngW() As Single
        Dim strHead() As String
        Dim sngY As Single
        Dim intCount As Integer = 0
        Dim imgPicture As Image

        If gintPrintType = 5 Then
            sngW = New Single() {44, 44, 60, 86, 62, 52, 52, 52, 52, 52, 52, 52, 52}
            sngLeft = msngMargin + msngPictureW
        Else
            sngW = New Single() {44, 44, 60, 120, 90, 52, 52, 52, 52, 52, 52, 52, 52}
        End If

        '// 見出し
        cnv.subText(gHeaderTitle, 14, msngMargin, msngMargin, 600, StringAlignment.Near)
        cnv.subText("縦軸：" & gstrNameT & "　　横軸：" & gstrNameY & "　　ランク　Ａ：" & Format(gintRank_A, "#0") &
                    "％　Ｂ：" & Format(gintRank_B, "#0") & "％", 10, msngMargin, 54, 700, StringAlignment.Near)

        With gudt帳票ヘッダー項目Data(1)
            strHead = New String() {.mstrHeaderNm1, .mstrHeaderNm2, .mstrHeaderNm3, .mstrHeaderNm4, .mstrHeaderNm5,
                .mstrHeaderNm6, .mstrHeaderNm7, .mstrHeaderNm8, .mstrHeaderNm9, .mstrHeaderNm10, .mstrHeaderNm11,
                .mstrHeaderNm12, .mstrHeaderNm13}
        End With
        If gintPrintType = 5 Then cnv.subText("画像", 9, msngMargin + 2, 74, msngPictureW - 4, StringAlignment.Near)
        subRow_Draw(cnv, strHead, sngLeft, 74, sngW)
        cnv.subLine(msngMargin, 88, msngPageW - msngMargin, 88)

        '// 明細
        For ix As Integer = (intPage - 1) * intRows To Math.Min(intPage * intRows, lstRow.Count) - 1
            sngY = msngBodyTop + intCount * sngRowH
            If gintPrintType = 5 Then
                imgPicture = fnc画像取得(CStr(lstRow(ix)("HINBAN")))
                If imgPicture IsNot Nothing Then
                    cnv.subImage(imgPicture, New RectangleF(msngMargin, sngY + 2, msngPictureW - 4, sngRowH - 4))
                    imgPicture.Dispose()
                End If
            End If
            subRow_Draw(cnv, fnc明細項目(lstRow(ix)), sngLeft, sngY + (sngRowH - 12) / 2, sngW)
            intCount += 1
        Next
        cnv.subLine(msngMargin, msngBodyTop + intCount * sngRowH, msngPageW - msngMargin, msngBodyTop + intCount * sngRowH)

        '// 頁
        cnv.subText(intPage & " / " & fncPage_Count(), 9, 0, msngPageH - msngMargin - 12, msngPageW, StringAlignment.Center)

        Return intCount

    End Function

    ''' <summary>Draws the 13 cells of one line; the columns from the sixth on are right-aligned.</summary>
    Private Shared Sub subRow_Draw(cnv As clsCanvas, strCell() As String, sngX As Single, sngY As Single, sngW() As Single)
        For ix As Integer = 0 To 12
            cnv.subText(strCell(ix), 9, sngX + 2, sngY, sngW(ix) - 4, If(ix >= 5, StringAlignment.Far, StringAlignment.Near))
            sngX += sngW(ix)
        Next
    End Sub

    ''' <summary>
    ''' The picture gstrImageUrl &amp; strHinban &amp; ".jpg", read as a file or through WebClient (an
    ''' http URL); Nothing when it cannot be read, so the cell stays blank.
    ''' </summary>
    Private Shared Function fnc画像取得(strHinban As String) As Image
        Dim strUrl As String = gstrImageUrl & strHinban & ".jpg"
        Dim bytData() As Byte

        Try
            If IO.File.Exists(strUrl) Then
                bytData = IO.File.ReadAllBytes(strUrl)
            Else
                Using wc As New Net.WebClient
                    bytData = wc.DownloadData(strUrl)
                End Using
            End If
            Return Image.FromStream(New IO.MemoryStream(bytData))
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>Draws img as large as fits in rctArea, keeping its proportions, centred.</summary>
    Private Shared Sub subImage_Fit(g As Graphics, img As Image, rctArea As RectangleF)
        Dim sngScale As Single = Math.Min(rctArea.Width / img.Width, rctArea.Height / img.Height)
        Dim sngW As Single = img.Width * sngScale
        Dim sngH As Single = img.Height * sngScale

        g.DrawImage(img, rctArea.X + (rctArea.Width - sngW) / 2, rctArea.Y + (rctArea.Height - sngH) / 2, sngW, sngH)
    End Sub

    ''' <summary>
    ''' One page to draw on, in points: a Graphics, where a point is K units of its page unit, or
    ''' an XGraphics (PDF), whose unit is the point.
    ''' </summary>
    Private Class clsCanvas
        Public G As Graphics
        Public X As XGraphics
        Public K As Single = 1

        Public Sub subText(strText As String, sngSize As Single, sngX As Single, sngY As Single, sngW As Single, intAlign As StringAlignment)
            Dim fmtX As XStringFormat

            If X Is Nothing Then
                Using fnt As New Font(mstrFontName, sngSize * K, GraphicsUnit.World), sf As New StringFormat(StringFormatFlags.NoWrap Or StringFormatFlags.NoClip)
                    sf.Alignment = intAlign
                    G.DrawString(strText, fnt, Brushes.Black, New RectangleF(sngX * K, sngY * K, sngW * K, sngSize * 1.6F * K), sf)
                End Using
            Else
                fmtX = XStringFormats.TopLeft
                If intAlign = StringAlignment.Far Then fmtX = XStringFormats.TopRight
                If intAlign = StringAlignment.Center Then fmtX = XStringFormats.TopCenter
                X.DrawString(strText, New XFont(mstrFontName, sngSize), XBrushes.Black, New XRect(sngX, sngY, sngW, sngSize * 1.6), fmtX)
            End If
        End Sub

        Public Sub subLine(sngX1 As Single, sngY1 As Single, sngX2 As Single, sngY2 As Single)
            If X Is Nothing Then
                Using pen As New Pen(Color.Black, 0.5F * K)
                    G.DrawLine(pen, sngX1 * K, sngY1 * K, sngX2 * K, sngY2 * K)
                End Using
            Else
                X.DrawLine(New XPen(XColors.Black, 0.5), sngX1, sngY1, sngX2, sngY2)
            End If
        End Sub

        ''' <summary>Pictures are drawn on a Graphics only: the image report is previewed, never written as a PDF.</summary>
        Public Sub subImage(img As Image, rctArea As RectangleF)
            If G IsNot Nothing Then subImage_Fit(G, img, New RectangleF(rctArea.X * K, rctArea.Y * K, rctArea.Width * K, rctArea.Height * K))
        End Sub
    End Class

    ''' <summary>Gives PDFsharp the IPA Gothic font file for every family the report asks for.</summary>
    Private Class clsFontResolver
        Implements IFontResolver

        Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Return New FontResolverInfo(mstrFontName)
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            Return IO.File.ReadAllBytes(mstrFontFile)
        End Function
    End Class

End Class
