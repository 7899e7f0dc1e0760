Imports System.Reflection
Imports System.Threading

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
        ctlUi.Invoke(New MethodInvoker(Sub()
                                           Try
                                               act()
                                           Catch ex As Exception
                                               exErr = ex
                                           End Try
                                       End Sub))
        lstAnswer.Clear()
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
        Dim frmTop As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
        If frmTop Is Nothing Then Return
        Dim intI As Integer = lstAnswer.FindIndex(Function(a) a.Key.IsInstanceOfType(frmTop))
        If intI < 0 Then Return
        Dim act = lstAnswer(intI).Value
        lstAnswer.RemoveAt(intI)
        act(frmTop)
    End Sub

    ''' <summary>Calls a private method of the program's form.</summary>
    Public Function CallPrivate(ByVal obj As Object, ByVal strName As String, ByVal ParamArray objArgs() As Object) As Object
        Try
            Return obj.GetType().GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(obj, objArgs)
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
    Public Function StartProgram(Optional ByVal blnKeepDefinitions As Boolean = False) As mFrmH2502MT
        IO.Directory.CreateDirectory(IniDir)
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "INI", NnsCommDB.clsCommDB.INI_FILE.Substring(5)),
                     IO.Path.Combine(IniDir, NnsCommDB.clsCommDB.INI_FILE.Substring(5)), True)
        If Not blnKeepDefinitions Then IO.File.Delete(DefinitionFile)
        lstMsg.Clear()
        gobjCommDB = New NnsCommDB.clsCommDB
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
