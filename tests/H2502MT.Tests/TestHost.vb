
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's code on one UI thread, starts it as the program does (Load, then Shown) from
''' the init settings of the test output, and answers its dialogs: each answer waits for the
''' topmost visible form of its type and acts on it.
''' </summary>
Public Module TestHost
    Private ctlUi As Control
    Private ReadOnly lstAnswer As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Public ReadOnly lstMsg As New List(Of String)
    Private exAnswer As Exception
    Private WithEvents tmrAnswer As System.Windows.Forms.Timer

    ''' <summary>Starts the UI thread on first use (not in the module's initializer, which the thread needs).</summary>
    Private Sub subStartUi()
        If ctlUi IsNot Nothing Then Return
        Dim objReady As New ManualResetEvent(False)
        Dim thr As New Thread(Sub()
                                  ctlUi = New Control
                                  ctlUi.CreateControl()
                                  Dim h = ctlUi.Handle
                                  tmrAnswer = New System.Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
                                  objReady.Set()
                                  Application.Run()
                              End Sub)
        thr.IsBackground = True
        thr.SetApartmentState(ApartmentState.STA)
        thr.Start()
        objReady.WaitOne()
    End Sub

    ''' <summary>Runs act on the UI thread and rethrows what it throws.</summary>
    Public Sub OnUi(ByVal act As Action)
        subStartUi()
        Dim exErr As Exception = Nothing
        exAnswer = Nothing
        Dim ar = ctlUi.BeginInvoke(New MethodInvoker(Sub()
                                           Try
                                               act()
                                           Catch ex As Exception
                                               exErr = ex
                                           End Try
                                       End Sub))
        If Not ar.AsyncWaitHandle.WaitOne(180000) Then Throw New TimeoutException("The program did not return.")
        lstAnswer.Clear()
        If exErr Is Nothing Then exErr = exAnswer
        If exErr IsNot Nothing Then Throw New Exception(exErr.ToString(), exErr)
    End Sub

    ''' <summary>The next visible form of type T is handed to act.</summary>
    Public Sub Answer(Of T As Form)(ByVal act As Action(Of T))
        lstAnswer.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) act(CType(f, T))))
    End Sub

    ''' <summary>The next message box is noted in lstMsg and answered with result.</summary>
    Public Sub AnswerMsg(Optional ByVal result As DialogResult = DialogResult.OK)
        Dim typBox = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic)
        lstAnswer.Add(New KeyValuePair(Of Type, Action(Of Form))(typBox,
            Sub(f)
                lstMsg.Add(CStr(typBox.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = result
            End Sub))
    End Sub

    Private Sub tmrAnswer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrAnswer.Tick
        Dim frmTop As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso f.Enabled)
        If frmTop Is Nothing Then Return
        Dim intI As Integer = lstAnswer.FindIndex(Function(a) a.Key.IsInstanceOfType(frmTop))
        If intI < 0 Then Return
        Dim act = lstAnswer(intI).Value
        lstAnswer.RemoveAt(intI)
        ' Run outside the tick: Mono does not tick a timer again while its handler runs, and the
        ' answer may open dialogs of its own.
        ctlUi.BeginInvoke(New MethodInvoker(Sub()
                                                Try
                                                    act(frmTop)
                                                Catch ex As Exception
                                                    If exAnswer Is Nothing Then exAnswer = ex
                                                    frmTop.Close()
                                                End Try
                                            End Sub))
    End Sub

    ''' <summary>Calls a private method of the program's object (or, given a Type, a shared one).</summary>
    Public Function CallPrivate(ByVal obj As Object, ByVal strName As String, ByVal ParamArray objArgs() As Object) As Object
        Try
            Dim typ As Type = If(TypeOf obj Is Type, CType(obj, Type), obj.GetType())
            Return typ.GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static).Invoke(If(TypeOf obj Is Type, Nothing, obj), objArgs)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>The program's INI folder: the init settings as shipped, and no definition file.</summary>
    Public ReadOnly Property IniDir As String
        Get
            Return IO.Path.Combine(Application.StartupPath, "INI")
        End Get
    End Property

    ''' <summary>New shared objects and forms, as when the program starts, then Load.</summary>
    Public Function StartProgram(Optional ByVal blnKeepDefinitions As Boolean = False, Optional ByVal objCommDB As NnsCommDB.clsCommDB = Nothing) As mFrmH2502MT
        IO.Directory.CreateDirectory(IniDir)
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "INI", NnsCommDB.clsCommDB.INI_FILE.Substring(5)),
                     IO.Path.Combine(IniDir, NnsCommDB.clsCommDB.INI_FILE.Substring(5)), True)
        If Not blnKeepDefinitions Then IO.File.Delete(DefinitionFile)
        lstMsg.Clear()
        gobjCommDB = If(objCommDB, New NnsCommDB.clsCommDB)
        mcnnMate = New Npgsql.NpgsqlConnection
        gobjTenpo = New NnsMaster.clsMaster : gobjDbnri = New NnsMaster.clsMaster : gobjBunri = New NnsMaster.clsMaster
        gobjBumon = New NnsMaster.clsMaster : gobjTanto = New NnsMaster.clsMaster : gobjRegmf = New NnsMaster.clsMaster
        gobjClass = New NnsMaster.clsMaster
        gobjSiire = New NnsMaster.clsSiire : gobjMaker = New NnsMaster.clsMaker : gobjHinban = New NnsMaster.clsHinban
        gobjSystm = New NnsMaster.clsSystm
        gFrmMs_Get = New NnsMaster.FrmMs_Get
        gFrm集計明細 = New Frm集計明細.mFrm集計明細
        gFrmプリント範囲 = New Frmプリント範囲.mFrmプリント範囲
        gFrm分析表示 = New FrmH2502MT_分析表示
        gdtbMain = New DataTable("Main")
        ReDim gudt項目Data(23), gudtチェックボックス項目Data(2), gudtラジオボックス項目Data(3), gudt帳票ヘッダー項目Data(4), gudtCommandData(5)
        Dim frm As New mFrmH2502MT
        CallPrivate(frm, "mFrmH2502MT_Load", frm, EventArgs.Empty)
        Return frm
    End Function

    Public ReadOnly Property DefinitionFile As String
        Get
            Return IO.Path.Combine(IniDir, "H2502MT_品番ABC分析.xml")
        End Get
    End Property

    ''' <summary>
    ''' Starts the program and shows the criteria screen: OK on the store list, then criteria (the
    ''' user's entries and keys), then F1. Within criteria, an F12 that opens the analysis screen
    ''' hands it to analysis, which returns with F1.
    ''' </summary>
    Public Function RunProgram(ByVal criteria As Action(Of Frmプリント範囲.mFrmプリント範囲),
                               Optional ByVal analysis As Action(Of FrmH2502MT_分析表示) = Nothing,
                               Optional ByVal objCommDB As NnsCommDB.clsCommDB = Nothing) As mFrmH2502MT
        Dim frm = StartProgram(False, objCommDB)
        Answer(Of Frmプリント範囲.Frm店舗選択)(Sub(f) f.btnOK.PerformClick())
        Answer(Of Frmプリント範囲.mFrmプリント範囲)(Sub(f)
                                                         If analysis IsNot Nothing Then AnswerAnalysis(analysis)
                                                         criteria(f)
                                                         f.CntFP.cntFkey_Down_Chk(1)
                                                     End Sub)
        CallPrivate(frm, "FrmH2502MT_Shown", frm, EventArgs.Empty)
        Return frm
    End Function

    ''' <summary>The next analysis screen is handed to act, then F1 returns from it.</summary>
    Public Sub AnswerAnalysis(ByVal act As Action(Of FrmH2502MT_分析表示))
        Answer(Of FrmH2502MT_分析表示)(Sub(a)
                                           act(a)
                                           a.CntFP1.cntFkey_Down_Chk(1)
                                       End Sub)
    End Sub

    ''' <summary>Types a date in 対象日付 and presses F12, as a user starts a run.</summary>
    Public Sub RunOn(ByVal c As Frmプリント範囲.mFrmプリント範囲, ByVal strDate As String)
        c.txt日付From.Text = strDate
        c.fnc入力チェック(3, False)
        c.CntFP.cntFkey_Down_Chk(12)
    End Sub

    ''' <summary>The zone counts on the analysis screen, zones 1 to 16.</summary>
    Public Function ZoneCounts(ByVal a As FrmH2502MT_分析表示) As Integer()
        Return Enumerable.Range(1, 16).Select(Function(i) CInt(a.Controls("btn" & Format(i, "00")).Text)).ToArray()
    End Function

    ''' <summary>The common object with the save dialog answered by strFile ("" cancels).</summary>
    Public Class TestCommDB
        Inherits NnsCommDB.clsCommDB
        Public strFile As String = ""
        Protected Overrides Function fncSaveDialog() As String
            Return strFile
        End Function
    End Class

    ''' <summary>Runs one statement on the sample database.</summary>
    Public Sub ExecSql(ByVal strSql As String)
        Using cnn As New Npgsql.NpgsqlConnection(gobjCommDB.Xml初期設定.Xmlオラクル)
            cnn.Open()
            Using cmd As New Npgsql.NpgsqlCommand(strSql, cnn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Module
