' Stand-in for the maker's master access classes (NnsMaster): each lookup is one parameterised
' SELECT on the shared connection. The masters the program only hands the connection to are
' clsMaster itself.
Namespace NnsMaster

    Public Class clsMaster
        Public mcnnMate As Npgsql.NpgsqlConnection
        Public mobjcommDB As NnsCommDB.clsCommDB

        ''' <summary>Runs strSQL with the parameters given as name, value pairs; Nothing when no row.</summary>
        Protected Function fncRow(ByVal strSQL As String, ByVal ParamArray objPara() As Object) As Object()
            Using cmd As New Npgsql.NpgsqlCommand(strSQL, mcnnMate)
                For i As Integer = 0 To objPara.Length - 1 Step 2
                    cmd.Parameters.AddWithValue(CStr(objPara(i)), objPara(i + 1))
                Next
                Using rdr = cmd.ExecuteReader()
                    If Not rdr.Read() Then Return Nothing
                    Dim objRow(rdr.FieldCount - 1) As Object
                    rdr.GetValues(objRow)
                    Return objRow
                End Using
            End Using
        End Function
    End Class

    Public Structure SNAMEData
        Public mintKAISYA As Integer
        Public mintMAIN As Integer
        Public mlngSUB As Long
        Public mstrNM1 As String
        Public mstrNM2 As String
        Public mdecVALUE1 As Decimal
    End Structure

    ''' <summary>Name master (その他名).</summary>
    Public Class clsSname
        Inherits clsMaster
        Public mudtSNAME(0) As SNAMEData

        Public Function fncその他名_get() As Boolean
            Dim objRow = fncRow("SELECT nm1, nm2, value1 FROM sname WHERE kaisya = @k AND main = @m AND sub = @s",
                                "k", mudtSNAME(0).mintKAISYA, "m", mudtSNAME(0).mintMAIN, "s", mudtSNAME(0).mlngSUB)
            If objRow Is Nothing Then Return False
            mudtSNAME(0).mstrNM1 = CStr(objRow(0))
            mudtSNAME(0).mstrNM2 = CStr(objRow(1))
            mudtSNAME(0).mdecVALUE1 = CDec(objRow(2))
            Return True
        End Function
    End Class

    Public Structure SYSTMData
        Public mintKAISYA As Integer
        Public mintHAJIME As Integer
        Public mintSIME As Integer
    End Structure

    ''' <summary>System master: first month of the fiscal year and closing day.</summary>
    Public Class clsSystm
        Inherits clsMaster
        Public mudtSYSTM(0) As SYSTMData

        Public Sub subシステム_Clear_All()
            mudtSYSTM(0) = New SYSTMData
        End Sub

        Public Function fncシステム_get() As Boolean
            Dim objRow = fncRow("SELECT hajime, sime FROM systm WHERE kaisya = @k", "k", mudtSYSTM(0).mintKAISYA)
            If objRow Is Nothing Then Return False
            mudtSYSTM(0).mintHAJIME = CInt(objRow(0))
            mudtSYSTM(0).mintSIME = CInt(objRow(1))
            Return True
        End Function
    End Class

    Public Structure HINBANData
        Public mintITEM As Integer
        Public mstrHINBAN_Nm As String
    End Structure

    ''' <summary>Product numbers.</summary>
    Public Class clsHinban
        Inherits clsMaster
        Public mintKAISYA As Integer
        Public mintMAKER As Integer
        Public mstrHINBAN As String = ""
        Public mudtHINBAN(0) As HINBANData

        Public Sub sub品番_Clear_All()
            mintKAISYA = 0
            mintMAKER = 0
            mstrHINBAN = ""
            mudtHINBAN(0) = New HINBANData
        End Sub

        Public Function Fnc品番_Get() As Boolean
            Dim objRow = fncRow("SELECT bumon, name FROM hinban WHERE kaisya = @k AND maker = @m AND hinban = @h",
                                "k", mintKAISYA, "m", mintMAKER, "h", mstrHINBAN)
            If objRow Is Nothing Then Return False
            mudtHINBAN(0).mintITEM = CInt(objRow(0))
            mudtHINBAN(0).mstrHINBAN_Nm = CStr(objRow(1))
            Return True
        End Function
    End Class

    ''' <summary>Makers (ブランド).</summary>
    Public Class clsMaker
        Inherits clsMaster
        Public mintKaisya As Integer
        Public mintCd As Integer
        Public mstrMaker_Name As String = ""

        Public Function fncMaker_Check() As Boolean
            Dim objRow = fncRow("SELECT name FROM maker WHERE kaisya = @k AND cd = @c", "k", mintKaisya, "c", mintCd)
            mstrMaker_Name = If(objRow Is Nothing, "", CStr(objRow(0)))
            Return objRow IsNot Nothing
        End Function
    End Class

    ''' <summary>Suppliers.</summary>
    Public Class clsSiire
        Inherits clsMaster
        Public mintKAISYA As Integer
        Public mintCD As Integer
        Public mstrSIIRE_Name As String = ""

        Public Function fncSIIRE_Check() As Boolean
            Dim objRow = fncRow("SELECT name FROM siire WHERE kaisya = @k AND cd = @c", "k", mintKAISYA, "c", mintCD)
            mstrSIIRE_Name = If(objRow Is Nothing, "", CStr(objRow(0)))
            Return objRow IsNot Nothing
        End Function
    End Class

    ''' <summary>The master lookup form; the program hands it the connection only.</summary>
    Public Class FrmMs_Get
        Inherits Form
        Public mcnnMate As Npgsql.NpgsqlConnection
    End Class
End Namespace
