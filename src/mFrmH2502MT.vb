' Drives a 品番 ABC analysis screen: Load prepares the shared connection, global settings and
' company switches, parses the screen-definition XML into the global item arrays and builds the
' empty gdtbMain table. Shown hands those arrays to gFrmプリント範囲, wires its events to the Public
' handlers here and blocks in its ShowDialog. Key 12 runs fnc実行条件チェック, sub条件把握 and Fncデータ取得実行,
' which merges up to five gFrm集計明細 fetches into gdtbMain, then subデータランク処理 and sub分析表示実行. Key 9
' reruns only ranking and display on existing rows. State passes through g-prefixed globals, so
' call order matters.
Imports System.IO
Imports System.Xml.Serialization
Public Class mFrmH2502MT
    ''' <summary>
    ''' Relative path of the screen definition file; subXml_画面定義_Read prefixes it with the system
    ''' directory or the application path, and Shown passes the same relative value on to
    ''' gFrmプリント範囲. Changing it changes both which file is read and where the default file is
    ''' written when none exists.
    ''' </summary>
    Private mstr画面定義_File As String = "\INI\H2502MT_品番ABC分析.xml"

    ''' <summary>
    ''' True only when Load opened the connection itself through pfcDBOpen; when Load found mcnnMate
    ''' already open it reuses that connection and leaves this False, so FormClosed closes the
    ''' connection only when this form opened it.
    ''' </summary>
    Private mblnDBOpen As Boolean               'DBｵｰﾌﾟﾝﾌﾗｸﾞ
    Private mstrXml画面定義_File As String      'xml画面定義ﾌｧｲﾙ名
    ''' <summary>
    ''' Used both to read the definition file and to write the default one in subXML_NoFile, so a
    ''' file created by this form is read back with the same encoding and its Japanese text survives
    ''' the round trip.
    ''' </summary>
    Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    ''' <summary>
    ''' Holds the deserialized screen definition: every field is one comma-separated row that
    ''' subXml_to_項目Data splits and copies into the global item arrays. Its Xmlプリンター value is also
    ''' shown in the header during Shown.
    ''' </summary>
    Public mXml画面定義 As New XmlData
    ''' <summary>
    ''' One serializer for XmlData serves both the read in subXml_画面定義_Read and the default write in
    ''' subXML_NoFile, so the element names in the file are the XmlData field names; renaming a
    ''' field changes which element it maps to.
    ''' </summary>
    Private serializer As New XmlSerializer(GetType(XmlData))
    ''' <summary>
    ''' Record counter for one run: Fncデータ取得実行 zeroes it, adds fetched row counts, and finally
    ''' replaces it with the row count of gdtbMain; gFrmプリント範囲_Out enables F9 and ranks only when it
    ''' ends above zero.
    ''' </summary>
    Private mdecRec_Cnt As Decimal = 0          'ﾚｺｰﾄﾞ件数格納領域
    Private mdecRec_Cnt_M As Decimal = 0          'ﾚｺｰﾄﾞ件数格納領域
    Private mdecRec_Cnt_T As Decimal = 0          'ﾚｺｰﾄﾞ件数格納領域
    Private mTxtBox As NnsTextBox.NnsTextBox  'Fnc12からのコール元判定用
    Private mintTag As Integer          'Fnc12からのコール元判定用
    ''' <summary>
    ''' Raw command-line text captured in Load before the definition file is read, because
    ''' subXml_to_項目Data splits it on commas into gudtCommandData entries 1 to 5.
    ''' </summary>
    Private mstrCommand As String
    ''' <summary>
    ''' Code of the last control reported by gFrmプリント範囲_Got; a repeated Got with the same code is
    ''' skipped without looking at the one-time flags below.
    ''' </summary>
    Private mintBakGot_e As Integer                     '２重Gotガード
    ''' <summary>
    ''' Each of these three flags becomes True after the matching free-selection list (部門, メーカー, 季節)
    ''' has been loaded in gFrmプリント範囲_Got, and nothing in this form resets them, so each list is
    ''' loaded at most once per form instance.
    ''' </summary>
    Private mblnBumonFree_Get As Boolean = False        '自由選択 一度取得済フラグ
    Private mblnMakerFree_Get As Boolean = False
    Private mblnkisetFree_Get As Boolean = False

    'ｺﾝｽﾄﾗｸﾀ
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    'ｳｨﾝﾄﾞｳ閉じた時の処理
    Private Sub mFrmH2502MT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        '担当者コードの保存
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")      'ini担当者更新（後でｷｬｽﾄ変換原因）
        ' Operator code, level and last CSV write path are copied back into the common settings
        ' before psb共通終了 runs, so that call sees the values current at exit; the operator format
        ' pads to five digits, so 42 becomes 00042.
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")            'ini担当Level更新
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast
        '共通終了処理
        Call gobjCommDB.psb共通終了()

        'DBｸﾛｰｽﾞ
        If mblnDBOpen Then
            ' Only a connection opened in Load is closed here; a connection that was already open
            ' when Load ran is left open for whoever opened it.
            gobjCommDB.mcnnMate.Close()
        End If

        'Ver.3.0.17.0　2005/04/13　マスターDisposed追加　st
        gobjCommDB = Nothing
        ' Setting gobjCommDB to Nothing is the signal Load tests right after reading the
        ' definition file. gFrmプリント範囲_Lost likewise returns early once gFrmプリント範囲 has been
        ' released here.
        gobjTenpo = Nothing
        gobjDbnri = Nothing
        gobjBunri = Nothing
        gobjBumon = Nothing
        gobjTanto = Nothing
        gobjSiire = Nothing
        gobjMaker = Nothing
        gobjRegmf = Nothing
        gobjSystm = Nothing
        gobjClass = Nothing
        gobjHinban = Nothing
        gFrmMs_Get = Nothing
        gFrm集計明細 = Nothing
        gFrmプリント範囲 = Nothing

    End Sub

    'ｳｨﾝﾄﾞｳ表示　ロード時
    Private Sub mFrmH2502MT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '共通開始処理
        gstrVER = "Ver " & ProductVersion
        ' The startup path is the base for gobjCommDB.mstrPATH and for the definition file when no
        ' system directory is used, so it is set before pfc共通開始 and before subXml_画面定義_Read.
        gstrAPL_PATH = System.Windows.Forms.Application.StartupPath

        gobjCommDB.mstrPATH = gstrAPL_PATH                 ''ﾕｰｻﾞｰﾕｰｻﾞｰ体験版サーバー対応

        ' If common start-up or the database open fails, a message is shown and End stops the
        ' application at once, so nothing later in Load runs without settings or a connection.
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If
        ' mcnnMate here is the unqualified shared connection. When it is closed, pfcDBOpen opens
        ' one inside gobjCommDB and the shared name is pointed at it, and this form owns it; when
        ' it is already open, gobjCommDB is given that same connection and ownership stays with
        ' its opener.
        If mcnnMate.State = ConnectionState.Closed Then
            'ＤＢｵｰﾌﾟﾝ処理
            If gobjCommDB.pfcDBOpen = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            End If
            mcnnMate = gobjCommDB.mcnnMate
            mblnDBOpen = True
        Else
            gobjCommDB.mcnnMate = mcnnMate
            mblnDBOpen = False
        End If
        ' マスタークラス用コネクトセット
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        ' Every master object receives the same connection in this block and the same gobjCommDB
        ' in the next one; this must happen before the name master, system master, 品番, メーカー and
        ' 仕入先 lookups made later in Load and during analysis.
        gobjDbnri.mcnnMate = gobjCommDB.mcnnMate
        gobjBunri.mcnnMate = gobjCommDB.mcnnMate
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate
        gobjMaker.mcnnMate = gobjCommDB.mcnnMate
        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate
        gobjKmf.mcnnMate = gobjCommDB.mcnnMate
        gobjClass.mcnnMate = gobjCommDB.mcnnMate
        gobjHinban.mcnnMate = gobjCommDB.mcnnMate
        gobjSname.mcnnMate = gobjCommDB.mcnnMate
        gobjRegmf.mcnnMate = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate

        ' The child forms used later (gFrmMs_Get, the aggregation form gFrm集計明細 and the condition
        ' form gFrmプリント範囲) share the connection too; gFrm集計明細 takes it through gcnnMate rather
        ' than mcnnMate.
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate
        gFrm集計明細.gcnnMate = gobjCommDB.mcnnMate
        gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate
        gobjTenpo.mobjcommDB = gobjCommDB
        gobjDbnri.mobjcommDB = gobjCommDB
        gobjBunri.mobjcommDB = gobjCommDB
        gobjBumon.mobjcommDB = gobjCommDB
        gobjTanto.mobjcommDB = gobjCommDB
        gobjSiire.mobjcommDB = gobjCommDB
        gobjMaker.mobjcommDB = gobjCommDB
        gobjRegmf.mobjcommDB = gobjCommDB
        gobjSystm.mobjcommDB = gobjCommDB
        gobjSyohn.mobjcommDB = gobjCommDB
        gobjKmf.mobjcommDB = gobjCommDB
        gobjClass.mobjcommDB = gobjCommDB
        gobjHinban.mobjcommDB = gobjCommDB
        gobjSname.mobjcommDB = gobjCommDB

        gFrmプリント範囲.gobjCommDB = gobjCommDB


        '初期データセット処理
        ''ｼｽﾃﾑ日付取得
        gobjCommDB.pfcGetSysdate()
        'ﾌﾟﾛｸﾞﾗﾑ開始ﾀｲﾑ保存
        gintSTART_Date = gobjCommDB.mintSYSDATE
        ' pfcGetSysdate must run first, because the start date and time are read from the fields
        ' it fills on gobjCommDB.
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time
        ''iniﾌｧｲﾙ項目取得
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintInt複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        'Ver.3.0.14.0　2005/04/07　追加　st
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        'Ver.3.0.14.0　2005/04/07　追加　ed
        '' Ver.2.0.9.2　2003/09/19　追加　st
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        '' Ver.2.0.9.2　2003/09/19　追加　ed
        '' 次回履歴保持
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last

        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH   '2014 01 07
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH   '2014 01 07

        '' ver.2.5.1.3　2004/11/17　st
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        '' ver.2.5.1.3　2004/11/17　ed
        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode       '' ver.1.1.2.0　追加
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック        '' ver.1.1.2.0　追加
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord '' ver.1.1.3.0　追加　2002/04/09
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo      '' ver.1.1.3.2　レポートＮｏ追加
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索            '' ver.1.1.9.2　検索条件追加
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗        '' ver.1.2.0.1 ｶﾞｽﾄ機能　追加
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター    '' ver.1.4.3.4 プリンタ名称取得
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日    ''Ver.2.1.2.5 集Ｋ対応

        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示     'ver.1.1.2.1
        gintIniTotalPage = gobjCommDB.Xml初期設定.XmlTotalPage     'ver.1.1.2.1

        '会社マスタ名称拡張２より、メーカー仕入先切り替えフラグ取得 Ver.3.2.0.0 2005/09/20
        gintSwitchMakerSiire = 0
        ' Company switch read from the name master with key company, 999, 330: its VALUE1 becomes
        ' gintSwitchMakerSiire, which stays 0 when the lookup fails. A value of 1 makes rows from
        ' every fetch except the first key on supplier (GSIIRE) instead of maker, takes names from
        ' the supplier master and groups the queries by supplier.
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 330
            If .fncその他名_get() Then
                gintSwitchMakerSiire = .mudtSNAME(0).mdecVALUE1
            End If
        End With
        'Ver.3.3.0.0　会社マスタ名称拡張２より、イメージＵＲＬ取得追加　Ｓ
        gstrImageUrl = String.Empty
        ' Same lookup pattern with sub code 329: the trimmed NM2 text becomes gstrImageUrl, which
        ' stays empty when the lookup fails. mudtSNAME(0) is reused for every lookup, so each
        ' block sets all three key fields again.
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 329
            If .fncその他名_get() Then
                gstrImageUrl = .mudtSNAME(0).mstrNM2.Trim
            End If
        End With
        'Ver.3.3.0.0　会社マスタ名称拡張２より、イメージＵＲＬ取得追加　Ｅ

        '会社マスタ名称拡張２より、画像使用フラグ取得 Ver.3.6.0.0 2006/08/22
        gintSwitchPicture = 0
        ' Sub code 453 gives gintSwitchPicture from VALUE1, defaulting to 0 when the lookup fails.
        With gobjSname
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 453
            If .fncその他名_get() Then
                gintSwitchPicture = .mudtSNAME(0).mdecVALUE1
            End If
        End With

        'パラメータゲット  2001/11 ﾃｽﾄ合わせ追加
        mstrCommand = Command()

        ' Must follow the Command() capture above, because parsing the definition also splits
        ' mstrCommand into gudtCommandData.
        subXml_画面定義_Read()
        ' A definition file that does not parse has closed the form, and FormClosed has released
        ' the objects used below.
        If gobjCommDB Is Nothing Then Exit Sub

        ' Add 2006/08/21　st
        gobjSystm.subシステム_Clear_All()
        ' The system master for the company supplies the fiscal start and closing day that
        ' Fncデータ取得実行 passes to gobj日付管理; clearing first keeps values from an earlier lookup out of
        ' this one. subMainDataTable_Set then builds gdtbMain's columns once, before any analysis
        ' can fill it.
        gobjSystm.mudtSYSTM(0).mintKAISYA = gintIni会社
        gobjSystm.fncシステム_get()
        gint期首 = gobjSystm.mudtSYSTM(0).mintHAJIME
        gint締日 = gobjSystm.mudtSYSTM(0).mintSIME
        ' Add 2006/08/21　ed

        Call subMainDataTable_Set()

    End Sub

    ''' <summary>
    ''' Runs after Load has succeeded: it hands the definition arrays to the condition form,
    ''' prepares its header and function keys, then blocks in that form's ShowDialog. All analysis
    ''' work happens inside the event handlers wired here while that dialog is open, and when it
    ''' closes this form closes too.
    ''' </summary>
    Private Sub FrmH2502MT_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim i_Max As Integer
        With gFrmプリント範囲
            ''ボタンイベント設定（呼出フォーム側から行うこと）
            AddHandler .Frmプリント範囲_ShownGo, AddressOf Me.gFrmプリント範囲_ShownGo
            ' Each condition-form event is routed to a Public method of this form; gFrmプリント範囲_Out
            ' receives the function-key code and gFrmプリント範囲_Got the code of the control gaining
            ' focus. Shown is raised only on the first display of a form, so each handler is added
            ' once.
            AddHandler .Frmプリント範囲_Disp_New_Go, AddressOf Me.gFrmプリント範囲_Disp_New_Go
            AddHandler .Frmプリント範囲_Out, AddressOf Me.gFrmプリント範囲_Out
            AddHandler .Frmプリント範囲_TxtIn, AddressOf Me.gFrmプリント範囲_TxtIn
            AddHandler .Frmプリント範囲_Lost, AddressOf Me.gFrmプリント範囲_Lost
            AddHandler .Frmプリント範囲_Got, AddressOf Me.gFrmプリント範囲_Got
            AddHandler .Frmプリント範囲_Txtchg, AddressOf Me.gFrmプリント範囲_TxtChg
            AddHandler .Frmプリント範囲_Rbn1Chg, AddressOf Me.gFrmプリント範囲_Rbn1Chg
            AddHandler .Frmプリント範囲_Rbn2Chg, AddressOf Me.gFrmプリント範囲_Rbn2Chg
            AddHandler .Frmプリント範囲_Rbn3Chg, AddressOf Me.gFrmプリント範囲_Rbn3Chg
            AddHandler .Frmプリント範囲_Chk1Chg, AddressOf Me.gFrmプリント範囲_Chk1Chg
            AddHandler .Frmプリント範囲_Chk2chg, AddressOf Me.gFrmプリント範囲_Chk2Chg

            ' The definition arrays are handed over by reference: each ReDim allocates an array
            ' that the next assignment immediately replaces, so the condition form and the globals
            ' end up sharing the same array objects and later edits on either side are seen by
            ' both.
            .mstr画面定義_File = mstr画面定義_File
            ReDim .gudtCommandData(gudtCommandData.Length)
            .gudtCommandData = gudtCommandData
            ReDim .gudtチェックボックス項目Data(gudtチェックボックス項目Data.Length)
            .gudtチェックボックス項目Data = gudtチェックボックス項目Data
            ReDim .gudtラジオボックス項目Data(gudtラジオボックス項目Data.Length)
            .gudtラジオボックス項目Data = gudtラジオボックス項目Data
            ReDim .gudt項目Data(gudt項目Data.Length)
            .gudt項目Data = gudt項目Data
            ' Title item 0 keeps the screen title in Memo1; with the default definition this is
            ' 品番ＡＢＣＺ分析 with its trailing padding removed. gFrmプリント範囲_ShownGo writes the same value
            ' into the header again.
            gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd()
            ''ヘッダー項目設定
            .CntHP.mcntHP_Init()        ''ヘッダー部初期処理
            ' Header slots 0 to 8 hold title, program id, version and the labelled store, terminal
            ' and operator numbers; the ####0 format drops leading zeros, so operator 42 shows as
            ' 42 until slot 8 is redrawn further down.
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_NAME(1) = gstrPGMID
            .CntHP.mcntHP_NAME(2) = gstrVER
            .CntHP.mcntHP_NAME(3) = "店舗番号:"
            .CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0")
            .CntHP.mcntHP_NAME(5) = "端末番号:"
            .CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0")
            .CntHP.mcntHP_NAME(7) = "担当者:"
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")  ''ver.1.1.0.0 Char→担当者に 2000/6/29
            ' The printer name from the definition goes into header slot 11 only when it is
            ' non-blank; the default definition leaves it empty.
            If Len(mXml画面定義.Xmlプリンター.Trim) > 0 Then
                .CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター

            End If
            .CntHP.mcntHP_Disp()
            ''ﾌｧﾝｸｼｮﾝｷｰ設定
            .CntFP.mcntFP_Init()        ''フッター部初期処理
            ''F1
            .CntFP.mcntFPintF_FUNC(0) = True
            .CntFP.mcntFPintF_FUNC(1) = True
            .CntFP.mcntFPstrL_NAME(1) = "F1"            ''stringで渡すこと
            .CntFP.mcntFPstrB_NAME(1) = "終了"
            .CntFP.mcntFPcolBColor(1) = System.Drawing.Color.LightCoral
            .CntFP.mcntFPcolFColor(1) = System.Drawing.Color.Black
            'Ver.3.3.0.1　ＦＫ有効処理追加　2006/05/26
            'F3
            .CntFP.mcntFPintF_FUNC(3) = False
            .CntFP.mcntFPstrL_NAME(3) = "F3"            ''stringで渡すこと
            .CntFP.mcntFPstrB_NAME(3) = "中止"
            .CntFP.mcntFPcolBColor(3) = System.Drawing.Color.LightPink
            .CntFP.mcntFPcolFColor(3) = System.Drawing.Color.Red
            ''''F5
            .CntFP.mcntFPintF_FUNC(5) = True
            .CntFP.mcntFPstrL_NAME(5) = "F5"            ''stringで渡すこと
            .CntFP.mcntFPstrB_NAME(5) = "表示"
            .CntFP.mcntFPcolBColor(5) = gcolB表示
            .CntFP.mcntFPcolFColor(5) = gcolF表示
            ''''F6
            .CntFP.mcntFPintF_FUNC(6) = True
            .CntFP.mcntFPstrL_NAME(6) = "F6"            ''stringで渡すこと
            .CntFP.mcntFPstrB_NAME(6) = "即印字"
            .CntFP.mcntFPcolBColor(6) = gcolB即印字
            .CntFP.mcntFPcolFColor(6) = gcolF即印字
            ''''F7
            .CntFP.mcntFPintF_FUNC(7) = True
            .CntFP.mcntFPstrL_NAME(7) = "F7"            ''stringで渡すこと
            .CntFP.mcntFPstrB_NAME(7) = "ＰＤＦ"
            .CntFP.mcntFPcolBColor(7) = gcolBＰＤＦ
            .CntFP.mcntFPcolFColor(7) = gcolFＰＤＦ
            ''''F8
            .CntFP.mcntFPintF_FUNC(8) = True
            .CntFP.mcntFPstrL_NAME(8) = "F8"            ''stringで渡すこと
            .CntFP.mcntFPstrB_NAME(8) = "ＣＳＶ"       'ver.2.0.2.0 2003/05/11
            .CntFP.mcntFPcolBColor(8) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(8) = gcolFＣＳＶ
            ''''F9
            .CntFP.mcntFPintF_FUNC(9) = True
            .CntFP.mcntFPstrL_NAME(9) = "F9"            ''stringで渡すこと
            .CntFP.mcntFPstrB_NAME(9) = "再分析"
            .CntFP.mcntFPcolBColor(9) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(9) = gcolFＣＳＶ
            ''''F12
            .CntFP.mcntFPintF_FUNC(12) = True
            .CntFP.mcntFPstrL_NAME(12) = "F12"            ''stringで渡すこと
            .CntFP.mcntFPstrB_NAME(12) = "実行"
            .CntFP.mcntFPcolBColor(12) = System.Drawing.Color.White
            .CntFP.mcntFPcolFColor(12) = System.Drawing.Color.Black
            ''''担当者
            .CntFP.mcntFPintF_FUNC(13) = False
            .CntFP.mcntFPstrL_NAME(13) = "F1 "            ''stringで渡すこと
            .CntFP.mcntFPstrB_NAME(13) = "担当者"
            .CntFP.mcntFPcolBColor(13) = System.Drawing.Color.LightGray
            .CntFP.mcntFPcolFColor(13) = System.Drawing.Color.Black

            ''''設定
            .CntFP.mcntFPintF_FUNC(17) = False
            .CntFP.mcntFPstrL_NAME(17) = "F5 "            ''stringで渡すこと
            .CntFP.mcntFPstrB_NAME(17) = "設定"
            .CntFP.mcntFPcolBColor(17) = System.Drawing.Color.LightGray
            .CntFP.mcntFPcolFColor(17) = System.Drawing.Color.Black

            ' Copies the 24 enable flags into the form's Fkey array so both agree before the first
            ' footer draw; the block after the second header draw then overrides specific keys.
            For i_Max = 1 To 24
                .Fkey(i_Max) = .CntFP.mcntFPintF_FUNC(i_Max)
            Next i_Max

            .CntFP.cntsubFP_Disp(1)     ''フッター部初期処理

            ' Clears the condition form's cancel flag before any focus events arrive;
            ' gFrmプリント範囲_Lost clears it again after each focus loss.
            .mblnChk_Cancel = False

            ''フォームコントロールの表示
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
            ' Operator number redrawn zero-padded, so 42 becomes 00042, the same format FormClosed
            ' writes back to the settings.
            .CntHP.mcntHP_Disp()
            ''ファンクションキー設定
            ''''F1,F3,F5,F6--,F7--,F8--,F9--,F10-,F11-,F12,SF1,SF2,SF3
            .Fkey(1) = True
            .Fkey(3) = True
            .Fkey(5) = False
            .Fkey(6) = False
            .Fkey(7) = False
            .Fkey(8) = False
            .Fkey(9) = False
            .Fkey(12) = True
            .Fkey(13) = True
            .Fkey(17) = True
            .subFkey_Function()

            ' Sets gint処理タイプ from the first command parameter before the dialog is shown.
            subCommand_処理()

            ''ShowDialogに変わり、okcancel使わない 2005/04/05
            .ShowDialog()
            ' ShowDialog returns only when the condition form closes, for example through F1 in
            ' gFrmプリント範囲_Out; this form then closes itself and FormClosed releases the shared
            ' objects.
            Me.Close()  ''自分も閉じる add 2006/08/22
        End With

    End Sub
    ''' <summary>
    ''' gint処理タイプ comes from the first command-line parameter: empty text gives 0, otherwise Val
    ''' reads the leading number and CInt converts it, so 3 gives 3, 2abc gives 2 and abc gives 0.
    ''' </summary>
    Private Sub subCommand_処理()
        If gudtCommandData(1).mstrConnand = "" Then
            gint処理タイプ = 0
        Else
            gint処理タイプ = CInt(Val(gudtCommandData(1).mstrConnand))
        End If
    End Sub

#Region "画面定義"
    ''画面定義（XMLで読込、項目定義ｸﾗｽ）

    'xml定義ｸﾗｽ(出力用)SAMPLE
    Public Structure XmlData
        ''' <summary>
        ''' Every field holds one comma-separated definition row whose index 0 is a placeholder the
        ''' parsers skip; XmlSerializer stores each public field as an element named after it. Xml名称
        ''' only documents the column order of the item rows and is not parsed.
        ''' </summary>
        Public Xml名称 As String
        Public Xmlタイトル As String
        Public Xml店舗 As String
        Public Xml年月 As String
        Public Xml日付 As String
        Public Xml大分類 As String
        Public Xml分類 As String
        Public Xml部門 As String
        Public Xml仕入先 As String
        Public Xmlメーカー As String
        Public Xml商品 As String
        Public Xml得意先 As String
        Public Xml担当者 As String
        Public Xmlクラス As String
        Public Xml委託 As String
        Public Xmlレポート As String
        Public Xmlレジ As String

        Public Xml品番 As String
        Public Xmlカラー As String
        Public Xmlサイズ As String

        Public Xml季節 As String
        Public Xml年月日 As String
        Public Xml年月日２ As String

        Public Xml年月日３ As String
        Public Xml年月日４ As String

        Public Xmlチェック1 As String
        Public Xmlチェック2 As String

        Public Xmlラジオ1 As String
        Public Xmlラジオ2 As String
        Public Xmlラジオ3 As String

        Public Xml帳票ヘッダーA As String
        Public Xml帳票ヘッダーB As String
        Public Xml帳票ヘッダーC As String
        Public Xml帳票ヘッダーD As String

        ''' <summary>
        ''' Printer name that subXml_to_項目Data copies to gstrPrinterNm and Shown puts in header slot
        ''' 11; empty in the default file.
        ''' </summary>
        Public Xmlプリンター As String
    End Structure

    ''' <summary>
    ''' Looks for the definition file in the system directory when gintSYS_TYPE is 1, then in the
    ''' application path. A missing file is created from the built-in defaults. A file that fails to
    ''' load or parse shows a message and requests Close, and Load stops after this returns.
    ''' </summary>
    Private Sub subXml_画面定義_Read()
        Dim Exception As Exception

        With gobjCommDB        ''ﾊﾟｽ付見なのでｺﾒﾝﾄ外し
            ' With gintSYS_TYPE 1 the system-directory copy wins when it exists, otherwise the
            ' application path is used; when neither file exists, the defaults are written to the
            ' application path chosen here.
            If .gintSYS_TYPE = 1 Then
                mstrXml画面定義_File = .mstrSYSTEM_DIR & mstr画面定義_File
                If File.Exists(mstrXml画面定義_File) = False Then
                    mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
                End If
            Else
                mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
            End If
        End With

        '初期設定xml読込
        If File.Exists(mstrXml画面定義_File) Then
            Dim objStreamReader As New StreamReader(mstrXml画面定義_File, Shift_JIS)
            Try
                mXml画面定義 = CType(serializer.Deserialize(objStreamReader), XmlData)
                objStreamReader.Close()

                ' Row parsing runs inside the Try as well, so a malformed row, such as a
                ' non-numeric field for CInt or a row with too few commas, takes the same
                ' message-and-close path as unreadable XML.
                subXml_to_項目Data()
            Catch Exception
                With gobjCommDB
                    If .FncGET_MSG(90, 90) Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                objStreamReader.Close()
                Me.Close()

            End Try

        Else
            ' Defaults are written first and then parsed exactly like a file that was read, so the
            ' built-in rows must meet the same column counts and numeric formats as a hand-edited
            ' file.
            subXML_NoFile()
            subXml_to_項目Data()
        End If

    End Sub

    ''初期設定ファイル無いときの処理
    Private Sub subXML_NoFile()
        ' Column-name row for the item rows: Name, Flag, Key, PosX, PosY, Inde, Tabs, Home, Order,
        ' Note, NoteContents, ToTxtFlag, InitFrom, InitTo, NnsMaxByte, CopyFlag, Memo1 and Memo2
        ' correspond to indexes 1 to 18 that sub各項目定義変換処理 reads.
        mXml画面定義.Xml名称 = "Dummy,Name           ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,"
        ' Title row for item 0: Flag 1 enables the first fetch step in Fncデータ取得実行, and Memo1
        ' carries the screen title used as gHeaderTitle.
        mXml画面定義.Xmlタイトル = "Dummy,           ,0001,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,品番ＡＢＣＺ分析                                      ,                  ,"
        ' Store row: Flag 10 takes the store free-selection path in sub集計明細_共通項目作成 when
        ' gintIni処理店舗 is 99999, and forces ToTxtFlag to 0; the range 0 to 99999 and the 5-byte
        ' limit match the 99999 all-stores test there.
        mXml画面定義.Xml店舗 = "Dummy,店舗コード*:   ,0010,003,0220,0110,0001,0001,0003,00001,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　０－９９９９９                   ,                  ,"
        mXml画面定義.Xml年月 = "Dummy,基準年月*:     ,0001,000,0220,0160,0002,0001,0900,00000,0002,年月                  ,000000001,0000000000000,0000000999999,0000000008,00000000,年月を設定してください。                                   ,                  ,"
        mXml画面定義.Xml日付 = "Dummy,対象日付*:     ,0001,001,0220,0185,0003,0001,0900,00000,0002,日付                  ,000000001,0000000000000,0000088888888,0000000007,00000000,基準日付を設定してください。                                   ,                  ,"
        mXml画面定義.Xml大分類 = "Dummy,大分類*:     ,0000,004,0220,0215,0000,0001,0007,00000,0000,大分類                ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml分類 = "Dummy,分類*:         ,0000,005,0220,0265,0000,0001,0006,00000,0000,分類                  ,000000001,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml部門 = "Dummy,アイテム*:     ,0010,006,0220,0215,0004,0001,0005,00001,0000,部門                  ,000000001,0000000000000,0000000009999,0000000004,00000001,アイテムを設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml仕入先 = "Dummy,仕入先*:     ,0000,007,0220,0386,0000,0000,0008,00001,0000,仕入先                ,000000001,0000000000000,0000000999999,0000000006,00000001,仕入先を設定してください。　０－９９９９９９               ,                  ,"
        mXml画面定義.Xmlメーカー = "Dummy,ブランド*: ,0010,008,0220,0265,0005,0001,0009,00001,0000,メーカー              ,000000001,0000000000000,0000999999999,0000000009,00000001,ブランドを設定してください。　０－９９９９９９９９９       ,                  ,"
        mXml画面定義.Xml商品 = "Dummy,商品*:         ,0000,010,0220,0415,0000,0000,0101,00001,0000,商品　　              ,000000001,0000000000000,9999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９           ,                  ,"
        mXml画面定義.Xml得意先 = "Dummy,得意先*:     ,0000,012,0220,0554,0000,0000,0022,00001,0000,得意先　              ,000000001,0000000000000,0000000999999,0000000005,00000001,得意先を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xml担当者 = "Dummy,担当者*:   　,0000,011,0220,0234,0000,0000,0014,00001,0000,担当者　　            ,000000001,0000000000000,0000000099999,0000000005,00000001,担当者を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xmlクラス = "Dummy,クラス*:   　,0000,009,0220,0498,0000,0000,0023,00001,0000,クラス　　            ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"
        ' The 委託 slot is reused for rank settings: InitFrom 70 and InitTo 90 are its bounds, and
        ' the note text names them as the A and B rank cumulative ratios, which sub条件把握 reads from
        ' txt委託From and txt委託To.
        mXml画面定義.Xml委託 = "Dummy,ランク設定 :   ,0001,019,0220,0480,0007,0001,0999,00001,0001,　　累積構成比(Ａランク)　　　　　累積構成比(Ｂランク)    ,000000001,0000000000070,0000000000090,0000000002,00000000,ＡＢランクの累積構成比を設定してください。　             　　　,                  ,"
        mXml画面定義.Xmlレポート = "Dummy,レポート : ,0000,015,0220,0520,0000,0000,0999,00001,0001,レポート　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レポート番号を設定してください。　０－９９９９  　　       ,                  ,"
        mXml画面定義.Xmlレジ = "Dummy,レジ番号 :     ,0000,020,0220,0430,0000,0000,0999,00001,0000,レジ番号　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９  　　      　　 ,                  ,"
        ' 品番 is item 16, the only row whose bounds are parsed as text: InitFrom is blank and
        ' InitTo is a row of z characters, which sub集計明細_共通項目作成 treats as the no-filter upper
        ' bound.
        mXml画面定義.Xml品番 = "Dummy,品番*: 　　　　,0001,021,0220,0315,0006,0000,0030,00001,0000,品番番号　            ,000000001,           ,zzzzzzzzzzzzzzz,0000000015,00000001,品番を設定してください。　　　　　　　　　　　　     　　  ,                  ,"
        mXml画面定義.Xmlカラー = "Dummy,カラー*: 　　,0000,021,0220,0436,0000,0000,1308,00001,0000,カラー　　            ,000000001,0000000000000,0000000000999,0000000003,00000001,カラー番号を設定してください。　　　　　　　　　　　　     ,                  ,"
        mXml画面定義.Xmlサイズ = "Dummy,サイズ*: 　　,0000,021,0220,0486,0000,0000,1306,00001,0000,サイズ                ,000000001,0000000000000,0000000000099,0000000003,00000001,サイズ番号を設定してください。　　　　　　　　　　　　     ,                  ,"
        mXml画面定義.Xml季節 = "Dummy,シーズン*: 　　,0000,021,0220,0340,0000,0001,1303,00001,0000,シーズン              ,000000001,0000000000000,0000000000009,0000000001,00000001,シーズン番号を設定してください。　　　　　　　　　　　　   ,                  ,"
        mXml画面定義.Xml年月日 = "Dummy,  仕入期間*: ,0000,001,0220,0308,0000,0001,0900,00001,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,仕入期間を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日２ = "Dummy,年月日２*: ,0000,001,0220,0436,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日３ = "Dummy,年月日３*: ,0000,001,0220,0486,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日４ = "Dummy,年月日４*: ,0000,001,0220,0536,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        ' Check-box group row: after the placeholder come flag, group caption, X, Y, width and
        ' height, then eight repeats of flag, X, Y and caption at indexes 7 to 38. A box flag of 0
        ' sets its NmFlag False, 1 sets it True and 2 sets it True and pre-ticks it; here 個別店舗 and
        ' 店舗合計 have flag 1 and the rest 0.
        mXml画面定義.Xmlチェック1 = "Dummy,0,プリント店舗,220,430,590,062,1,152,024,個別店舗,1,388,024,店舗合計,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6            ,0,588,014,box7,0,588,014,box8,"
        mXml画面定義.Xmlチェック2 = "Dummy,0,０を印字する,220,500,590,062,1,152,024,数量０を印字する,0,388,024,店舗合計,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,0,588,014,box7,0,588,014,box8,"
        mXml画面定義.Xmlラジオ1 = "　Dummy,1,縦軸項目　　,820,100,180,250,2,040,030,売上数  ,1,040,055,売上額  ,1,040,080,仕入数  ,1,040,105,仕入額  ,1,040,130,在庫数　,1,040,155,在庫額　        ,1,040,180,粗利益率,1,040,205,粗利益額,"
        mXml画面定義.Xmlラジオ2 = "　Dummy,1,期間指定    ,010,100,200,300,1,040,040,日 次   ,1,040,080,週      ,2,040,120,月　次  ,1,040,160,４半期  ,1,040,200,年　次  ,1,040,240,期間指定        ,0,588,014,box7,0,588,014,box8,"
        mXml画面定義.Xmlラジオ3 = "　Dummy,1,横軸項目    ,820,360,180,250,1,040,030,売上数  ,2,040,055,売上額  ,1,040,080,仕入数  ,1,040,105,仕入額  ,1,040,130,在庫数　,1,040,155,在庫額　        ,1,040,180,粗利益率,1,040,205,粗利益額,"
        ' Report header rows carry 30 captions at indexes 1 to 30; the trailing commas keep at
        ' least 31 elements after Split, which sub帳票ヘッダー項目定義変換処理 needs.
        mXml画面定義.Xml帳票ヘッダーA = "Dummy,縦ランク,横ランク,品番,品番名称,ブランド,仕入数量,仕入金額,売上数量,売上金額,粗利益率,粗利益額,在庫数量,在庫金額,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーB = "Dummy,仕入先,品番,在庫数,売上数,仕入数,回転率,      ,        ,        ,      ,      ,        ,        ,      ,      ,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーC = "Dummy,部門,部門名称,売上点数,売上金額,構成比,前年比,売上点数,売上金額,構成比,前年比,売上点数,売上金額,構成比,前年比,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーD = "Dummy,ｱｲﾃﾑ,ｱｲﾃﾑ名称,ﾌﾞﾗﾝﾄﾞ,ﾌﾞﾗﾝﾄﾞ名称,分類小計,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xmlプリンター = ""
        ' False means overwrite rather than append, and Shift_JIS matches the reader in
        ' subXml_画面定義_Read.
        Dim objStreamWriter As New StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        serializer.Serialize(objStreamWriter, mXml画面定義)
        objStreamWriter.Close()
    End Sub

    Private Sub subXml_to_項目Data()
        Dim strHeader() As String
        Dim strCommand() As String

        With mXml画面定義

            gudt項目Data(0).mintHome = 14
            '会社
            strHeader = Split(.Xmlタイトル, ",")
            Call sub各項目定義変換処理(strHeader, 0)
            '店舗
            strHeader = Split(mXml画面定義.Xml店舗, ",")
            Call sub各項目定義変換処理(strHeader, 1)
            '年月
            strHeader = Split(mXml画面定義.Xml年月, ",")
            Call sub各項目定義変換処理(strHeader, 2)
            '日付
            strHeader = Split(mXml画面定義.Xml日付, ",")
            Call sub各項目定義変換処理(strHeader, 3)
            '大分類
            strHeader = Split(mXml画面定義.Xml大分類, ",")
            Call sub各項目定義変換処理(strHeader, 4)
            '分類
            strHeader = Split(mXml画面定義.Xml分類, ",")
            Call sub各項目定義変換処理(strHeader, 5)
            '部門
            strHeader = Split(mXml画面定義.Xml部門, ",")
            Call sub各項目定義変換処理(strHeader, 6)
            '仕入先
            strHeader = Split(mXml画面定義.Xml仕入先, ",")
            Call sub各項目定義変換処理(strHeader, 7)
            'メーカー
            strHeader = Split(mXml画面定義.Xmlメーカー, ",")
            Call sub各項目定義変換処理(strHeader, 8)
            '商品
            strHeader = Split(mXml画面定義.Xml商品, ",")
            Call sub各項目定義変換処理(strHeader, 9)
            '得意先
            strHeader = Split(mXml画面定義.Xml得意先, ",")
            Call sub各項目定義変換処理(strHeader, 10)
            '担当者
            strHeader = Split(mXml画面定義.Xml担当者, ",")
            Call sub各項目定義変換処理(strHeader, 11)
            'クラス
            strHeader = Split(mXml画面定義.Xmlクラス, ",")
            Call sub各項目定義変換処理(strHeader, 12)
            '委託区分
            strHeader = Split(mXml画面定義.Xml委託, ",")
            Call sub各項目定義変換処理(strHeader, 13)
            'レポート
            strHeader = Split(mXml画面定義.Xmlレポート, ",")
            Call sub各項目定義変換処理(strHeader, 14)
            'レジ
            strHeader = Split(mXml画面定義.Xmlレジ, ",")
            Call sub各項目定義変換処理(strHeader, 15)
            '品番
            strHeader = Split(mXml画面定義.Xml品番, ",")
            Call sub各項目定義変換処理(strHeader, 16)
            'カラー
            strHeader = Split(mXml画面定義.Xmlカラー, ",")
            Call sub各項目定義変換処理(strHeader, 17)
            'サイズ
            strHeader = Split(mXml画面定義.Xmlサイズ, ",")
            Call sub各項目定義変換処理(strHeader, 18)
            '季節
            strHeader = Split(mXml画面定義.Xml季節, ",")
            Call sub各項目定義変換処理(strHeader, 19)
            '年月日
            strHeader = Split(mXml画面定義.Xml年月日, ",")
            Call sub各項目定義変換処理(strHeader, 20)
            '年月日２
            strHeader = Split(mXml画面定義.Xml年月日２, ",")
            Call sub各項目定義変換処理(strHeader, 21)
            '年月日３
            strHeader = Split(mXml画面定義.Xml年月日３, ",")
            Call sub各項目定義変換処理(strHeader, 22)
            '年月日４
            strHeader = Split(mXml画面定義.Xml年月日４, ",")
            Call sub各項目定義変換処理(strHeader, 23)

            'チェックボックス1
            strHeader = Split(mXml画面定義.Xmlチェック1, ",")
            ' Check-box groups are stored at indexes 1 and 2 and radio groups at 1 to 3; index 0
            ' of those arrays is not filled here.
            Call subチェックボックス定義変換処理(strHeader, 1)

            'チェックボックス2
            strHeader = Split(mXml画面定義.Xmlチェック2, ",")
            Call subチェックボックス定義変換処理(strHeader, 2)

            'ラジオボックス1
            strHeader = Split(mXml画面定義.Xmlラジオ1, ",")
            Call subラジオボックス定義変換処理(strHeader, 1)
            'ラジオボックス2
            strHeader = Split(mXml画面定義.Xmlラジオ2, ",")
            Call subラジオボックス定義変換処理(strHeader, 2)
            'ラジオボックス3
            strHeader = Split(mXml画面定義.Xmlラジオ3, ",")
            Call subラジオボックス定義変換処理(strHeader, 3)

            '帳票ヘッダー項目
            '帳票ヘッダーA
            strHeader = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
            ' Headers A to D go to indexes 1 to 4 of gudt帳票ヘッダー項目Data.
            Call sub帳票ヘッダー項目定義変換処理(strHeader, 1)

            '帳票ヘッダーB
            strHeader = Split(mXml画面定義.Xml帳票ヘッダーB, ",")
            Call sub帳票ヘッダー項目定義変換処理(strHeader, 2)

            '帳票ヘッダーC
            strHeader = Split(mXml画面定義.Xml帳票ヘッダーC, ",")
            Call sub帳票ヘッダー項目定義変換処理(strHeader, 3)

            '帳票ヘッダーD
            strHeader = Split(mXml画面定義.Xml帳票ヘッダーD, ",")
            Call sub帳票ヘッダー項目定義変換処理(strHeader, 4)

            gstrPrinterNm = mXml画面定義.Xmlプリンター

            ' Split of an empty command line yields one empty element, so gudtCommandData(1)
            ' becomes empty and subCommand_処理 later sets type 0.
            strCommand = Split(mstrCommand, ",")
            Call subＣｏｍｍａｎｄ項目定義変換処理(strCommand)

        End With

    End Sub

    ''' <summary>
    ''' Fills one check-box group from a split row, which needs at least 39 elements or indexing
    ''' fails. CBool turns 0 into False and any non-zero number into True, so flags 1 and 2 both set
    ''' the NmFlag fields, and the checks further down use CInt to tell 2, pre-ticked, apart.
    ''' </summary>
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudtチェックボックス項目Data(intI)
            .mintFlag = CInt(strData(1))
            .mstrGbxNm = strData(2)
            .mintLocationX = CInt(strData(3))
            .mintLocationY = CInt(strData(4))
            .mintSizeWidth = CInt(strData(5))
            .mintSizeHeight = CInt(strData(6))

            .mblnchkNm1Flag = CBool(strData(7))
            .mintchkNm1_X = CInt(strData(8))
            .mintchkNm1_Y = CInt(strData(9))
            .mstrchkNm1 = strData(10).Trim()

            .mblnchkNm2Flag = CBool(strData(11))
            .mintchkNm2_X = CInt(strData(12))
            .mintchkNm2_Y = CInt(strData(13))
            .mstrchkNm2 = strData(14).Trim()


            .mblnchkNm3Flag = CBool(strData(15))
            .mintchkNm3_X = CInt(strData(16))
            .mintchkNm3_Y = CInt(strData(17))
            .mstrchkNm3 = strData(18).Trim()


            .mblnchkNm4Flag = CBool(strData(19))
            .mintchkNm4_X = CInt(strData(20))
            .mintchkNm4_Y = CInt(strData(21))
            .mstrchkNm4 = strData(22).Trim()


            .mblnchkNm5Flag = CBool(strData(23))
            .mintchkNm5_X = CInt(strData(24))
            .mintchkNm5_Y = CInt(strData(25))
            .mstrchkNm5 = strData(26).Trim()


            .mblnchkNm6Flag = CBool(strData(27))
            .mintchkNm6_X = CInt(strData(28))
            .mintchkNm6_Y = CInt(strData(29))
            .mstrchkNm6 = strData(30).Trim()


            .mblnchkNm7Flag = CBool(strData(31))
            .mintchkNm7_X = CInt(strData(32))
            .mintchkNm7_Y = CInt(strData(33))
            .mstrchkNm7 = strData(34).Trim()


            .mblnchkNm8Flag = CBool(strData(35))
            .mintchkNm8_X = CInt(strData(36))
            .mintchkNm8_Y = CInt(strData(37))
            .mstrchkNm8 = strData(38).Trim()

            ' Unlike the radio parser, every box with flag 2 is pre-ticked independently; these
            ' lines only set _Chk to True, never back to False.
            If CInt(strData(7)) = 2 Then
                .mblnchkNm1_Chk = True
            End If
            If CInt(strData(11)) = 2 Then
                .mblnchkNm2_Chk = True
            End If
            If CInt(strData(15)) = 2 Then
                .mblnchkNm3_Chk = True
            End If
            If CInt(strData(19)) = 2 Then
                .mblnchkNm4_Chk = True
            End If
            If CInt(strData(23)) = 2 Then
                .mblnchkNm5_Chk = True
            End If
            If CInt(strData(27)) = 2 Then
                .mblnchkNm6_Chk = True
            End If
            If CInt(strData(31)) = 2 Then
                .mblnchkNm7_Chk = True
            End If
            If CInt(strData(35)) = 2 Then
                .mblnchkNm8_Chk = True
            End If

        End With


    End Sub

    ''' <summary>
    ''' Same field layout as the check-box parser, but the ElseIf chain further down pre-selects
    ''' only the first button whose flag is 2; for example flags 1, 2, 2 select button 2 only.
    ''' </summary>
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudtラジオボックス項目Data(intI)
            .mintFlag = CInt(strData(1))
            .mstrGbxNm = strData(2)
            .mintLocationX = CInt(strData(3))
            .mintLocationY = CInt(strData(4))
            .mintSizeWidth = CInt(strData(5))
            .mintSizeHeight = CInt(strData(6))

            .mblnchkNm1Flag = CBool(strData(7))
            .mintchkNm1_X = CInt(strData(8))
            .mintchkNm1_Y = CInt(strData(9))
            .mstrchkNm1 = strData(10).Trim()

            .mblnchkNm2Flag = CBool(strData(11))
            .mintchkNm2_X = CInt(strData(12))
            .mintchkNm2_Y = CInt(strData(13))
            .mstrchkNm2 = strData(14).Trim()


            .mblnchkNm3Flag = CBool(strData(15))
            .mintchkNm3_X = CInt(strData(16))
            .mintchkNm3_Y = CInt(strData(17))
            .mstrchkNm3 = strData(18).Trim()


            .mblnchkNm4Flag = CBool(strData(19))
            .mintchkNm4_X = CInt(strData(20))
            .mintchkNm4_Y = CInt(strData(21))
            .mstrchkNm4 = strData(22).Trim()


            .mblnchkNm5Flag = CBool(strData(23))
            .mintchkNm5_X = CInt(strData(24))
            .mintchkNm5_Y = CInt(strData(25))
            .mstrchkNm5 = strData(26).Trim()


            .mblnchkNm6Flag = CBool(strData(27))
            .mintchkNm6_X = CInt(strData(28))
            .mintchkNm6_Y = CInt(strData(29))
            .mstrchkNm6 = strData(30).Trim()


            .mblnchkNm7Flag = CBool(strData(31))
            .mintchkNm7_X = CInt(strData(32))
            .mintchkNm7_Y = CInt(strData(33))
            .mstrchkNm7 = strData(34).Trim()


            .mblnchkNm8Flag = CBool(strData(35))
            .mintchkNm8_X = CInt(strData(36))
            .mintchkNm8_Y = CInt(strData(37))
            .mstrchkNm8 = strData(38).Trim()

            If CInt(strData(7)) = 2 Then
                .mblnchkNm1_Chk = True
            ElseIf CInt(strData(11)) = 2 Then
                .mblnchkNm2_Chk = True
            ElseIf CInt(strData(15)) = 2 Then
                .mblnchkNm3_Chk = True
            ElseIf CInt(strData(19)) = 2 Then
                .mblnchkNm4_Chk = True
            ElseIf CInt(strData(23)) = 2 Then
                .mblnchkNm5_Chk = True
            ElseIf CInt(strData(27)) = 2 Then
                .mblnchkNm6_Chk = True
            ElseIf CInt(strData(31)) = 2 Then
                .mblnchkNm7_Chk = True
            ElseIf CInt(strData(35)) = 2 Then
                .mblnchkNm8_Chk = True
            End If

        End With
    End Sub

    ''' <summary>
    ''' Maps one item row by position: 1 name, 2 flag, 3 key, 4 and 5 position, 6 tab index, 7 tab
    ''' stop, 8 home, 9 order, 10 and 11 note, 12 range flag, 13 and 14 initial From and To, 15 max
    ''' bytes, 16 copy flag, 17 and 18 memos. Numeric fields go through CInt or CLng, so leading
    ''' zeros drop, for example 0000088888888 becomes 88888888.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        With gudt項目Data(intI)
            .mstrName = strData(1)
            .mintFlag = CInt(strData(2))
            .mintKey = CInt(strData(3))
            .mintPosX = CInt(strData(4))
            .mintPosY = CInt(strData(5))
            .mintIndex = CInt(strData(6))
            .mintTabStop = CInt(strData(7))
            .mintHome = CInt(strData(8))
            .mintOrder = CInt(strData(9))
            .mintNoteFlag = CInt(strData(10))
            .mstrNoteContents = strData(11)
            ' The From–To flag is kept only for Flag 1 items; for free-selection flags 10 and 11
            ' and for flag 0 it is forced to 0, so outside the free-selection path sub集計明細_共通項目作成
            ' treats such items as single values.
            If .mintFlag = 1 Then
                .mintToTxtFlag = CInt(strData(12))
            Else
                .mintToTxtFlag = 0
            End If
            ' Item 16 (品番) keeps its bounds as text, with only the upper bound trimmed; every
            ' other item converts them to Long.
            If intI = 16 Then
                .mstrInitFrom = strData(13)
                .mstrInitTo = strData(14).Trim()
            Else
                .mlngInitFrom = CLng(strData(13))
                .mlngInitTo = CLng(strData(14))
            End If
            .mintNnsMaxByte = CInt(strData(15))
            .mintCopyFlag = CInt(strData(16))
            .mstrMemo1 = strData(17)
            .mstrMemo2 = strData(18)
        End With
    End Sub

    ''' <summary>
    ''' Copies up to the first five comma-separated command parameters into gudtCommandData 1 to 5;
    ''' extra parameters are ignored and missing ones leave the later entries unchanged.
    ''' </summary>
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)
        Dim intI As Integer

        'Header入力

        For intI = 0 To strData.GetUpperBound(0)
            Select Case intI
                Case 0
                    gudtCommandData(1).mstrConnand = strData(0)
                Case 1
                    gudtCommandData(2).mstrConnand = strData(1)
                Case 2
                    gudtCommandData(3).mstrConnand = strData(2)
                Case 3
                    gudtCommandData(4).mstrConnand = strData(3)
                Case 4
                    gudtCommandData(5).mstrConnand = strData(4)
            End Select
        Next intI
    End Sub

    ''' <summary>
    ''' Copies captions 1 to 30 as they are, padding spaces included; a row with fewer than 31
    ''' elements raises IndexOutOfRangeException.
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        With gudt帳票ヘッダー項目Data(intI)
            .mstrHeaderNm1 = strData(1)
            .mstrHeaderNm2 = strData(2)
            .mstrHeaderNm3 = strData(3)
            .mstrHeaderNm4 = strData(4)
            .mstrHeaderNm5 = strData(5)
            .mstrHeaderNm6 = strData(6)
            .mstrHeaderNm7 = strData(7)
            .mstrHeaderNm8 = strData(8)
            .mstrHeaderNm9 = strData(9)
            .mstrHeaderNm10 = strData(10)
            .mstrHeaderNm11 = strData(11)
            .mstrHeaderNm12 = strData(12)
            .mstrHeaderNm13 = strData(13)
            .mstrHeaderNm14 = strData(14)
            .mstrHeaderNm15 = strData(15)
            .mstrHeaderNm16 = strData(16)
            .mstrHeaderNm17 = strData(17)
            .mstrHeaderNm18 = strData(18)
            .mstrHeaderNm19 = strData(19)
            .mstrHeaderNm20 = strData(20)
            .mstrHeaderNm21 = strData(21)
            .mstrHeaderNm22 = strData(22)
            .mstrHeaderNm23 = strData(23)
            .mstrHeaderNm24 = strData(24)
            .mstrHeaderNm25 = strData(25)
            .mstrHeaderNm26 = strData(26)
            .mstrHeaderNm27 = strData(27)
            .mstrHeaderNm28 = strData(28)
            .mstrHeaderNm29 = strData(29)
            .mstrHeaderNm30 = strData(30)

        End With


    End Sub


#End Region

    '*****************************************
    '*****************************************
    'ダミー処理
    Public Sub gFrmプリント範囲_TxtIn(ByVal e As Integer)
        'テキスト入力後処理
        Dim i As Integer
        i = e

    End Sub

    ''' <summary>
    ''' Runs when the condition form is shown: the title is rewritten and redrawn and the store From
    ''' box gets the focus.
    ''' </summary>
    Public Sub gFrmプリント範囲_ShownGo()
        With gFrmプリント範囲
            .CntHP.mcntHP_NAME(0) = gHeaderTitle        'ver.1.4.1.2 タイトル変更 2001.10/8
            .CntHP.mcntHP_Disp()

            .txt店舗From.Focus()

        End With

    End Sub
    ''' <summary>
    ''' Sets the starting focus. gintIni処理店舗 99999 means the store comes from the screen: with store
    ''' flag 1 the store box is focused, with any other flag, such as free selection 10, the date
    ''' box is focused and the store free-selection list is loaded. A fixed store goes straight to
    ''' the date box.
    ''' </summary>
    Public Sub gFrmプリント範囲_Disp_New_Go()
        With gFrmプリント範囲
            If gintIni処理店舗 = 99999 Then
                If .gudt項目Data(1).mintFlag = 1 Then
                    .txt店舗From.Focus()
                Else
                    .txt年月日From.Focus()
                    .Sub店舗自由選択()
                End If
            Else
                .txt日付From.Focus()
            End If

        End With

    End Sub

    Public Sub gFrmプリント範囲_TxtChg(ByVal e As Integer)
        'テキスト入力後処理
        Dim i As Integer
        With gFrmプリント範囲
            Select Case e
                Case 9
                Case Else
            End Select

        End With

    End Sub
    ''' <summary>
    ''' Returns early once FormClosed has released gFrmプリント範囲. The cancel flag is cleared after
    ''' every focus loss whether or not it was set.
    ''' </summary>
    Public Sub gFrmプリント範囲_Lost(ByVal e As Integer)
        'テキスト入力後処理(ﾌｫｰｶｽを失ったとき処理)
        Dim i As Integer
        If gFrmプリント範囲 Is Nothing Then Exit Sub
        With gFrmプリント範囲
            If .mblnChk_Cancel = False Then
                Select Case e
                    Case Else
                End Select

            End If


            .mblnChk_Cancel = False
        End With

    End Sub

    Public Sub gFrmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select
    End Sub

    Public Sub gFrmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select

    End Sub

    Public Sub gFrmプリント範囲_Rbn3Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select

    End Sub

    Public Sub gFrmプリント範囲_Chk1Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select

    End Sub
    Public Sub gFrmプリント範囲_Chk2Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select

    End Sub

    '自由選択
    Public Sub gFrmプリント範囲_Got(ByVal e As Integer)
        ' e is the code of the control receiving focus: 102 loads the 部門 list, 104 メーカー and 105
        ' 季節. A repeat of the same code is ignored and each list loads only the first time its
        ' code arrives; for example 102, 104, 102 loads 部門 once and メーカー once.
        If mintBakGot_e <> e Then
            mintBakGot_e = e
            With gFrmプリント範囲
                Select Case e
                    Case 102
                        If mblnBumonFree_Get = False Then
                            .Sub部門自由選択()
                            mblnBumonFree_Get = True
                        End If
                    Case 104
                        If mblnMakerFree_Get = False Then
                            .Subメーカー自由選択()
                            mblnMakerFree_Get = True
                        End If
                    Case 105
                        If mblnkisetFree_Get = False Then
                            .Sub季節自由選択()
                            mblnkisetFree_Get = True
                        End If

                End Select
            End With

        End If

    End Sub

    ''' <summary>
    ''' Merges every row of gFrm集計明細.gudtOutTable_1 into gdtbMain; Type selects which columns
    ''' subRowData_Syori and subMain_Update fill: 0 item rows, 1 S_ columns, 2 U_ and margin
    ''' columns, 3 Z_, 4 SZ_. Values other than 0 to 4 merge nothing.
    ''' </summary>
    Private Sub subdtbData_To_dtbMain_Syori(ByVal Type As Integer)
        Dim intRow_Max As Integer
        Dim introw As Integer
        With gFrm集計明細
            Select Case Type
                Case 0
                    intRow_Max = .gudtOutTable_1.Rows.Count
                    For introw = 0 To intRow_Max - 1
                        Call subRowData_Syori(0, .gudtOutTable_1.Rows(introw))
                    Next
                Case 1
                    intRow_Max = .gudtOutTable_1.Rows.Count
                    For introw = 0 To intRow_Max - 1
                        Call subRowData_Syori(1, .gudtOutTable_1.Rows(introw))
                    Next
                Case 2
                    intRow_Max = .gudtOutTable_1.Rows.Count
                    For introw = 0 To intRow_Max - 1
                        Call subRowData_Syori(2, .gudtOutTable_1.Rows(introw))
                    Next
                Case 3
                    intRow_Max = .gudtOutTable_1.Rows.Count
                    For introw = 0 To intRow_Max - 1
                        Call subRowData_Syori(3, .gudtOutTable_1.Rows(introw))
                    Next
                Case 4
                    intRow_Max = .gudtOutTable_1.Rows.Count
                    For introw = 0 To intRow_Max - 1
                        Call subRowData_Syori(4, .gudtOutTable_1.Rows(introw))
                    Next
            End Select
        End With
    End Sub

    ''' <summary>
    ''' The key is the code plus 品番, in the same order as gdtbMain's primary key: the code is GMAKER
    ''' for Type 0 and for every type when gintSwitchMakerSiire is not 1, otherwise GSIIRE. Find
    ''' returns Nothing for a new pair, which becomes an insert; an existing pair has its amounts
    ''' added.
    ''' </summary>
    Private Sub subRowData_Syori(ByVal intTYpe As Integer, ByVal dROW As DataRow)
        Dim objaryKey(1) As Object          '検索用キーオブジェクト
        Dim rowFind As DataRow              '該当行データロウ

        If intTYpe <> 0 AndAlso gintSwitchMakerSiire = 1 Then
            '仕入先切り替え時
            gItemData.intMaker = dROW("GSIIRE")
        Else
            gItemData.intMaker = dROW("GMAKER")
        End If
        gItemData.strHinban = dROW("GHINBAN")

        ' gItemData is a shared global that subMain_Insert reads, so it is set before the insert
        ' call.
        objaryKey(0) = gItemData.intMaker
        objaryKey(1) = gItemData.strHinban

        rowFind = gdtbMain.Rows.Find(objaryKey)
        If rowFind Is Nothing Then
            Call subMain_Insert(intTYpe, dROW)
        Else
            Call subMain_Update(intTYpe, rowFind, dROW)
        End If

    End Sub

    ''' <summary>
    ''' New rows start from the column defaults of subMainDataTable_Set. Type 0 rows take BUMON and
    ''' NAME from the fetched row; other types look them up in the 品番 master, keeping 0 and empty
    ''' text when the lookup fails, and add their amounts through subMain_Update before the row
    ''' joins the table.
    ''' </summary>
    Private Sub subMain_Insert(ByVal intType As Integer, ByVal dRow As DataRow)
        Dim rowNew As DataRow

        rowNew = gdtbMain.NewRow()
        rowNew("MAKER") = gItemData.intMaker            'PRIMARY KEY
        rowNew("HINBAN") = gItemData.strHinban
        If intType = 0 Then
            rowNew("BUMON") = CInt(dRow("HINBAN_KOSU"))
            rowNew("NAME") = CStr(dRow("HINBAN_NAME"))
            'ver.7.7.0.2 メーカー仕入先切り替え対応　2007/5/18
            rowNew("MNAME") = FncMakerSiire_NM_Get(gItemData.intMaker)
        Else
            gobjHinban.sub品番_Clear_All()
            gobjHinban.mintKAISYA = gintIni会社
            gobjHinban.mintMAKER = gItemData.intMaker
            gobjHinban.mstrHINBAN = gItemData.strHinban
            If gobjHinban.Fnc品番_Get() Then

                rowNew("BUMON") = gobjHinban.mudtHINBAN(0).mintITEM
                rowNew("NAME") = gobjHinban.mudtHINBAN(0).mstrHINBAN_Nm
            End If
            'ver.7.7.0.2 メーカー仕入先切り替え対応　2007/5/18
            rowNew("MNAME") = FncMakerSiire_NM_Get(gItemData.intMaker)
            ' subMain_Update works on the still detached row; its columns already hold the
            ' defaults of 0, so the first amounts are added to zero instead of DBNull.
            Call subMain_Update(intType, rowNew, dRow)
        End If
        ' A row with an existing code and 品番 would raise a constraint exception here;
        ' subRowData_Syori calls this only after Find returned Nothing.
        gdtbMain.Rows.Add(rowNew)

    End Sub

    ''' <summary>
    ''' Returns the maker name for the company and code, or empty text when fncMaker_Check fails.
    ''' </summary>
    Private Function FncMaker_NM_Get(ByVal intMaker As Integer) As String
        FncMaker_NM_Get = ""
        With gobjMaker
            .mintKaisya = gintIni会社
            .mintCd = intMaker
            If .fncMaker_Check Then
                FncMaker_NM_Get = .mstrMaker_Name
            End If
        End With
    End Function

    '新設メソッド Ver.7.7.0.2 メーカー仕入先切り替え対応　2007/5/17
    Private Function FncMakerSiire_NM_Get(ByVal intCd As Integer) As String
        ' With the switch at 1 the code stored in MAKER by fetch types 1 to 4 is a supplier code,
        ' so the display name comes from the supplier master; otherwise it comes from the maker
        ' master. Both helpers return empty text when the code is not found.
        If gintSwitchMakerSiire = 1 Then
            'メーカー仕入先切り替え対応として仕入先名返す
            FncMakerSiire_NM_Get = FncSiire_NM_Get(intCd)
        Else
            '従来通りメーカー名返す
            FncMakerSiire_NM_Get = FncMaker_NM_Get(intCd)
        End If
    End Function

    '新設メソッド Ver.7.7.0.2 メーカー仕入先切り替え対応　2007/5/17
    Private Function FncSiire_NM_Get(ByVal intSiire As Integer) As String
        ' Returns the supplier name for the company and code, or empty text when fncSIIRE_Check
        ' fails.
        FncSiire_NM_Get = ""
        With gobjSiire
            .mintKAISYA = gintIni会社
            .mintCD = intSiire
            If .fncSIIRE_Check Then
                FncSiire_NM_Get = .mstrSIIRE_Name
            End If
        End With
    End Function

    ''' <summary>
    ''' Adds the fetched amounts onto the accumulated ones, so several fetched rows for one key sum
    ''' up. Type 0, or any value outside 1 to 4, changes nothing.
    ''' </summary>
    Private Sub subMain_Update(ByVal intType As Integer, ByVal rowFind As DataRow, ByVal dRow As DataRow)
        Select Case intType
            Case 1
                rowFind("S_KOSU") = CDec(rowFind("S_KOSU")) + CDec(dRow("SIRALL_KOSU"))

                rowFind("S_DKEI") = CDec(rowFind("S_DKEI")) + CDec(dRow("SIRALL_DKEI"))
                rowFind("S_UKEI") = CDec(rowFind("S_UKEI")) + CDec(dRow("SIRALL_UKEI"))

            Case 2
                rowFind("U_KOSU") = CDec(rowFind("U_KOSU")) + CDec(dRow("URIALL_KOSU"))
                rowFind("U_DKEI") = CDec(rowFind("U_DKEI")) + CDec(dRow("URIALL_DKEI"))
                rowFind("U_URKEI") = CDec(rowFind("U_URKEI")) + CDec(dRow("URIALL_URKEI"))

                ' Margin is recomputed from the accumulated totals after each addition, not from
                ' the single fetched row: with U_URKEI 1000 and U_DKEI 700, A_KIN is 300 and
                ' A_RITU is 300 / 1000 * 100 = 30.
                Dim decDKEI As Decimal = rowFind("U_DKEI")
                Dim decUKIN As Decimal = rowFind("U_URKEI")
                Dim decA_KIN As Decimal
                decA_KIN = decUKIN - decDKEI
                rowFind("A_KIN") = decA_KIN
                ' When profit or sales is not positive, A_RITU is 0.
                If decA_KIN > 0 And decUKIN > 0 Then
                    rowFind("A_RITU") = decA_KIN / decUKIN * 100
                Else
                    rowFind("A_RITU") = 0
                End If

            ' Types 3 and 4 read the same TOT1 columns; the caller decides which date they
            ' describe, and the type sends them to the Z_ or the SZ_ columns.
            Case 3
                rowFind("Z_KOSU") = CDec(rowFind("Z_KOSU")) + CDec(dRow("TOT1_KOSU"))
                rowFind("Z_DKEI") = CDec(rowFind("Z_DKEI")) + CDec(dRow("TOT1_DKEI"))
                rowFind("Z_UKEI") = CDec(rowFind("Z_UKEI")) + CDec(dRow("TOT1_UKEI"))

            Case 4
                rowFind("SZ_KOSU") = CDec(rowFind("SZ_KOSU")) + CDec(dRow("TOT1_KOSU"))
                rowFind("SZ_DKEI") = CDec(rowFind("SZ_DKEI")) + CDec(dRow("TOT1_DKEI"))
                rowFind("SZ_UKEI") = CDec(rowFind("SZ_UKEI")) + CDec(dRow("TOT1_UKEI"))

        End Select


    End Sub

    ''' <summary>
    ''' Totals gdtbMain into the global gdecT values that the rank routines use as their 100% base.
    ''' gdecTA_ritu is not a sum of ratios but the count of rows with non-zero A_RITU, because ratio
    ''' ranking counts rows; ratios 30, 0 and 12 give 2.
    ''' </summary>
    Private Sub subTotal_Get_Syori()
        Dim rowData As DataRow

        gdecTS_Kosu = 0
        gdecTS_Dkei = 0
        gdecTS_Ukei = 0
        gdecTU_Kosu = 0
        gdecTU_Dkei = 0
        gdecTU_URkei = 0
        gdecTZ_Kosu = 0
        gdecTZ_Dkei = 0
        gdecTZ_Ukei = 0
        gdecTA_kin = 0
        gdecTA_ritu = 0

        Dim introw As Integer
        Dim intRow_Max As Integer
        intRow_Max = gdtbMain.Rows.Count
        For introw = 0 To intRow_Max - 1
            rowData = gdtbMain.Rows(introw)
            gdecTS_Kosu = gdecTS_Kosu + CDec(rowData("S_KOSU"))
            gdecTS_Dkei = gdecTS_Dkei + CDec(rowData("S_DKEI"))
            gdecTS_Ukei = gdecTS_Ukei + CDec(rowData("S_UKEI"))
            gdecTU_Kosu = gdecTU_Kosu + CDec(rowData("U_KOSU"))
            gdecTU_Dkei = gdecTU_Dkei + CDec(rowData("U_DKEI"))
            gdecTU_URkei = gdecTU_URkei + CDec(rowData("U_URKEI"))
            gdecTZ_Kosu = gdecTZ_Kosu + CDec(rowData("Z_KOSU"))
            gdecTZ_Dkei = gdecTZ_Dkei + CDec(rowData("Z_DKEI"))
            gdecTZ_Ukei = gdecTZ_Ukei + CDec(rowData("Z_UKEI"))
            gdecTA_kin = gdecTA_kin + CDec(rowData("A_KIN"))
            If CDec(rowData("A_RITU")) = 0 Then
            Else
                gdecTA_ritu = gdecTA_ritu + 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Defines gdtbMain's columns and key. Columns.Add raises an exception for a name that already
    ''' exists, so this runs once per table, from Load; the sorted copies made by the rank routines
    ''' keep the columns because Clone copies the schema.
    ''' </summary>
    Private Sub subMainDataTable_Set()
        Dim arycols(1) As DataColumn

        ' Clear removes rows only, so the columns and the key stay in place.
        gdtbMain.Clear()

        arycols(0) = gdtbMain.Columns.Add("MAKER", GetType(Integer))        'COLUMN 1
        arycols(1) = gdtbMain.Columns.Add("HINBAN", GetType(String))        'COLUMN 2
        gdtbMain.Columns("MAKER").DefaultValue = 0                          'DEFAULT VALUE
        gdtbMain.Columns("HINBAN").DefaultValue = ""                        'DEFAULT VALUE

        ' The two-column key MAKER, HINBAN is what Rows.Find in subRowData_Syori searches with, in
        ' this order.
        gdtbMain.PrimaryKey = arycols                                       'PRIMARY KEY ASSIGN

        ' Every value column has a default of 0 or empty text, so rows created with NewRow never
        ' hold DBNull and the CDec sums and totals can read any column.
        gdtbMain.Columns.Add("BUMON", GetType(Integer))
        gdtbMain.Columns("BUMON").DefaultValue = 0
        gdtbMain.Columns.Add("NAME", GetType(String))
        gdtbMain.Columns("NAME").DefaultValue = ""
        gdtbMain.Columns.Add("MNAME", GetType(String))
        gdtbMain.Columns("MNAME").DefaultValue = ""
        gdtbMain.Columns.Add("UKIN", GetType(Decimal))
        gdtbMain.Columns("UKIN").DefaultValue = 0
        gdtbMain.Columns.Add("UKINS", GetType(Decimal))
        gdtbMain.Columns("UKINS").DefaultValue = 0
        gdtbMain.Columns.Add("S_KOSU", GetType(Decimal))
        gdtbMain.Columns("S_KOSU").DefaultValue = 0
        gdtbMain.Columns.Add("S_DKEI", GetType(Decimal))        'GRS原価
        gdtbMain.Columns("S_DKEI").DefaultValue = 0
        gdtbMain.Columns.Add("S_UKEI", GetType(Decimal))        'UTI金額
        gdtbMain.Columns("S_UKEI").DefaultValue = 0
        gdtbMain.Columns.Add("U_KOSU", GetType(Decimal))
        gdtbMain.Columns("U_KOSU").DefaultValue = 0
        gdtbMain.Columns.Add("U_DKEI", GetType(Decimal))        'GRS売変塗算売上
        gdtbMain.Columns("U_DKEI").DefaultValue = 0
        gdtbMain.Columns.Add("U_URKEI", GetType(Decimal))       'UTI売変塗算売上
        gdtbMain.Columns("U_URKEI").DefaultValue = 0
        gdtbMain.Columns.Add("Z_KOSU", GetType(Decimal))
        gdtbMain.Columns("Z_KOSU").DefaultValue = 0
        gdtbMain.Columns.Add("Z_DKEI", GetType(Decimal))
        gdtbMain.Columns("Z_DKEI").DefaultValue = 0
        gdtbMain.Columns.Add("Z_UKEI", GetType(Decimal))
        gdtbMain.Columns("Z_UKEI").DefaultValue = 0
        gdtbMain.Columns.Add("A_RITU", GetType(Decimal))
        gdtbMain.Columns("A_RITU").DefaultValue = 0
        gdtbMain.Columns.Add("A_KIN", GetType(Decimal))
        gdtbMain.Columns("A_KIN").DefaultValue = 0
        gdtbMain.Columns.Add("T_RANKU", GetType(Integer))
        gdtbMain.Columns("T_RANKU").DefaultValue = 0
        gdtbMain.Columns.Add("Y_RANKU", GetType(Integer))
        gdtbMain.Columns("Y_RANKU").DefaultValue = 0
        gdtbMain.Columns.Add("ZONE", GetType(Integer))
        gdtbMain.Columns("ZONE").DefaultValue = 0
        gdtbMain.Columns.Add("SZ_KOSU", GetType(Decimal))
        gdtbMain.Columns("SZ_KOSU").DefaultValue = 0
        gdtbMain.Columns.Add("SZ_DKEI", GetType(Decimal))
        gdtbMain.Columns("SZ_DKEI").DefaultValue = 0
        gdtbMain.Columns.Add("SZ_UKEI", GetType(Decimal))
        gdtbMain.Columns("SZ_UKEI").DefaultValue = 0

    End Sub

    ''' <summary>
    ''' Handles function keys from the condition form; e is the key code, acted on for 1, 9, 12 and
    ''' 17. The progress bar maximum is set to 23, the last step that subデータランク処理 reports.
    ''' </summary>
    Private Sub gFrmプリント範囲_Out(ByVal e As Integer)
        '情報設定
        Dim result As DialogResult
        With gFrmプリント範囲
            .CntFP.mcntFPintPbar(0) = 23
            .CntFP.mcntFPintPbar(1) = 0            ''ステータスバー初期処理
            .CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(5)        ''フッター部メッセージ

            Select Case e
                ' 17 is the 設定 button; after the settings dialog closes the footer is redrawn.
                Case 17
                    '設定 2014 01 07
                    Dim frmSt As FrmH2502MT_設定
                    frmSt = New FrmH2502MT_設定()
                    frmSt.ShowDialog()
                    frmSt = Nothing
                    .CntFP.cntsubFP_Disp(1)     ''フッター部初期処理
                ' The operator entered on the condition form is copied to the global before both
                ' forms close, so FormClosed writes it back to the settings.
                Case 1
                    glngIni担当者 = .glngIni担当者
                    .Close()
                    Me.Close()
                ' Re-analysis needs rows from an earlier F12 run. sub条件把握 rereads every option,
                ' but ranking uses only the axis types and rank ratios, which is why the message
                ' limits it to those; other changes need F12 to fetch again.
                Case 9      '再分析
                    If gdtbMain.Rows.Count > 0 Then
                        '再分析は、ランク設定・縦軸項目・横軸項目 の変更のみ対応します

                        '他の項目を変更した場合は、実行にて処理をしてください。
                        result = MessageBox.Show(Me, "再分析は、ランク設定・縦軸項目・横軸項目 の変更のみ対応します" & vbNewLine & vbNewLine & _
                                "他の項目を変更した場合は、実行にて処理をしてください。", "", MessageBoxButtons.OKCancel)
                        If result = DialogResult.OK Then
                            Call sub条件把握()
                            Call subデータランク処理()
                            Call sub分析表示実行()
                        End If
                    End If
                ' Full run: check the condition form's error flag, read the options, fetch and
                ' merge the data, then rank and display only if the fetch finished and left rows
                ' in gdtbMain. A cancelled fetch or an empty result stops here with F9 unchanged.
                Case 12

                    If fnc実行条件チェック() = True Then

                        Call sub条件把握()

                        If Fncデータ取得実行() Then

                            ' mdecRec_Cnt holds gdtbMain's row count at this point.
                            If mdecRec_Cnt > 0 Then

                                '単一ファンクション設定
                                .Fkey(9) = True             '再分析 実行後可能に
                                .subFkey_Function()

                                Call subデータランク処理()
                                Call sub分析表示実行()
                            End If
                        End If
                    End If
            End Select
        End With
        e = 0
    End Sub


    ''' <summary>
    ''' Returns True unless the condition form reports an input error through mblnERR_On; then
    ''' message 17 is placed in its footer and False stops the run.
    ''' </summary>
    Private Function fnc実行条件チェック() As Boolean
        fnc実行条件チェック = True

        With gFrmプリント範囲
            If .mblnERR_On Then
                With gobjCommDB
                    If .FncGET_MSG(17, 17) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With

                .CntFP.cntsubFP_Disp(5)
                Return False
            End If
        End With
    End Function


#Region "分析処理"


    ''' <summary>
    ''' Reads the condition form's options into globals. Each group starts at 0 and the checked
    ''' button sets its number, 1 to 8; if none is checked the type stays 0 and the rank routines
    ''' give every row rank 0. gstrNameT and gstrNameY take the checked button's caption and keep
    ''' their old value when none is checked.
    ''' </summary>
    Private Sub sub条件把握()
        gintRbn1_Type = 0
        gintRbn2_Type = 0
        gintRbn3_Type = 0

        With gFrmプリント範囲
            If .rbn1_1.Checked = True Then
                gintRbn1_Type = 1
                gstrNameT = .rbn1_1.Text
            End If
            If .rbn1_2.Checked = True Then
                gintRbn1_Type = 2
                gstrNameT = .rbn1_2.Text
            End If
            If .rbn1_3.Checked = True Then
                gintRbn1_Type = 3
                gstrNameT = .rbn1_3.Text
            End If
            If .rbn1_4.Checked = True Then
                gintRbn1_Type = 4
                gstrNameT = .rbn1_4.Text
            End If
            If .rbn1_5.Checked = True Then
                gintRbn1_Type = 5
                gstrNameT = .rbn1_5.Text
            End If
            If .rbn1_6.Checked = True Then
                gintRbn1_Type = 6
                gstrNameT = .rbn1_6.Text
            End If
            If .rbn1_7.Checked = True Then
                gintRbn1_Type = 7
                gstrNameT = .rbn1_7.Text
            End If
            If .rbn1_8.Checked = True Then
                gintRbn1_Type = 8
                gstrNameT = .rbn1_8.Text
            End If

            ' Period type 6 is the explicit date range; types 1 to 5 are derived from one date in
            ' Fncデータ取得実行.
            If .rbn2_1.Checked = True Then
                gintRbn2_Type = 1
            End If
            If .rbn2_2.Checked = True Then
                gintRbn2_Type = 2
            End If
            If .rbn2_3.Checked = True Then
                gintRbn2_Type = 3
            End If
            If .rbn2_4.Checked = True Then
                gintRbn2_Type = 4
            End If
            If .rbn2_5.Checked = True Then
                gintRbn2_Type = 5
            End If
            If .rbn2_6.Checked = True Then
                gintRbn2_Type = 6
            End If
            If .rbn2_7.Checked = True Then
                gintRbn2_Type = 7
            End If
            If .rbn2_8.Checked = True Then
                gintRbn2_Type = 8
            End If


            If .rbn3_1.Checked = True Then
                gintRbn3_Type = 1
                gstrNameY = .rbn3_1.Text
            End If
            If .rbn3_2.Checked = True Then
                gintRbn3_Type = 2
                gstrNameY = .rbn3_2.Text
            End If
            If .rbn3_3.Checked = True Then
                gintRbn3_Type = 3
                gstrNameY = .rbn3_3.Text
            End If
            If .rbn3_4.Checked = True Then
                gintRbn3_Type = 4
                gstrNameY = .rbn3_4.Text
            End If
            If .rbn3_5.Checked = True Then
                gintRbn3_Type = 5
                gstrNameY = .rbn3_5.Text
            End If
            If .rbn3_6.Checked = True Then
                gintRbn3_Type = 6
                gstrNameY = .rbn3_6.Text
            End If
            If .rbn3_7.Checked = True Then
                gintRbn3_Type = 7
                gstrNameY = .rbn3_7.Text
            End If
            If .rbn3_8.Checked = True Then
                gintRbn3_Type = 8
                gstrNameY = .rbn3_8.Text
            End If


            '委託設定
            gintRank_A = CInt(.txt委託From.Text)
            ' The A and B cumulative ratios in percent; CInt needs numeric text in both boxes.
            gintRank_B = CInt(.txt委託To.Text)

        End With

    End Sub

    ''' <summary>
    ''' Vertical ranking: gdtbMain is rebuilt in descending order of the chosen measure, then walked
    ''' top to bottom. Rows with value 0 get rank 0; others get 3 while the running total is below
    ''' A% of the grand total, 2 while below B%, otherwise 1. With total 1000, A 70 and B 90, values
    ''' 500, 300, 150, 50 give running totals 500, 800, 950, 1000 and ranks 3, 2, 1, 1.
    ''' </summary>
    Private Sub subたてランク処理()
        Dim decデータ As Decimal
        Dim definRanku1 As Decimal
        Dim definRanku2 As Decimal
        Dim decデータランク As Decimal
        Dim decRanku1 As Decimal
        Dim decRanku2 As Decimal
        Dim strSort As String
        Dim dtb並替 As DataTable
        Dim intRank_A As Integer
        Dim intRank_B As Integer
        Dim introw As Integer
        Dim intRow_Max As Integer
        Dim rowData As DataRow


        strSort = ""
        intRank_A = gintRank_A
        intRank_B = gintRank_B

        ' Each type sorts by its measure with a second measure as tie-break and takes its 100%
        ' base from subTotal_Get_Syori; type 0 leaves the sort empty and the base at 0.
        Select Case gintRbn1_Type
            Case 1
                strSort = " U_KOSU DESC , U_URKEI DESC　"
                decデータランク = gdecTU_Kosu       ''売変塗算数量
            Case 2
                strSort = " U_URKEI DESC , U_KOSU DESC "
                decデータランク = gdecTU_URkei      ''売変塗算売変塗算売上
            Case 3
                strSort = " S_KOSU DESC , S_UKEI DESC "
                decデータランク = gdecTS_Kosu       ''仕入数量
            Case 4
                strSort = " S_UKEI DESC , S_KOSU DESC "
                decデータランク = gdecTS_Ukei       ''UTI金額
            Case 5
                strSort = " Z_KOSU DESC , Z_UKEI DESC "
                decデータランク = gdecTZ_Kosu       ''在庫数
            Case 6
                strSort = " Z_UKEI DESC , Z_KOSU DESC "
                decデータランク = gdecTZ_Ukei       ''在庫
            Case 7
                strSort = " A_RITU DESC , A_KIN  DESC "
                decデータランク = gdecTA_ritu     ''粗利益率
            Case 8
                strSort = " A_KIN  DESC　, A_RITU DESC "
                decデータランク = gdecTA_kin       ''粗利益額
        End Select

        'ソート順にてデータtable作成
        Dim dv = gdtbMain.DefaultView
        ' Clone copies schema and key without rows; importing rows in DefaultView order makes the
        ' table's row order the rank order, which the loop below depends on.
        dtb並替 = gdtbMain.Clone()
        dv.Sort = strSort
        For Each dr As DataRowView In dv
            dtb並替.ImportRow(dr.Row)
        Next
        ' The old table is emptied and the global now points at the sorted copy, so anything still
        ' holding the old reference sees no rows.
        gdtbMain.Clear()
        gdtbMain = dtb並替

        ' decRanku1 is the running total, or for type 7 the running row count; it restarts on
        ' every call.
        decデータ = 0
        decRanku1 = 0
        intRow_Max = gdtbMain.Rows.Count
        For introw = 0 To intRow_Max - 1
            rowData = gdtbMain.Rows(introw)
            Select Case gintRbn1_Type
                Case 1
                    decデータ = rowData("U_KOSU")       ''売変塗算数量
                Case 2
                    decデータ = rowData("U_URKEI")      ''売変塗算売変塗算売上
                Case 3
                    decデータ = rowData("S_KOSU")       ''仕入数量
                Case 4
                    decデータ = rowData("S_UKEI")       ''UTI金額
                Case 5
                    decデータ = rowData("Z_KOSU")       ''在庫数
                Case 6
                    decデータ = rowData("Z_UKEI")       ''在庫売変塗算売上
                Case 7
                    decデータ = rowData("A_RITU")     ''粗利益率
                Case 8
                    decデータ = rowData("A_KIN")      ''粗利益額

            End Select

            ' Zero rows are skipped without adding to the running total, so they never shift the
            ' ranks of the rows after them.
            If decデータ = 0 Then
                rowData("T_RANKU") = 0
            Else
                ' For the margin ratio, ranks use row counts: the base is the number of non-zero
                ' ratio rows and the A limit is the top 100 − A percent. With 10 such rows, A 70
                ' and B 90 the limits are 3 and 9, so rows 1 to 2 get rank 3, rows 3 to 8 rank 2
                ' and rows 9 to 10 rank 1.
                If gintRbn1_Type = 7 Then
                    definRanku1 = decデータランク * (100 - intRank_A) / 100     ''上Aランク条件
                    definRanku2 = decデータランク * intRank_B / 100             ''下　　　　　〃
                    decRanku1 = decRanku1 + 1
                Else
                    definRanku1 = decデータランク * intRank_A / 100             ''上Aランク条件
                    definRanku2 = decデータランク * intRank_B / 100             ''下　　　　　〃
                    decRanku1 = decRanku1 + decデータ
                End If

                ' Rank 1 is the fallback; the two tests below can only raise it.
                rowData("T_RANKU") = 1

                If decRanku1 < definRanku2 Then
                    rowData("T_RANKU") = 2
                End If

                ' The A test comes last, so a row below both limits ends at 3.
                If decRanku1 < definRanku1 Then
                    rowData("T_RANKU") = 3
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Horizontal ranking, the same steps as subたてランク処理 but driven by gintRbn3_Type and writing
    ''' Y_RANKU. It runs after the vertical pass and sorts again, so afterwards gdtbMain is in
    ''' horizontal-measure order while T_RANKU keeps the vertical result.
    ''' </summary>
    Private Sub subよこランク処理()
        Dim decデータ As Decimal
        Dim definRanku1 As Decimal
        Dim definRanku2 As Decimal
        Dim decデータランク As Decimal
        Dim decRanku1 As Decimal
        Dim decRanku2 As Decimal
        Dim strSort As String
        Dim dtb並替 As DataTable
        Dim intRank_A As Integer
        Dim intRank_B As Integer
        Dim introw As Integer
        Dim intRow_Max As Integer
        Dim rowData As DataRow

        strSort = ""
        intRank_A = gintRank_A
        intRank_B = gintRank_B

        Select Case gintRbn3_Type
            Case 1
                strSort = " U_KOSU DESC , U_URKEI DESC　"
                decデータランク = gdecTU_Kosu       ''売変塗算数量
            Case 2
                strSort = " U_URKEI DESC , U_KOSU DESC "
                decデータランク = gdecTU_URkei      ''売変塗算売変塗算売上
            Case 3
                strSort = " S_KOSU DESC , S_UKEI DESC "
                decデータランク = gdecTS_Kosu       ''仕入数量
            Case 4
                strSort = " S_UKEI DESC , S_KOSU DESC "
                decデータランク = gdecTS_Ukei       ''UTI金額
            Case 5
                strSort = " Z_KOSU DESC , Z_UKEI DESC "
                decデータランク = gdecTZ_Kosu       ''在庫数
            Case 6
                strSort = " Z_UKEI DESC , Z_KOSU DESC "
                decデータランク = gdecTZ_Ukei       ''在庫
            Case 7
                strSort = " A_RITU DESC , A_KIN DESC  "
                decデータランク = gdecTA_ritu     ''粗利益率
            Case 8
                strSort = " A_KIN  DESC　, A_RITU DESC "
                decデータランク = gdecTA_kin       ''粗利益額
        End Select

        'ソート順にてデータtable作成
        Dim dv = gdtbMain.DefaultView
        dtb並替 = gdtbMain.Clone()
        dv.Sort = strSort
        For Each dr As DataRowView In dv
            dtb並替.ImportRow(dr.Row)
        Next
        gdtbMain.Clear()
        ' T_RANKU values travel with the rows through ImportRow, so the vertical ranks survive
        ' this re-sort.
        gdtbMain = dtb並替

        decデータ = 0
        decRanku1 = 0
        intRow_Max = gdtbMain.Rows.Count
        For introw = 0 To intRow_Max - 1
            rowData = gdtbMain.Rows(introw)
            Select Case gintRbn3_Type
                Case 1
                    decデータ = rowData("U_KOSU")       ''売変塗算数量
                Case 2
                    decデータ = rowData("U_URKEI")      ''売変塗算売変塗算売上
                Case 3
                    decデータ = rowData("S_KOSU")       ''仕入数量
                Case 4
                    decデータ = rowData("S_UKEI")       ''UTI金額
                Case 5
                    decデータ = rowData("Z_KOSU")       ''在庫数
                Case 6
                    decデータ = rowData("Z_UKEI")       ''在庫売変塗算売上
                Case 7
                    decデータ = rowData("A_RITU")     ''粗利益率
                Case 8
                    decデータ = rowData("A_KIN")      ''粗利益額

            End Select

            If decデータ = 0 Then
                rowData("Y_RANKU") = 0
            Else
                If gintRbn3_Type = 7 Then
                    definRanku1 = decデータランク * (100 - intRank_A) / 100     ''上Aランク条件
                    definRanku2 = decデータランク * intRank_B / 100             ''下　　　　　〃
                    decRanku1 = decRanku1 + 1
                Else
                    definRanku1 = decデータランク * intRank_A / 100             ''上Aランク条件
                    definRanku2 = decデータランク * intRank_B / 100             ''下　　　　　〃
                    decRanku1 = decRanku1 + decデータ
                End If

                rowData("Y_RANKU") = 1

                If decRanku1 < definRanku2 Then
                    rowData("Y_RANKU") = 2
                End If

                If decRanku1 < definRanku1 Then
                    rowData("Y_RANKU") = 3
                End If
            End If


        Next

    End Sub

    ''' <summary>
    ''' Combines the two ranks into a zone from 1 to 16 and counts rows per zone in gintZone_Count.
    ''' Zone equals (3 − T_RANKU) × 4 + (3 − Y_RANKU) + 1, so ranks 3 and 3 give zone 1, 3 and 0
    ''' zone 4, 2 and 1 zone 7, 0 and 0 zone 16.
    ''' </summary>
    Private Sub subランクアイテム数()
        Dim introw As Integer
        Dim intRow_Max As Integer
        Dim intTate As Integer
        Dim intYoko As Integer

        ' Counts are reset on every call, so an F9 re-analysis does not add to earlier counts;
        ' index 0 is not touched here.
        For introw = 1 To 16
            gintZone_Count(introw) = 0
        Next
        intRow_Max = gdtbMain.Rows.Count
        Dim rowData As DataRow
        For introw = 0 To intRow_Max - 1
            rowData = gdtbMain.Rows(introw)
            intTate = rowData("T_RANKU")
            intYoko = rowData("Y_RANKU")
            Select Case intTate
                Case 3
                    Select Case intYoko
                        Case 3
                            rowData("ZONE") = 1
                            gintZone_Count(1) += 1
                        Case 2
                            rowData("ZONE") = 2
                            gintZone_Count(2) += 1
                        Case 1
                            rowData("ZONE") = 3
                            gintZone_Count(3) += 1
                        Case 0
                            rowData("ZONE") = 4
                            gintZone_Count(4) += 1
                    End Select
                Case 2
                    Select Case intYoko
                        Case 3
                            rowData("ZONE") = 5
                            gintZone_Count(5) += 1
                        Case 2
                            rowData("ZONE") = 6
                            gintZone_Count(6) += 1
                        Case 1
                            rowData("ZONE") = 7
                            gintZone_Count(7) += 1
                        Case 0
                            rowData("ZONE") = 8
                            gintZone_Count(8) += 1
                    End Select
                Case 1
                    Select Case intYoko
                        Case 3
                            rowData("ZONE") = 9
                            gintZone_Count(9) += 1
                        Case 2
                            rowData("ZONE") = 10
                            gintZone_Count(10) += 1
                        Case 1
                            rowData("ZONE") = 11
                            gintZone_Count(11) += 1
                        Case 0
                            rowData("ZONE") = 12
                            gintZone_Count(12) += 1
                    End Select
                Case 0
                    Select Case intYoko
                        Case 3
                            rowData("ZONE") = 13
                            gintZone_Count(13) += 1
                        Case 2
                            rowData("ZONE") = 14
                            gintZone_Count(14) += 1
                        Case 1
                            rowData("ZONE") = 15
                            gintZone_Count(15) += 1
                        Case 0
                            rowData("ZONE") = 16
                            gintZone_Count(16) += 1
                    End Select

            End Select
        Next


    End Sub

#End Region

#Region "gFrm集計明細設定"


    ''' <summary>
    ''' Turns the condition form's entries into WHERE parameters of gFrm集計明細.gPara基本. For each item,
    ''' From 0 with To at or above the item's maximum means no filter; otherwise the filter flag is
    ''' set and the range is From–To when ToTxtFlag is 1, else From–From. So 大分類 10 to 20 gives
    ''' 10–20 with ToTxtFlag 1 and 10–10 without. CLng needs numeric text in each box.
    ''' </summary>
    Private Sub sub集計明細_共通項目作成()
        With gFrm集計明細

            '***共通項目 基本****
            '店舗（単一）
            If gudt項目Data(1).mintFlag <> 0 Then
                ' Store filter, when the store item's flag is non-zero: a gintIni処理店舗 other than
                ' 99999 filters on that single store; with 99999 the screen decides, using the
                ' selected-store list for flags 10 and 11 or the From–To boxes otherwise.
                If gintIni処理店舗 = 99999 Then
                    'Ver.3.3.0.0　店舗FROM-TO対応　Ｓ
                    If gudt項目Data(1).mintFlag = 10 Or gudt項目Data(1).mintFlag = 11 Then
                        Call sub店舗_範囲_To_集計()
                    Else
                        'Ver.3.3.0.0　店舗FROM-TO対応　Ｅ
                        If CLng(gFrmプリント範囲.txt店舗From.Text) = 0 And CLng(gFrmプリント範囲.txt店舗To.Text) >= 99999 Then       ''店舗全体
                            .gPara基本(3).blnWhereFlag = False
                        Else            '複数店舗----> 単一に変更時対応 2013 01 23
                            .gPara基本(3).blnWhereFlag = True
                            .gPara基本(3).lngFrom = CLng(gFrmプリント範囲.txt店舗From.Text)     ''店舗ｘ→Ｙ
                            .gPara基本(3).lngTo = CLng(gFrmプリント範囲.txt店舗To.Text)         ''店舗ｘ→Ｙ
                        End If
                    End If     'Ver.3.3.0.0
                Else
                    .gPara基本(3).blnWhereFlag = True
                    .gPara基本(3).lngFrom = gintIni処理店舗
                    .gPara基本(3).lngTo = gintIni処理店舗
                End If
            End If

            '大分類
            If gudt項目Data(4).mintFlag = 1 Then
                ' Item and parameter slot numbers differ: 大分類 4→4, 分類 5→5, 部門 6→6, 仕入先 7→7, メーカー
                ' 8→8, クラス 12→9, 商品 9→10, 担当者 11→11, 得意先 10→12, レポート 14→15, レジ 15→20, 品番 16→26,
                ' カラー 17→27, サイズ 18→28, 季節 19→29.
                If CLng(gFrmプリント範囲.txt大分類From.Text) = 0 And CLng(gFrmプリント範囲.txt大分類To.Text) >= 9999 Then
                Else
                    .gPara基本(4).blnWhereFlag = True
                    If gudt項目Data(4).mintToTxtFlag = 1 Then                                            ''範囲指定
                        .gPara基本(4).lngFrom = CLng(gFrmプリント範囲.txt大分類From.Text)      ''大分類ｘ→Ｙ
                        .gPara基本(4).lngTo = CLng(gFrmプリント範囲.txt大分類To.Text)        ''大分類ｘ→Ｙ
                    Else
                        .gPara基本(4).lngFrom = CLng(gFrmプリント範囲.txt大分類From.Text)     ''大分類ｘ→Ｙ
                        .gPara基本(4).lngTo = CLng(gFrmプリント範囲.txt大分類From.Text)        ''大分類ｘ→Ｙ
                    End If
                End If
            End If

            '分類
            If gudt項目Data(5).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt分類From.Text) = 0 And CLng(gFrmプリント範囲.txt分類To.Text) >= 9999 Then
                Else
                    .gPara基本(5).blnWhereFlag = True
                    If gudt項目Data(5).mintToTxtFlag = 1 Then                                            ''範囲指定
                        .gPara基本(5).lngFrom = CLng(gFrmプリント範囲.txt分類From.Text)      ''分類ｘ→Ｙ
                        .gPara基本(5).lngTo = CLng(gFrmプリント範囲.txt分類To.Text)        ''分類ｘ→Ｙ
                    Else
                        .gPara基本(5).lngFrom = CLng(gFrmプリント範囲.txt分類From.Text)     ''分類ｘ→Ｙ
                        .gPara基本(5).lngTo = CLng(gFrmプリント範囲.txt分類From.Text)        ''分類ｘ→Ｙ
                    End If
                End If
            End If

            '部門
            If gudt項目Data(6).mintFlag <> 0 Then
                'Ver.3.3.0.0　部門FROM-TO対応　Ｓ
                If gudt項目Data(6).mintFlag = 10 Or gudt項目Data(6).mintFlag = 11 Then
                    ' Flags 10 and 11 switch 部門 to the free-selection list; the same pattern
                    ' follows for 仕入先, メーカー and 季節.
                    Call sub部門_範囲_To_集計()
                Else
                    'Ver.3.3.0.0　部門FROM-TO対応　Ｅ
                    If CLng(gFrmプリント範囲.txt部門From.Text) = 0 And CLng(gFrmプリント範囲.txt部門To.Text) >= 9999 Then       ''部門全体
                    Else
                        .gPara基本(6).blnWhereFlag = True
                        If gudt項目Data(6).mintToTxtFlag = 1 Then
                            .gPara基本(6).lngFrom = CLng(gFrmプリント範囲.txt部門From.Text)      ''部門ｘ→Ｙ
                            .gPara基本(6).lngTo = CLng(gFrmプリント範囲.txt部門To.Text)        ''部門ｘ→Ｙ
                        Else
                            .gPara基本(6).lngFrom = CLng(gFrmプリント範囲.txt部門From.Text)     ''部門ｘ→Ｙ
                            .gPara基本(6).lngTo = CLng(gFrmプリント範囲.txt部門From.Text)        ''部門ｘ→Ｙ
                        End If
                    End If
                End If     'Ver.3.3.0.0
            End If

            '仕入先
            If gudt項目Data(7).mintFlag <> 0 Then
                'Ver.3.3.0.0　仕入先FROM-TO対応　Ｓ
                If gudt項目Data(7).mintFlag = 10 Or gudt項目Data(7).mintFlag = 11 Then
                    Call sub仕入先_範囲_To_集計()
                Else
                    'Ver.3.3.0.0　仕入先FROM-TO対応　Ｅ
                    If CLng(gFrmプリント範囲.txt仕入先From.Text) = 0 And CLng(gFrmプリント範囲.txt仕入先To.Text) >= 999999 Then    ''仕入先全体
                    Else
                        .gPara基本(7).blnWhereFlag = True
                        If gudt項目Data(7).mintToTxtFlag = 1 Then
                            .gPara基本(7).lngFrom = CLng(gFrmプリント範囲.txt仕入先From.Text)      ''仕入先ｘ→Ｙ
                            .gPara基本(7).lngTo = CLng(gFrmプリント範囲.txt仕入先To.Text)        ''仕入先ｘ→Ｙ
                        Else
                            .gPara基本(7).lngFrom = CLng(gFrmプリント範囲.txt仕入先From.Text)     ''仕入先ｘ→Ｙ
                            .gPara基本(7).lngTo = CLng(gFrmプリント範囲.txt仕入先From.Text)        ''仕入先ｘ→Ｙ
                        End If
                    End If
                End If     'Ver.3.3.0.0
            End If

            ''メーカー
            If gudt項目Data(8).mintFlag <> 0 Then
                'Ver.3.3.0.0　メーカーFROM-TO対応　Ｓ
                If gudt項目Data(8).mintFlag = 10 Or gudt項目Data(8).mintFlag = 11 Then
                    Call subメーカー_範囲_To_集計()
                Else
                    'Ver.3.3.0.0　メーカーFROM-TO対応　Ｅ
                    If CLng(gFrmプリント範囲.txtメーカーFrom.Text) = 0 And CLng(gFrmプリント範囲.txtメーカーTo.Text) >= 999999999 Then    ''メーカー全体
                    Else
                        .gPara基本(8).blnWhereFlag = True
                        If gudt項目Data(8).mintToTxtFlag = 1 Then
                            .gPara基本(8).lngFrom = CLng(gFrmプリント範囲.txtメーカーFrom.Text)      ''メーカーｘ→Ｙ
                            .gPara基本(8).lngTo = CLng(gFrmプリント範囲.txtメーカーTo.Text)        ''メーカーｘ→Ｙ
                        Else
                            .gPara基本(8).lngFrom = CLng(gFrmプリント範囲.txtメーカーFrom.Text)     ''メーカーｘ→Ｙ
                            .gPara基本(8).lngTo = CLng(gFrmプリント範囲.txtメーカーFrom.Text)        ''メーカーｘ→Ｙ
                        End If
                    End If
                End If     'Ver.3.3.0.0
            End If

            'クラス
            If gudt項目Data(12).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtクラスFrom.Text) = 0 And CLng(gFrmプリント範囲.txtクラスTo.Text) >= 9999 Then
                Else
                    .gPara基本(9).blnWhereFlag = True
                    If gudt項目Data(12).mintToTxtFlag = 1 Then
                        .gPara基本(9).lngFrom = CLng(gFrmプリント範囲.txtクラスFrom.Text)
                        .gPara基本(9).lngTo = CLng(gFrmプリント範囲.txtクラスTo.Text)
                    Else
                        .gPara基本(9).lngFrom = CLng(gFrmプリント範囲.txtクラスFrom.Text)
                        .gPara基本(9).lngTo = CLng(gFrmプリント範囲.txtクラスFrom.Text)
                    End If
                End If
            End If
            '商品
            If gudt項目Data(9).mintFlag <> 0 Then
                If CLng(gFrmプリント範囲.txt商品From.Text) = 0 And CLng(gFrmプリント範囲.txt商品To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(10).blnWhereFlag = True
                    If gudt項目Data(9).mintToTxtFlag = 1 Then
                        .gPara基本(10).lngFrom = CLng(gFrmプリント範囲.txt商品From.Text)     ''商品ｘ→Ｙ
                        .gPara基本(10).lngTo = CLng(gFrmプリント範囲.txt商品To.Text)       ''商品ｘ→Ｙ
                    Else
                        .gPara基本(10).lngFrom = CLng(gFrmプリント範囲.txt商品From.Text)    ''商品ｘ→Ｙ
                        .gPara基本(10).lngTo = CLng(gFrmプリント範囲.txt商品From.Text)       ''商品ｘ→Ｙ
                    End If
                End If
            End If

            '担当者
            If gudt項目Data(11).mintFlag = 1 Then     '担当者
                If CLng(gFrmプリント範囲.txt担当者From.Text) = 0 And CLng(gFrmプリント範囲.txt担当者To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(11).blnWhereFlag = True
                    If gudt項目Data(11).mintToTxtFlag = 1 Then
                        .gPara基本(11).lngFrom = CLng(gFrmプリント範囲.txt担当者From.Text)
                        .gPara基本(11).lngTo = CLng(gFrmプリント範囲.txt担当者To.Text)
                    Else
                        .gPara基本(11).lngFrom = CLng(gFrmプリント範囲.txt担当者From.Text)
                        .gPara基本(11).lngTo = CLng(gFrmプリント範囲.txt担当者From.Text)
                    End If
                End If
            End If
            If gudt項目Data(10).mintFlag = 1 Then     '得意先
                If CLng(gFrmプリント範囲.txt得意先From.Text) = 0 And CLng(gFrmプリント範囲.txt得意先To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(12).blnWhereFlag = True
                    If gudt項目Data(10).mintToTxtFlag = 1 Then
                        .gPara基本(12).lngFrom = CLng(gFrmプリント範囲.txt得意先From.Text)
                        .gPara基本(12).lngTo = CLng(gFrmプリント範囲.txt得意先To.Text)
                    Else
                        .gPara基本(12).lngFrom = CLng(gFrmプリント範囲.txt得意先From.Text)
                        .gPara基本(12).lngTo = CLng(gFrmプリント範囲.txt得意先From.Text)
                    End If
                End If
            End If
            'レポート
            If gudt項目Data(14).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtレポートFrom.Text) = 0 And CLng(gFrmプリント範囲.txtレポートTo.Text) >= 9999 Then
                Else
                    .gPara基本(15).blnWhereFlag = True
                    If gudt項目Data(14).mintToTxtFlag = 1 Then
                        .gPara基本(15).lngFrom = CLng(gFrmプリント範囲.txtレポートFrom.Text)
                        .gPara基本(15).lngTo = CLng(gFrmプリント範囲.txtレポートTo.Text)
                    Else
                        .gPara基本(15).lngFrom = CLng(gFrmプリント範囲.txtレポートFrom.Text)
                        .gPara基本(15).lngTo = CLng(gFrmプリント範囲.txtレポートFrom.Text)
                    End If
                End If
            End If

            'レジ '2013 01 23
            If gudt項目Data(15).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtレジFrom.Text) = 0 And CLng(gFrmプリント範囲.txtレジTo.Text) >= 9999 Then
                Else
                    .gPara基本(20).blnWhereFlag = True
                    If gudt項目Data(15).mintToTxtFlag = 1 Then
                        .gPara基本(20).lngFrom = CLng(gFrmプリント範囲.txtレジFrom.Text)
                        .gPara基本(20).lngTo = CLng(gFrmプリント範囲.txtレジTo.Text)
                    Else
                        .gPara基本(20).lngFrom = CLng(gFrmプリント範囲.txtレジFrom.Text)
                        .gPara基本(20).lngTo = CLng(gFrmプリント範囲.txtレジFrom.Text)
                    End If
                End If
            End If

            '品番
            'UPD START 2001/04/25
            If gudt項目Data(16).mintFlag = 1 Then
                ' 品番 is compared as text: a blank From and a To at or above the z-filled bound
                ' mean no filter. Its range goes into gstrHINBANFrom and gstrHINBANTo rather than
                ' lngFrom and lngTo, while slot 26 still carries the filter flag.
                If gFrmプリント範囲.txt品番From.Text.Trim() = "" And gFrmプリント範囲.txt品番to.Text >= "zzzzzzzzzzzzzzz" Then
                Else
                    .gPara基本(26).blnWhereFlag = True
                    If gudt項目Data(16).mintToTxtFlag = 1 Then
                        .gstrHINBANFrom = gFrmプリント範囲.txt品番From.Text
                        .gstrHINBANTo = gFrmプリント範囲.txt品番to.Text
                    Else
                        .gstrHINBANFrom = gFrmプリント範囲.txt品番From.Text
                        .gstrHINBANTo = gFrmプリント範囲.txt品番From.Text
                    End If
                End If
            End If
            'UPD END 2001/04/25

            'カラー
            If gudt項目Data(17).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtカラーFrom.Text) = 0 And CLng(gFrmプリント範囲.txtカラーTo.Text) >= 999 Then
                Else
                    .gPara基本(27).blnWhereFlag = True
                    If gudt項目Data(17).mintToTxtFlag = 1 Then
                        .gPara基本(27).lngFrom = CLng(gFrmプリント範囲.txtカラーFrom.Text)
                        .gPara基本(27).lngTo = CLng(gFrmプリント範囲.txtカラーTo.Text)
                    Else
                        .gPara基本(27).lngFrom = CLng(gFrmプリント範囲.txtカラーFrom.Text)
                        .gPara基本(27).lngTo = CLng(gFrmプリント範囲.txtカラーFrom.Text)
                    End If
                End If
            End If

            'サイズ
            If gudt項目Data(18).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtサイズFrom.Text) = 0 And CLng(gFrmプリント範囲.txtサイズTo.Text) >= 999 Then
                Else
                    .gPara基本(28).blnWhereFlag = True
                    If gudt項目Data(18).mintToTxtFlag = 1 Then
                        .gPara基本(28).lngFrom = CLng(gFrmプリント範囲.txtサイズFrom.Text)
                        .gPara基本(28).lngTo = CLng(gFrmプリント範囲.txtサイズTo.Text)
                    Else
                        .gPara基本(28).lngFrom = CLng(gFrmプリント範囲.txtサイズFrom.Text)
                        .gPara基本(28).lngTo = CLng(gFrmプリント範囲.txtサイズFrom.Text)
                    End If
                End If
            End If

            '季節
            If gudt項目Data(19).mintFlag <> 0 Then
                'Ver.3.3.0.0　季節FROM-TO対応　Ｓ
                If gudt項目Data(19).mintFlag = 10 Or gudt項目Data(19).mintFlag = 11 Then
                    Call sub季節_範囲_To_集計()
                Else
                    'Ver.3.3.0.0　季節FROM-TO対応　Ｅ
                    If CLng(gFrmプリント範囲.txt季節From.Text) = 0 And CLng(gFrmプリント範囲.txt季節To.Text) >= 999 Then
                    Else
                        .gPara基本(29).blnWhereFlag = True
                        If gudt項目Data(19).mintToTxtFlag = 1 Then
                            .gPara基本(29).lngFrom = CLng(gFrmプリント範囲.txt季節From.Text)
                            .gPara基本(29).lngTo = CLng(gFrmプリント範囲.txt季節To.Text)
                        Else
                            .gPara基本(29).lngFrom = CLng(gFrmプリント範囲.txt季節From.Text)
                            .gPara基本(29).lngTo = CLng(gFrmプリント範囲.txt季節From.Text)
                        End If
                    End If
                End If     'Ver.3.3.0.0
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies the codes ticked in the store selection form into a compact array on gFrm集計明細,
    ''' growing it by one with ReDim Preserve per ticked row. With four stores and rows 0 and 2
    ''' ticked, mudtTENPO_SET holds those two codes and mintTENPO_Free_MAX is 2. With nothing ticked
    ''' the array is empty and the count 0, yet the filter flag is still set.
    ''' </summary>
    Private Sub sub店舗_範囲_To_集計()
        Dim intTenmax As Integer
        Dim introw As Integer
        Dim inti As Integer

        intTenmax = gFrmプリント範囲.gFrm店舗選択.mintTenpo_Max
        With gFrm集計明細
            ' inti starts at −1 so the first ticked row lands at index 0 and inti + 1 is always
            ' the count so far.
            inti = -1                                           ''配列カウンター初期化
            .gPara基本(3).blnWhereFlag = True           ''where文条件作成フラグ
            .mudtTENPO_SET = New Integer() {}                   ''配列初期化
            .mintTENPO_Free_MAX = 0                             ''選択数ワーク初期化
            .mblnTenpoFree = True                               ''自由選択フラグON 2014 01 07
            For introw = 0 To intTenmax - 1
                If gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(introw).blnTSEL = True Then
                    inti = inti + 1
                    .mintTENPO_Free_MAX = inti + 1          ''選択数保管
                    ReDim Preserve .mudtTENPO_SET(inti)
                    .mudtTENPO_SET(inti) = gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(introw).intCd
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Same pattern as sub店舗_範囲_To_集計 for 部門 codes, using filter slot 6.
    ''' </summary>
    Private Sub sub部門_範囲_To_集計()
        Dim intBumonmax As Integer
        Dim introw As Integer
        Dim inti As Integer

        intBumonmax = gFrmプリント範囲.gFrm部門選択.mintBumon_Max
        With gFrm集計明細
            inti = -1                                           ''配列カウンター初期化
            .gPara基本(6).blnWhereFlag = True           ''where文条件作成フラグ
            .mudtBUMON_SET = New Integer() {}                   ''配列初期化
            .mintBUMON_Free_MAX = 0                             ''選択数ワーク初期化
            .mblnBumonFree = True
            For introw = 0 To intBumonmax - 1
                If gFrmプリント範囲.gFrm部門選択.mudtBUMON_SET(introw).blnBSEL = True Then
                    inti = inti + 1
                    .mintBUMON_Free_MAX = inti + 1          ''選択数保管
                    ReDim Preserve .mudtBUMON_SET(inti)
                    .mudtBUMON_SET(inti) = gFrmプリント範囲.gFrm部門選択.mudtBUMON_SET(introw).intCd
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Same pattern for 仕入先 codes, using filter slot 7.
    ''' </summary>
    Private Sub sub仕入先_範囲_To_集計()
        Dim intSiiremax As Integer
        Dim introw As Integer
        Dim inti As Integer

        intSiiremax = gFrmプリント範囲.gFrm仕入選択.mintSiire_Max
        With gFrm集計明細
            inti = -1                                           ''配列カウンター初期化
            .gPara基本(7).blnWhereFlag = True           ''where文条件作成フラグ
            .mudtSIIRE_SET = New Integer() {}                   ''配列初期化
            .mintSIIRE_Free_MAX = 0                             ''選択数ワーク初期化
            .mblnSiireFree = True
            For introw = 0 To intSiiremax - 1
                If gFrmプリント範囲.gFrm仕入選択.mudtSiire_SET(introw).blnSEL = True Then
                    inti = inti + 1
                    .mintSIIRE_Free_MAX = inti + 1          ''選択数保管
                    ReDim Preserve .mudtSIIRE_SET(inti)
                    .mudtSIIRE_SET(inti) = gFrmプリント範囲.gFrm仕入選択.mudtSiire_SET(introw).intCd
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Same pattern for メーカー codes, using filter slot 8.
    ''' </summary>
    Private Sub subメーカー_範囲_To_集計()
        Dim intmakermax As Integer
        Dim introw As Integer
        Dim inti As Integer

        intmakermax = gFrmプリント範囲.gFrmメーカー選択.mintmaker_Max
        With gFrm集計明細
            inti = -1                                           ''配列カウンター初期化
            .gPara基本(8).blnWhereFlag = True           ''where文条件作成フラグ
            .mudtMAKER_SET = New Integer() {}                   ''配列初期化
            .mintMAKER_Free_MAX = 0                             ''選択数ワーク初期化
            .mblnMakerFree = True
            For introw = 0 To intmakermax - 1
                If gFrmプリント範囲.gFrmメーカー選択.mudtmaker_SET(introw).blnSEL = True Then
                    inti = inti + 1
                    .mintMAKER_Free_MAX = inti + 1          ''選択数保管
                    ReDim Preserve .mudtMAKER_SET(inti)
                    .mudtMAKER_SET(inti) = gFrmプリント範囲.gFrmメーカー選択.mudtmaker_SET(introw).intCd
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Same pattern for 季節 codes, using filter slot 29.
    ''' </summary>
    Private Sub sub季節_範囲_To_集計()
        Dim intKisetumax As Integer
        Dim introw As Integer
        Dim inti As Integer

        intKisetumax = gFrmプリント範囲.gFrm季節選択.mintKisetu_Max
        With gFrm集計明細
            inti = -1                                           ''配列カウンター初期化
            .gPara基本(29).blnWhereFlag = True           ''where文条件作成フラグ
            .mudtKISETU_SET = New Integer() {}                   ''配列初期化
            .mintKISETU_Free_MAX = 0                             ''選択数ワーク初期化
            .mblnKisetuFree = True
            For introw = 0 To intKisetumax - 1
                If gFrmプリント範囲.gFrm季節選択.mudtKISETU_SET(introw).blnSEL = True Then
                    inti = inti + 1
                    .mintKISETU_Free_MAX = inti + 1          ''選択数保管
                    ReDim Preserve .mudtKISETU_SET(inti)
                    .mudtKISETU_SET(inti) = gFrmプリント範囲.gFrm季節選択.mudtKISETU_SET(introw).intCd
                End If
            Next
        End With

    End Sub

    'データ取得
    Private Function Fncデータ取得実行() As Boolean '2013 01 23
        ' Works out the date range, then drives gFrm集計明細 up to five times, each time resetting its
        ' parameters, applying the shared filters, setting what to fetch and showing it modally.
        ' After each fetch that was not cancelled, the rows are merged into gdtbMain with the
        ' step's type, 0 to 4. A cancel returns False and skips the remaining steps; an empty
        ' result returns True but leaves mdecRec_Cnt at 0.
        Dim intStart_Day As Integer
        Dim intEnd_Day As Integer
        Dim strWHERE As String

        strWHERE = ""
        Fncデータ取得実行 = True

        With gFrmプリント範囲
            ' Period type 6 takes From and To from the two date boxes with the slashes removed, so
            ' yyyy/mm/dd text becomes an eight-digit yyyymmdd number; other types start from the
            ' From date alone.
            If gintRbn2_Type = 6 Then
                '期間指定
                intStart_Day = Replace(.txt日付From.Text, "/", "")
                intEnd_Day = Replace(.txt日付To.Text, "/", "")
            Else
                '日付
                '*****************************************************************************
                'where） 期間指定時
                '関数利用データ必要
                '日付（開始日　終了日）管理の初期処理
                gobj日付管理.mint週開始 = gintIni週開始曜日
                ' The date manager gets the week start day, fiscal start and closing day read in
                ' Load, and the From date as both start and end; its range functions then supply
                ' the start of the week, month, quarter or year that ends at that date.
                gobj日付管理.mint期首 = gint期首
                gobj日付管理.mint締日 = gint締日
                'パラメータセット
                gobj日付管理.mintStartDate = Replace(.txt日付From.Text, "/", "")
                gobj日付管理.mintEndDate = Replace(.txt日付From.Text, "/", "")
                gobj日付管理.Fnc日付範囲取得()
                gobj日付管理.Fnc年月範囲取得()
                ' Type 1 covers one day; 2 to 5 start at the week, month, quarter or year start
                ' and end on the entered date. Types outside 1 to 5 leave both dates 0.
                Select Case gintRbn2_Type
                    Case 1
                        intStart_Day = gobj日付管理.mintStartDate
                        intEnd_Day = gobj日付管理.mintStartDate
                    Case 2
                        intStart_Day = gobj日付管理.mintStart週日付
                        intEnd_Day = gobj日付管理.mintEndDate
                    Case 3
                        intStart_Day = gobj日付管理.mintStart月日付
                        intEnd_Day = gobj日付管理.mintEndDate
                    Case 4
                        intStart_Day = gobj日付管理.mintStart４半日付
                        intEnd_Day = gobj日付管理.mintEndDate
                    Case 5
                        intStart_Day = gobj日付管理.mintStart年日付
                        intEnd_Day = gobj日付管理.mintEndDate

                End Select
            End If

            ' Message 37 is shown in the footer while fetching and cleared at the end of this
            ' function.
            With gobjCommDB
                If .FncGET_MSG(37, 37) Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
            End With
        End With

        '*****************************************************************************
        '初期処理
        mdecRec_Cnt = 0
        ' gdtbMain is emptied so an F12 run never mixes with the previous one; its columns and key
        ' stay.
        gdtbMain.Clear()
        ' Step 1 runs only when title item 0 has Flag 1. It sets no date filter and merges as type
        ' 0, creating rows whose BUMON and NAME come from the fetched data.
        If gudt項目Data(0).mintFlag = 1 Then
            '単位数量　取得
            With gFrm集計明細
                ' Every step begins with subPara_new and then reapplies the shared filters through
                ' sub集計明細_共通項目作成 before adding its own settings.
                .subPara_new()      '初期処理
                .gintDataTableNo = 1
                .gintBaraType = 0
                .gintTanaDate = 0
                ' Index hint text in Oracle hint syntax is passed for three query slots; every
                ' step repeats the same three hints.
                .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_3) */ "
                .gParaヒント(6).strHinto = " /*+ INDEX(sitzm sitzm_idx_3) */ "
                .gParaヒント(8).strHinto = " /*+ INDEX(idotz idotz_idx_3) */ "
                'ver.2.7.3.1 高速　2005/06/20 st
                .gblnUseHinbanMaster = False
                'ver.2.7.3.1 高速　2005/06/20 ed

                Call sub集計明細_共通項目作成()

                ' Fetch flags select what the aggregation form returns; the progress bar moves
                ' from 2 to 4 around this step.
                .gPara取得(69).blnGetFlag = True            ''伝票明細
                .gPara明細(1).blnGetFlag = True             ''商品
                .gPara明細(2).blnGetFlag = True             ''品番
                .gPara明細(20).blnGetFlag = True             ''季節
                gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 2         ''ステータスバー初期処理
                gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                .ShowDialog()
                ' gblnCancel is read after the modal dialog closes; when set, the function result
                ' becomes False and every later step is skipped.
                If .gblnCancel = False Then         'キャンセルでない時
                    mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count
                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 3         ''ステータスバー処理
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                    'Main_Table へ移行
                    Call subdtbData_To_dtbMain_Syori(0)
                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 4         ''ステータスバー処理
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                Else
                    Fncデータ取得実行 = False
                End If
            End With
        End If
        ' Each later step runs only while the result is still True.
        If Fncデータ取得実行 Then
            '売上（数量、金額）　取得
            With gFrm集計明細
                .subPara_new()      '初期処理
                .gintDataTableNo = 1
                .gintBaraType = 0
                .gintTanaDate = 0
                .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_3) */ "
                .gParaヒント(6).strHinto = " /*+ INDEX(sitzm sitzm_idx_3) */ "
                .gParaヒント(8).strHinto = " /*+ INDEX(idotz idotz_idx_3) */ "
                Call sub集計明細_共通項目作成()
                ' From this step on, the date filter uses the range computed above; this step
                ' merges as type 1 into the S_ columns.
                .gPara基本(1).blnWhereFlag = True                          ''where文条件作成フラグ
                .gPara基本(1).lngFrom = intStart_Day                            ''開始日ｘ→Ｙ
                .gPara基本(1).lngTo = intEnd_Day                                ''開始日ｘ→Ｙ
                ' Grouping follows the company switch: supplier codes in slot 7 when
                ' gintSwitchMakerSiire is 1, maker codes in slot 8 otherwise, matching the GSIIRE
                ' or GMAKER key chosen in subRowData_Syori; slot 26 also groups by 品番.
                If gintSwitchMakerSiire = 1 Then
                    'メーカー仕入先切り替え時は仕入先グループ化
                    .gPara基本(7).intGroup = 0
                Else
                    'メーカー仕入先切り替え未対応時は従来通りメーカーグループ化
                    .gPara基本(8).intGroup = 0
                End If
                .gPara基本(26).intGroup = 1

                .gPara取得(53).blnGetFlag = True            ''売上
                .gPara明細(1).blnGetFlag = True             ''商品
                .gPara明細(2).blnGetFlag = True             ''品番
                .gPara明細(3).blnGetFlag = True             ''日付
                gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 5         ''ステータスバー初期処理
                gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                .ShowDialog()
                If .gblnCancel = False Then         'キャンセルでない時
                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 6         ''ステータスバー処理
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                    'Main_Table へ移行
                    Call subdtbData_To_dtbMain_Syori(1)
                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 7         ''ステータスバー処理
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                Else
                    Fncデータ取得実行 = False
                End If
            End With
        End If
        If Fncデータ取得実行 Then
            '売変塗算　取得
            With gFrm集計明細
                .subPara_new()      '初期処理
                .gintDataTableNo = 1
                .gintBaraType = 0
                .gintTanaDate = 0
                .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_3) */ "
                .gParaヒント(6).strHinto = " /*+ INDEX(sitzm sitzm_idx_3) */ "
                .gParaヒント(8).strHinto = " /*+ INDEX(idotz idotz_idx_3) */ "

                '集計明細呼び出し
                Call sub集計明細_共通項目作成()
                .gPara基本(1).blnWhereFlag = True                          ''where文条件作成フラグ
                .gPara基本(1).lngFrom = intStart_Day                            ''開始日ｘ→Ｙ
                .gPara基本(1).lngTo = intEnd_Day                                ''開始日ｘ→Ｙ
                If gintSwitchMakerSiire = 1 Then
                    'メーカー仕入先切り替え時は仕入先グループ化
                    .gPara基本(7).intGroup = 0
                Else
                    'メーカー仕入先切り替え未対応時は従来通りメーカーグループ化
                    .gPara基本(8).intGroup = 0
                End If
                .gPara基本(26).intGroup = 1

                ' This step merges as type 2, so its rows feed the U_ columns and the recomputed
                ' margin.
                .gPara取得(51).blnGetFlag = True            '粗利額 Ver2.5.6.0 2005/02/24
                .gPara明細(1).blnGetFlag = True             '商品
                .gPara明細(2).blnGetFlag = True             '品番
                .gPara明細(4).blnGetFlag = True             '日付
                gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 8         ''ステータスバー初期処理
                gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                .ShowDialog()
                '明細集計呼出ライン
                If .gblnCancel = False Then
                    mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count
                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 9         ''ステータスバー処理
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー

                    'Main_Table へ移行
                    Call subdtbData_To_dtbMain_Syori(2)

                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 10         ''ステータスバー処理
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                Else
                    Fncデータ取得実行 = False
                End If
            End With
        End If

        '単位数量ここまで
        If Fncデータ取得実行 Then
            '単位数量　在庫数量　取得
            With gFrm集計明細
                .subPara_new()      '初期処理
                .gintDataTableNo = 1
                ' The stock steps set gintBaraType 1 and turn the date WHERE flag off, passing a
                ' single date instead: the range end here, merged as type 3 into Z_, and the range
                ' start in the next step, merged as type 4 into SZ_.
                .gintBaraType = 1
                .gintTanaDate = 0
                .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_3) */ "
                .gParaヒント(6).strHinto = " /*+ INDEX(sitzm sitzm_idx_3) */ "
                .gParaヒント(8).strHinto = " /*+ INDEX(idotz idotz_idx_3) */ "
                Call sub集計明細_共通項目作成()
                .gPara基本(1).blnWhereFlag = False                          ''where文条件作成フラグ
                .gPara基本(1).lngFrom = intEnd_Day                           'ver.1.2.5.3 2002/02/04
                .gPara基本(1).lngTo = intEnd_Day                           'ver.1.2.5.3 2002/02/04
                If gintSwitchMakerSiire = 1 Then
                    'メーカー仕入先切り替え時は仕入先グループ化
                    .gPara基本(7).intGroup = 0
                Else
                    'メーカー仕入先切り替え未対応時は従来通りメーカーグループ化
                    .gPara基本(8).intGroup = 0
                End If
                .gPara基本(26).intGroup = 1

                ' The stock fetch flags and their intTotal41 values, 1 for slots 1 and 7 to 10 and
                ' −1 for 11 and 12, are identical in both stock steps.
                .gPara取得(41).blnGetFlag = True            ''在庫
                .gPara取得(1).blnGetFlag = True            ''在庫
                .gPara取得(1).intTotal41 = 1        'Ver.1.2.2.2 2001/10/30
                .gPara取得(7).blnGetFlag = True            ''在庫
                .gPara取得(7).intTotal41 = 1        'Ver.1.2.2.2 2001/10/30
                .gPara取得(8).blnGetFlag = True            ''在庫
                .gPara取得(8).intTotal41 = 1        'Ver.1.2.2.2 2001/10/30
                .gPara取得(9).blnGetFlag = True            ''在庫
                .gPara取得(9).intTotal41 = 1        'Ver.1.2.2.2 2001/10/30
                .gPara取得(10).blnGetFlag = True            ''在庫
                .gPara取得(10).intTotal41 = 1        'Ver.1.2.2.2 2001/10/30

                .gPara取得(11).blnGetFlag = True            ''在庫原価
                .gPara取得(11).intTotal41 = -1      'Ver.1.2.2.2 2001/10/30
                .gPara取得(12).blnGetFlag = True            ''在庫売価
                .gPara取得(12).intTotal41 = -1      'Ver.1.2.2.2 2001/10/30

                .gPara明細(1).blnGetFlag = True             ''商品
                .gPara明細(2).blnGetFlag = True             ''品番
                .gPara明細(3).blnGetFlag = True             ''日付
                gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 11         ''ステータスバー初期処理
                gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                .ShowDialog()
                If .gblnCancel = False Then         'キャンセルでない時
                    mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count
                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 12         ''ステータスバー処理
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                    'Main_Table へ移行
                    Call subdtbData_To_dtbMain_Syori(3)
                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 13         ''ステータスバー処理
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                Else
                    Fncデータ取得実行 = False
                End If
            End With
        End If

        ' Second stock step: same settings, but the date is intStart_Day and rows merge as type 4.
        If Fncデータ取得実行 Then
            '単位数量　期首在庫数量　取得
            With gFrm集計明細
                .subPara_new()      '初期処理
                .gintDataTableNo = 1
                .gintBaraType = 1
                .gintTanaDate = 0
                .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_3) */ "
                .gParaヒント(6).strHinto = " /*+ INDEX(sitzm sitzm_idx_3) */ "
                .gParaヒント(8).strHinto = " /*+ INDEX(idotz idotz_idx_3) */ "
                Call sub集計明細_共通項目作成()
                .gPara基本(1).blnWhereFlag = False                          ''where文条件作成フラグ
                .gPara基本(1).lngFrom = intStart_Day                            ''開始日ｘ→Ｙ
                .gPara基本(1).lngTo = intStart_Day                            ''開始日ｘ→Ｙ
                If gintSwitchMakerSiire = 1 Then
                    'メーカー仕入先切り替え時は仕入先グループ化
                    .gPara基本(7).intGroup = 0
                Else
                    'メーカー仕入先切り替え未対応時は従来通りメーカーグループ化
                    .gPara基本(8).intGroup = 0
                End If
                .gPara基本(26).intGroup = 1

                .gPara取得(41).blnGetFlag = True            ''在庫
                .gPara取得(1).blnGetFlag = True            ''在庫
                .gPara取得(1).intTotal41 = 1        'Ver.1.2.2.2 2001/10/30
                .gPara取得(7).blnGetFlag = True            ''在庫
                .gPara取得(7).intTotal41 = 1        'Ver.1.2.2.2 2001/10/30
                .gPara取得(8).blnGetFlag = True            ''在庫
                .gPara取得(8).intTotal41 = 1        'Ver.1.2.2.2 2001/10/30
                .gPara取得(9).blnGetFlag = True            ''在庫
                .gPara取得(9).intTotal41 = 1        'Ver.1.2.2.2 2001/10/30
                .gPara取得(10).blnGetFlag = True            ''在庫
                .gPara取得(10).intTotal41 = 1        'Ver.1.2.2.2 2001/10/30

                .gPara取得(11).blnGetFlag = True            ''在庫原価
                .gPara取得(11).intTotal41 = -1      'Ver.1.2.2.2 2001/10/30
                .gPara取得(12).blnGetFlag = True            ''在庫売価
                .gPara取得(12).intTotal41 = -1      'Ver.1.2.2.2 2001/10/30

                .gPara明細(1).blnGetFlag = True             ''商品
                .gPara明細(2).blnGetFlag = True             ''品番
                .gPara明細(3).blnGetFlag = True             ''日付
                gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 14         ''ステータスバー初期処理
                gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                .ShowDialog()
                If .gblnCancel = False Then         'キャンセルでない時
                    mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count
                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 15         ''ステータスバー処理
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                    'Main_Table へ移行
                    Call subdtbData_To_dtbMain_Syori(4)
                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 16         ''ステータスバー処理
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                Else
                    Fncデータ取得実行 = False
                End If
            End With
        End If
        ' The row count of gdtbMain replaces the running sum, so the caller's test counts distinct
        ' code and 品番 rows. With no rows, message 15 is shown, focus goes to the store box if
        ' enabled or else the date box, and the progress bar resets; otherwise totals are computed
        ' for ranking.
        If Fncデータ取得実行 Then
            mdecRec_Cnt = gdtbMain.Rows.Count
            If mdecRec_Cnt = 0 Then
                With gobjCommDB
                    If .FncGET_MSG(15, 15) Then
                        MsgBox(.mstrMsg_1)
                        If gFrmプリント範囲.txt店舗From.Enabled Then
                            gFrmプリント範囲.txt店舗From.Focus()
                        Else
                            gFrmプリント範囲.txt日付From.Focus()
                        End If
                        gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 0         ''ステータスバー初期処理
                        gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                    End If
                End With
            Else
                gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 18         ''ステータスバー処理
                gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー
                Call subTotal_Get_Syori()
            End If
        End If
        ' The footer message is cleared in every outcome, including a cancelled fetch.
        gFrmプリント範囲.CntFP.mcntFPstrMsg = ""
        gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        gFrmプリント範囲.CntFP.Refresh()

    End Function

    ''' <summary>
    ''' Ranks the current gdtbMain: vertical first, then horizontal, then zones, which need both
    ''' ranks. Both F12 and F9 use it; progress moves from 19 to 23 and the footer shows a working
    ''' message meanwhile.
    ''' </summary>
    Private Sub subデータランク処理()
        gFrmプリント範囲.CntFP.mcntFPstrMsg = "データ分析中です。"
        gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
        gFrmプリント範囲.CntFP.Refresh()


        gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 19         ''ステータスバー初期処理
        gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー

        'たてランク処理
        Call subたてランク処理()
        gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 20         ''ステータスバー初期処理
        gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー

        'よこランク処理
        Call subよこランク処理()
        gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 21         ''ステータスバー初期処理
        gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー

        '表示用項目作成
        Call subランクアイテム数()
        gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 23         ''ステータスバー初期処理
        gFrmプリント範囲.CntFP.cntsubFP_Disp(6)                ''フッター部ステータスバー

        gFrmプリント範囲.CntFP.mcntFPstrMsg = ""
        gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        gFrmプリント範囲.CntFP.Refresh()

    End Sub
#End Region

#Region "表示実行"
    ''' <summary>
    ''' Shows the result form modally with no arguments; the ranked gdtbMain, zone counts and axis
    ''' captions are left in globals before this call.
    ''' </summary>
    Private Sub sub分析表示実行()

        With gFrm分析表示
            .ShowDialog()
        End With

    End Sub


#End Region


End Class
