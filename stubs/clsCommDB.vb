' Stand-in for the maker's common DB library (NnsCommDB): init settings, connection, server date,
' messages, the save dialog and the CSV writer. Written for this project against PostgreSQL.

Namespace NnsCommDB

    ''' <summary>The init settings file (INI\初期設定.xml under mstrPATH), one element a setting.</summary>
    Public Class XmlIniData
        Public Xml会社 As String = "1"
        Public Xml店舗 As String = "0"
        Public Xml名称 As String = ""
        Public Xml端末 As String = "0"
        Public Xml端末名称 As String = ""
        Public Xml担当者 As String = "0"
        Public Xml複数起動 As String = "0"
        Public Xmlオラクル As String = ""
        Public XmlCSV_READ_PATH As String = ""
        Public XmlCSV_READ_PATHLast As String = ""
        Public XmlCSV_READ_Last As String = "0"
        Public XmlCSV_WRITE_PATH As String = ""
        Public XmlCSV_WRITE_PATHLast As String = ""
        Public XmlCSV_WRITE_Last As String = "0"
        Public XmlEXCEL_PATH As String = ""
        Public XmlPDF_PATH As String = ""
        Public XmlLOG_PATH As String = ""
        Public XmlLOG As String = ""
        Public Xml端末Level As String = "0"
        Public Xml担当Level As String = "0"
        Public XmlメンテMode As String = "0"
        Public Xml実行チェック As String = "False"
        Public XmlSuperPassWord As String = "0"
        Public XmlPrintNo As String = "0"
        Public Xml検索 As String = "0"
        Public Xml処理店舗 As String = "99999"
        Public Xmlプリンター As String = ""
        Public Xml週開始曜日 As String = "1"
        Public Xml下代表示 As String = "0"
        Public XmlTotalPage As String = "0"
    End Class

    Public Class clsCommDB
        Public Const INI_FILE As String = "\INI\初期設定.xml"
        Private Shared ReadOnly Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Private ReadOnly serializer As New XmlSerializer(GetType(XmlIniData))

        Public Xml初期設定 As New XmlIniData
        Public mstrPATH As String = ""
        Public gintSYS_TYPE As Integer = 0
        Public mstrSYSTEM_DIR As String = ""
        Public mcnnMate As Npgsql.NpgsqlConnection
        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        Public mstrMsg_1 As String = ""

        Public mstrCSV_Write_Title As String = ""
        Public mstrCSV_Write_Path As String = ""
        Public mstrCSV_Write_Name As String = ""
        Public mstrCSV_Write_Filter As String = ""
        Public mstrCSV_Write_Filter_Chk As String = ""
        Public mstrCSV_Write_File_Name As String = ""
        Public mintCSV_Write_Status As Integer

        ''' <summary>Reads the init settings; False when the file is missing or does not parse.</summary>
        Public Function pfc共通開始(ByVal frm As Form) As Boolean
            Try
                Using reader As New StreamReader(mstrPATH & INI_FILE, Shift_JIS)
                    Xml初期設定 = CType(serializer.Deserialize(reader), XmlIniData)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Writes the init settings back.</summary>
        Public Sub psb共通終了()
            Using writer As New StreamWriter(mstrPATH & INI_FILE, False, Shift_JIS)
                serializer.Serialize(writer, Xml初期設定)
            End Using
        End Sub

        ''' <summary>Opens mcnnMate from the connection string of the settings (Xmlオラクル).</summary>
        Public Function pfcDBOpen() As Boolean
            Try
                mcnnMate = New Npgsql.NpgsqlConnection(Xml初期設定.Xmlオラクル)
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Takes the date (yyyymmdd) and the time (hhmmss) from the server.</summary>
        Public Sub pfcGetSysdate()
            Using cmd As New Npgsql.NpgsqlCommand("SELECT to_char(now(), 'YYYYMMDD')::int, to_char(now(), 'HH24MISS')::int", mcnnMate)
                Using rdr = cmd.ExecuteReader()
                    rdr.Read()
                    mintSYSDATE = rdr.GetInt32(0)
                    mintSYSDATE_Time = rdr.GetInt32(1)
                End Using
            End Using
        End Sub

        ''' <summary>Reads the first message numbered intFrom to intTo into mstrMsg_1.</summary>
        Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
            mstrMsg_1 = ""
            Using cmd As New Npgsql.NpgsqlCommand("SELECT msg FROM msg WHERE msg_no BETWEEN @f AND @t ORDER BY msg_no", mcnnMate)
                cmd.Parameters.AddWithValue("f", intFrom)
                cmd.Parameters.AddWithValue("t", intTo)
                Dim objMsg As Object = cmd.ExecuteScalar()
                If objMsg Is Nothing Then Return False
                mstrMsg_1 = CStr(objMsg)
            End Using
            Return True
        End Function

        ''' <summary>
        ''' Asks for the output file. Status 0: the file can be written; 1: it cannot be created;
        ''' 2: an existing file cannot be overwritten; 9: cancelled.
        ''' </summary>
        Public Sub pfcCSV_Write_Main()
            Dim strFile As String = fncSaveDialog()
            mstrCSV_Write_File_Name = ""
            If strFile = "" Then
                mintCSV_Write_Status = 9
                Return
            End If
            If Not strFile.EndsWith(mstrCSV_Write_Filter_Chk, StringComparison.OrdinalIgnoreCase) Then
                strFile = strFile & mstrCSV_Write_Filter_Chk
            End If
            mstrCSV_Write_File_Name = strFile
            mstrCSV_Write_Path = Path.GetDirectoryName(strFile)
            Dim blnExists As Boolean = File.Exists(strFile)
            Try
                Using fs As New FileStream(strFile, FileMode.OpenOrCreate, FileAccess.Write, FileShare.None)
                End Using
                If Not blnExists Then File.Delete(strFile)
                mintCSV_Write_Status = 0
            Catch ex As Exception
                mintCSV_Write_Status = If(blnExists, 2, 1)
            End Try
        End Sub

        ''' <summary>The save dialog; returns the chosen file, or "" when cancelled.</summary>
        Protected Overridable Function fncSaveDialog() As String
            Using dlg As New SaveFileDialog()
                dlg.Title = mstrCSV_Write_Title
                dlg.InitialDirectory = mstrCSV_Write_Path
                dlg.FileName = mstrCSV_Write_Name
                dlg.Filter = mstrCSV_Write_Filter
                dlg.OverwritePrompt = False
                If dlg.ShowDialog() <> DialogResult.OK Then Return ""
                Return dlg.FileName
            End Using
        End Function

        ''' <summary>
        ''' Writes text to mstrCSV_Write_File_Name in Shift_JIS: blnAppend False creates the file with
        ''' the text as it is, True appends the text and a line end. False on an I/O error.
        ''' </summary>
        Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strText As String) As Boolean
            Try
                Using writer As New StreamWriter(mstrCSV_Write_File_Name, blnAppend, Shift_JIS)
                    writer.Write(strText)
                    If blnAppend Then writer.Write(vbCrLf)
                End Using
                Return True
            Catch ex As IOException
                Return False
            Catch ex As UnauthorizedAccessException
                Return False
            End Try
        End Function
    End Class
End Namespace
