''' <summary>The globals of H2502MT: the shared objects and forms, the definitions, the settings and the analysis.</summary>
Module modH2502MT
    Public Const gstrPGMID As String = "H2502MT"
    Public gstrVER As String = ""
    Public gstrAPL_PATH As String = ""
    ''' <summary>
    ''' gHeaderTitle titles the report dialog, the printed document and the PDF, and heads each
    ''' report page.
    ''' </summary>
    Public gHeaderTitle As String = ""

    '共通オブジェクト・マスター
    Public gobjCommDB As New NnsCommDB.clsCommDB
    Public mcnnMate As New Npgsql.NpgsqlConnection
    Public gobjTenpo As New NnsMaster.clsMaster
    Public gobjDbnri As New NnsMaster.clsMaster
    Public gobjBunri As New NnsMaster.clsMaster
    Public gobjBumon As New NnsMaster.clsMaster
    Public gobjTanto As New NnsMaster.clsMaster
    Public gobjSyohn As New NnsMaster.clsMaster
    Public gobjKmf As New NnsMaster.clsMaster
    Public gobjClass As New NnsMaster.clsMaster
    Public gobjRegmf As New NnsMaster.clsMaster
    Public gobjSiire As New NnsMaster.clsSiire
    Public gobjMaker As New NnsMaster.clsMaker
    Public gobjHinban As New NnsMaster.clsHinban
    Public gobjSname As New NnsMaster.clsSname
    Public gobjSystm As New NnsMaster.clsSystm
    Public gobj日付管理 As New Nns日付管理.cls日付管理
    Public gFrmMs_Get As New NnsMaster.FrmMs_Get
    Public gFrm集計明細 As New Frm集計明細.mFrm集計明細
    Public gFrmプリント範囲 As New Frmプリント範囲.mFrmプリント範囲
    ''' <summary>
    ''' The Shutdown handler of MyApplication disposes this form, so nothing may use it once
    ''' shutdown has begun.
    ''' </summary>
    Public gFrm分析表示 As New FrmH2502MT_分析表示

    '画面定義
    Public gudt項目Data(23) As Frmプリント範囲.項目Data
    Public gudtチェックボックス項目Data(2) As Frmプリント範囲.ボックス項目Data
    Public gudtラジオボックス項目Data(3) As Frmプリント範囲.ボックス項目Data
    ''' <summary>
    ''' Five elements, 0 to 4; the report takes its 13 column headings from element 1.
    ''' </summary>
    Public gudt帳票ヘッダー項目Data(4) As Frmプリント範囲.帳票ヘッダー項目Data
    Public gudtCommandData(5) As Frmプリント範囲.CommandData
    Public gint処理タイプ As Integer
    ''' <summary>
    ''' Blank or all spaces leaves a report on the default printer; otherwise the trimmed name is
    ''' set as the printer.
    ''' </summary>
    Public gstrPrinterNm As String = ""

    'iniファイル項目
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    ''' <summary>
    ''' The settings dialog overwrites this and gstrIniCSV_WRITE_PATH with trimmed text and copies
    ''' both into the init settings of gobjCommDB.
    ''' </summary>
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日 As Integer
    Public gintIni下代表示 As Integer
    Public gintIniTotalPage As Integer

    'マスター項目
    Public gintSwitchMakerSiire As Integer      '1: 仕入先で集計
    ''' <summary>
    ''' The report joins this prefix, the product number and ".jpg": prefix /img/ and product 123
    ''' give /img/123.jpg, read as a file when one exists, else downloaded.
    ''' </summary>
    Public gstrImageUrl As String = ""
    Public gintSwitchPicture As Integer
    Public gint期首 As Integer
    Public gint締日 As Integer

    '分析
    Public Structure ItemData
        Public intMaker As Integer
        Public strHinban As String
    End Structure
    Public gItemData As ItemData
    ''' <summary>
    ''' The report reads ZONE, the two ranks, HINBAN, NAME, MNAME and the quantity and amount
    ''' columns; ZONE must convert to an Integer indexing gblnZone_Flag.
    ''' </summary>
    Public gdtbMain As New DataTable("Main")
    Public gdecTS_Kosu, gdecTS_Dkei, gdecTS_Ukei As Decimal
    Public gdecTU_Kosu, gdecTU_Dkei, gdecTU_URkei As Decimal
    Public gdecTZ_Kosu, gdecTZ_Dkei, gdecTZ_Ukei As Decimal
    Public gdecTA_kin, gdecTA_ritu As Decimal
    Public gintRbn1_Type As Integer             '縦軸
    Public gintRbn2_Type As Integer             '期間
    Public gintRbn3_Type As Integer             '横軸
    ''' <summary>
    ''' gstrNameT and gstrNameY name the vertical and horizontal axes in the report's subtitle.
    ''' </summary>
    Public gstrNameT As String = ""
    Public gstrNameY As String = ""
    Public gintRank_A As Integer
    Public gintRank_B As Integer
    ''' <summary>
    ''' Seventeen entries, 0 to 16: a ZONE outside that range raises IndexOutOfRangeException when
    ''' the report selects rows; only rows whose flag is True are printed.
    ''' </summary>
    Public gintZone_Count(16) As Integer
    Public gblnZone_Flag(16) As Boolean
    ''' <summary>
    ''' Type 5 also gives rows of 64 points with a picture column (7 rows a page) against 16 points
    ''' (28 rows) for the others.
    ''' </summary>
    Public gintPrintType As Integer             '1 表示, 2 即印字, 3 PDF, 4 画面, 5 画像

    'ファンクションキーの色
    Public gcolB表示 As Color = Color.LightSkyBlue
    Public gcolF表示 As Color = Color.Black
    Public gcolB即印字 As Color = Color.LightGreen
    Public gcolF即印字 As Color = Color.Black
    Public gcolBＰＤＦ As Color = Color.Khaki
    Public gcolFＰＤＦ As Color = Color.Black
    Public gcolBＣＳＶ As Color = Color.Wheat
    Public gcolFＣＳＶ As Color = Color.Black
End Module
