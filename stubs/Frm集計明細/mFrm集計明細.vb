' Stand-in for the maker's fetch form (Frm集計明細.mFrm集計明細): shown as a dialog, it builds one
' parameterised SELECT from the parameters the program set after subPara_new, runs it on gcnnMate,
' fills gudtOutTable_1 and closes. Cancel, or a failed query, sets gblnCancel.

Namespace Frm集計明細

    Public Structure Para基本
        Public blnWhereFlag As Boolean
        Public lngFrom As Long
        Public lngTo As Long
        Public intGroup As Integer      'order among the grouped columns; -1 not grouped
    End Structure

    Public Structure Para取得
        Public blnGetFlag As Boolean
        Public intTotal41 As Integer    'sign of a stock movement kind in the stock total
    End Structure

    Public Structure Para明細
        Public blnGetFlag As Boolean
    End Structure

    Public Structure Paraヒント
        Public strHinto As String
    End Structure

    Public Class mFrm集計明細
        Inherits Form

        Public gPara基本(29) As Para基本
        Public gPara取得(69) As Para取得
        Public gPara明細(20) As Para明細
        Public gParaヒント(8) As Paraヒント
        Public gintDataTableNo As Integer
        Public gintBaraType As Integer
        Public gintTanaDate As Integer
        Public gblnUseHinbanMaster As Boolean
        Public gstrHINBANFrom As String = ""
        Public gstrHINBANTo As String = ""
        Public mudtTENPO_SET() As Integer = {}
        Public mudtBUMON_SET() As Integer = {}
        Public mudtSIIRE_SET() As Integer = {}
        Public mudtMAKER_SET() As Integer = {}
        Public mudtKISETU_SET() As Integer = {}
        Public mintTENPO_Free_MAX, mintBUMON_Free_MAX, mintSIIRE_Free_MAX, mintMAKER_Free_MAX, mintKISETU_Free_MAX As Integer
        Public mblnTenpoFree, mblnBumonFree, mblnSiireFree, mblnMakerFree, mblnKisetuFree As Boolean
        Public gcnnMate As Npgsql.NpgsqlConnection
        Public gblnCancel As Boolean
        Public gudtOutTable_1 As New DataTable

        Private ReadOnly lblMsg As New Label
        Private WithEvents btnCancel As New Button
        Private cmdQuery As Npgsql.NpgsqlCommand
        Private strError As String

        Public Sub New()
            Text = "集計中"
            FormBorderStyle = FormBorderStyle.FixedDialog
            ControlBox = False
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(300, 90)
            lblMsg.SetBounds(10, 10, 280, 30)
            lblMsg.Text = "データを集計しています。"
            btnCancel.SetBounds(110, 50, 80, 28)
            btnCancel.Text = "キャンセル"
            Controls.Add(lblMsg)
            Controls.Add(btnCancel)
            subPara_new()
        End Sub

        ''' <summary>Clears every parameter for the next fetch.</summary>
        Public Sub subPara_new()
            For i As Integer = 0 To gPara基本.Length - 1
                gPara基本(i) = New Para基本 With {.intGroup = -1}
            Next
            Array.Clear(gPara取得, 0, gPara取得.Length)
            Array.Clear(gPara明細, 0, gPara明細.Length)
            Array.Clear(gParaヒント, 0, gParaヒント.Length)
            gstrHINBANFrom = ""
            gstrHINBANTo = ""
            mudtTENPO_SET = {} : mudtBUMON_SET = {} : mudtSIIRE_SET = {} : mudtMAKER_SET = {} : mudtKISETU_SET = {}
            mintTENPO_Free_MAX = 0 : mintBUMON_Free_MAX = 0 : mintSIIRE_Free_MAX = 0 : mintMAKER_Free_MAX = 0 : mintKISETU_Free_MAX = 0
            mblnTenpoFree = False : mblnBumonFree = False : mblnSiireFree = False : mblnMakerFree = False : mblnKisetuFree = False
            gblnCancel = False
            gudtOutTable_1 = New DataTable
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            gblnCancel = False
            strError = ""
            cmdQuery = fncCommand()
            Task.Run(AddressOf subQuery).ContinueWith(Sub(t) BeginInvoke(New MethodInvoker(AddressOf subDone)))
        End Sub

        Private Sub subQuery()
            Try
                Dim dtb As New DataTable
                Using adp As New Npgsql.NpgsqlDataAdapter(cmdQuery)
                    adp.Fill(dtb)
                End Using
                gudtOutTable_1 = dtb
            Catch ex As Exception
                If Not gblnCancel Then strError = ex.Message
                gblnCancel = True
            End Try
        End Sub

        Private Sub subDone()
            cmdQuery.Dispose()
            If strError <> "" Then MsgBox(strError)
            Close()
        End Sub

        Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
            gblnCancel = True
            Try
                cmdQuery.Cancel()
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' The SELECT for what gPara取得 asks: 69 the product list, 53 purchases, 51 sales, 41 stock at
        ''' the day of gPara基本(1), with the filters and grouping of gPara基本 and the free sets.
        ''' </summary>
        Public Function fncCommand() As Npgsql.NpgsqlCommand
            Dim cmd As New Npgsql.NpgsqlCommand With {.Connection = gcnnMate}
            Dim sbSql As New StringBuilder("SELECT ")
            Dim strTable As String
            Dim strSums As String
            Dim strDate As String = ""
            If gPara取得(69).blnGetFlag Then
                cmd.CommandText = "SELECT h.maker AS GMAKER, h.siire AS GSIIRE, h.hinban AS GHINBAN, h.kosu AS HINBAN_KOSU, h.name AS HINBAN_NAME FROM hinban h WHERE TRUE" &
                                  fncWhere(cmd, False) & " ORDER BY h.maker, h.hinban"
                Return cmd
            ElseIf gPara取得(41).blnGetFlag Then
                sbSql.Append(gParaヒント(8).strHinto)
                strTable = "idotz t JOIN unnest(@kbn, @sign) AS s(kbn, sign) ON s.kbn = t.kbn"
                strSums = "SUM(t.kosu * s.sign) AS TOT1_KOSU, SUM(t.genka * s.sign) AS TOT1_DKEI, SUM(t.baika * s.sign) AS TOT1_UKEI"
                Dim lstKbn As New List(Of Integer)
                Dim lstSign As New List(Of Integer)
                For Each intKbn As Integer In {1, 7, 8, 9, 10, 11, 12}
                    If gPara取得(intKbn).blnGetFlag Then
                        lstKbn.Add(intKbn)
                        lstSign.Add(gPara取得(intKbn).intTotal41)
                    End If
                Next
                cmd.Parameters.AddWithValue("kbn", lstKbn.ToArray())
                cmd.Parameters.AddWithValue("sign", lstSign.ToArray())
                strDate = " AND t.hiduke <= @stockday"
                cmd.Parameters.AddWithValue("stockday", CInt(gPara基本(1).lngTo))
            ElseIf gPara取得(53).blnGetFlag Then
                sbSql.Append(gParaヒント(6).strHinto)
                strTable = "sitzm t"
                strSums = "SUM(t.kosu) AS SIRALL_KOSU, SUM(t.genka) AS SIRALL_DKEI, SUM(t.baika) AS SIRALL_UKEI"
            Else
                sbSql.Append(gParaヒント(4).strHinto)
                strTable = "urtzm t"
                strSums = "SUM(t.kosu) AS URIALL_KOSU, SUM(t.genka) AS URIALL_DKEI, SUM(t.baika) AS URIALL_URKEI"
            End If

            ' The grouped columns in the order of intGroup.
            Dim lstGroup As New List(Of KeyValuePair(Of Integer, String))
            If gPara基本(7).intGroup >= 0 Then lstGroup.Add(New KeyValuePair(Of Integer, String)(gPara基本(7).intGroup, "h.siire AS GSIIRE"))
            If gPara基本(8).intGroup >= 0 Then lstGroup.Add(New KeyValuePair(Of Integer, String)(gPara基本(8).intGroup, "t.maker AS GMAKER"))
            If gPara基本(26).intGroup >= 0 Then lstGroup.Add(New KeyValuePair(Of Integer, String)(gPara基本(26).intGroup, "t.hinban AS GHINBAN"))
            lstGroup.Sort(Function(a, b) a.Key.CompareTo(b.Key))
            Dim strGroup As String = ""
            For intI As Integer = 0 To lstGroup.Count - 1
                sbSql.Append(lstGroup(intI).Value).Append(", ")
                strGroup &= If(intI = 0, "", ", ") & (intI + 1)
            Next
            sbSql.Append(strSums)
            sbSql.Append(" FROM ").Append(strTable)
            sbSql.Append(" JOIN hinban h ON h.maker = t.maker AND h.hinban = t.hinban WHERE TRUE")
            sbSql.Append(strDate)
            sbSql.Append(fncWhere(cmd, True))
            If strGroup <> "" Then sbSql.Append(" GROUP BY ").Append(strGroup).Append(" ORDER BY ").Append(strGroup)
            cmd.CommandText = sbSql.ToString()
            Return cmd
        End Function

        ''' <summary>The conditions of gPara基本 and the free sets; blnDetail adds those on the detail rows.</summary>
        Private Function fncWhere(ByVal cmd As Npgsql.NpgsqlCommand, ByVal blnDetail As Boolean) As String
            Dim sbWhere As New StringBuilder
            If blnDetail Then
                subRange(sbWhere, cmd, 1, "t.hiduke")
                subFree(sbWhere, cmd, 3, "t.tenpo", mblnTenpoFree, mudtTENPO_SET, mintTENPO_Free_MAX)
                subRange(sbWhere, cmd, 10, "t.syohn")
                subRange(sbWhere, cmd, 11, "t.tanto")
                subRange(sbWhere, cmd, 12, "t.tokui")
                subRange(sbWhere, cmd, 20, "t.regi")
                subRange(sbWhere, cmd, 27, "t.color")
                subRange(sbWhere, cmd, 28, "t.size")
            End If
            subRange(sbWhere, cmd, 4, "h.dbnri")
            subRange(sbWhere, cmd, 5, "h.bunri")
            subFree(sbWhere, cmd, 6, "h.bumon", mblnBumonFree, mudtBUMON_SET, mintBUMON_Free_MAX)
            subFree(sbWhere, cmd, 7, "h.siire", mblnSiireFree, mudtSIIRE_SET, mintSIIRE_Free_MAX)
            subFree(sbWhere, cmd, 8, "h.maker", mblnMakerFree, mudtMAKER_SET, mintMAKER_Free_MAX)
            subRange(sbWhere, cmd, 9, "h.class")
            subRange(sbWhere, cmd, 15, "h.report")
            subFree(sbWhere, cmd, 29, "h.kisetu", mblnKisetuFree, mudtKISETU_SET, mintKISETU_Free_MAX)
            If gPara基本(26).blnWhereFlag Then
                sbWhere.Append(" AND h.hinban BETWEEN @hinbanfrom AND @hinbanto")
                cmd.Parameters.AddWithValue("hinbanfrom", gstrHINBANFrom.Trim())
                cmd.Parameters.AddWithValue("hinbanto", gstrHINBANTo.Trim())
            End If
            Return sbWhere.ToString()
        End Function

        Private Sub subRange(ByVal sbWhere As StringBuilder, ByVal cmd As Npgsql.NpgsqlCommand, ByVal intI As Integer, ByVal strColumn As String)
            If Not gPara基本(intI).blnWhereFlag Then Return
            sbWhere.Append(" AND ").Append(strColumn).Append(" BETWEEN @f").Append(intI).Append(" AND @t").Append(intI)
            cmd.Parameters.AddWithValue("f" & intI, gPara基本(intI).lngFrom)
            cmd.Parameters.AddWithValue("t" & intI, gPara基本(intI).lngTo)
        End Sub

        ''' <summary>A free set restricts to its codes when it holds any; otherwise the range applies.</summary>
        Private Sub subFree(ByVal sbWhere As StringBuilder, ByVal cmd As Npgsql.NpgsqlCommand, ByVal intI As Integer, ByVal strColumn As String,
                            ByVal blnFree As Boolean, ByVal intSet() As Integer, ByVal intMax As Integer)
            If Not blnFree Then
                subRange(sbWhere, cmd, intI, strColumn)
            ElseIf intMax > 0 Then
                sbWhere.Append(" AND ").Append(strColumn).Append(" = ANY(@set").Append(intI).Append(")")
                cmd.Parameters.AddWithValue("set" & intI, intSet.Take(intMax).ToArray())
            End If
        End Sub
    End Class
End Namespace
