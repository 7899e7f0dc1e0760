' Stand-in for the free-selection lists of the maker's range-form library: a list of codes from a
' master with a tick box each.
Namespace Frmプリント範囲

    Public Structure 選択Data
        Public intCd As Integer
        Public strName As String
        Public blnSEL As Boolean
        Public ReadOnly Property blnTSEL As Boolean
            Get
                Return blnSEL
            End Get
        End Property
        Public ReadOnly Property blnBSEL As Boolean
            Get
                Return blnSEL
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' The list of one master (cd, name of the company) with a tick box a code, OK and Cancel. The
    ''' list is read once, all ticked; OK keeps the ticks in mudtSET, Cancel leaves them as they were.
    ''' </summary>
    Public Class Frm自由選択
        Inherits Form
        Public mintMax As Integer
        Public mudtSET() As 選択Data = {}
        ''' <summary>The master table of the list (tenpo, bumon, siire, maker, kisetu).</summary>
        Protected mstrTable As String = ""

        Public WithEvents lst選択 As New CheckedListBox
        Public WithEvents btnOK As New Button
        Public WithEvents btnCancel As New Button

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            ClientSize = New Size(320, 420)
            lst選択.SetBounds(8, 8, 304, 364)
            lst選択.CheckOnClick = True
            btnOK.SetBounds(136, 380, 84, 30)
            btnOK.Text = "OK"
            btnCancel.SetBounds(228, 380, 84, 30)
            btnCancel.Text = "キャンセル"
            Controls.AddRange({lst選択, btnOK, btnCancel})
            AcceptButton = btnOK
            CancelButton = btnCancel
        End Sub

        ''' <summary>Reads the codes of the master for company intKaisya, all ticked.</summary>
        Public Sub sub読込(ByVal cnn As NpgsqlConnection, ByVal intKaisya As Integer)
            Dim lstSET As New List(Of 選択Data)
            Using cmd As New NpgsqlCommand("SELECT cd, name FROM " & mstrTable & " WHERE kaisya = @k ORDER BY cd", cnn)
                cmd.Parameters.AddWithValue("k", intKaisya)
                Using rdr As NpgsqlDataReader = cmd.ExecuteReader()
                    While rdr.Read()
                        lstSET.Add(New 選択Data With {.intCd = rdr.GetInt32(0), .strName = rdr.GetString(1), .blnSEL = True})
                    End While
                End Using
            End Using
            mudtSET = lstSET.ToArray()
            mintMax = mudtSET.Length
        End Sub

        ''' <summary>Shows the list modally (read from the master the first time) with the kept ticks.</summary>
        Public Sub sub選択(ByVal cnn As NpgsqlConnection, ByVal intKaisya As Integer)
            If mintMax = 0 Then sub読込(cnn, intKaisya)
            lst選択.Items.Clear()
            For i As Integer = 0 To mintMax - 1
                lst選択.Items.Add(Format(mudtSET(i).intCd) & "  " & mudtSET(i).strName, mudtSET(i).blnSEL)
            Next
            ShowDialog()
        End Sub

        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
            For i As Integer = 0 To mintMax - 1
                mudtSET(i).blnSEL = lst選択.GetItemChecked(i)
            Next
            DialogResult = DialogResult.OK
        End Sub

        Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
            DialogResult = DialogResult.Cancel
        End Sub
    End Class

    Public Class Frm店舗選択
        Inherits Frm自由選択
        Public Sub New()
            mstrTable = "tenpo"
            Text = "店舗選択"
        End Sub
        Public ReadOnly Property mintTenpo_Max As Integer
            Get
                Return mintMax
            End Get
        End Property
        Public ReadOnly Property mudtTENPO_SET As 選択Data()
            Get
                Return mudtSET
            End Get
        End Property
    End Class

    Public Class Frm部門選択
        Inherits Frm自由選択
        Public Sub New()
            mstrTable = "bumon"
            Text = "アイテム選択"
        End Sub
        Public ReadOnly Property mintBumon_Max As Integer
            Get
                Return mintMax
            End Get
        End Property
        Public ReadOnly Property mudtBUMON_SET As 選択Data()
            Get
                Return mudtSET
            End Get
        End Property
    End Class

    Public Class Frm仕入選択
        Inherits Frm自由選択
        Public Sub New()
            mstrTable = "siire"
            Text = "仕入先選択"
        End Sub
        Public ReadOnly Property mintSiire_Max As Integer
            Get
                Return mintMax
            End Get
        End Property
        Public ReadOnly Property mudtSiire_SET As 選択Data()
            Get
                Return mudtSET
            End Get
        End Property
    End Class

    Public Class Frmメーカー選択
        Inherits Frm自由選択
        Public Sub New()
            mstrTable = "maker"
            Text = "ブランド選択"
        End Sub
        Public ReadOnly Property mintmaker_Max As Integer
            Get
                Return mintMax
            End Get
        End Property
        Public ReadOnly Property mudtmaker_SET As 選択Data()
            Get
                Return mudtSET
            End Get
        End Property
    End Class

    Public Class Frm季節選択
        Inherits Frm自由選択
        Public Sub New()
            mstrTable = "kisetu"
            Text = "シーズン選択"
        End Sub
        Public ReadOnly Property mintKisetu_Max As Integer
            Get
                Return mintMax
            End Get
        End Property
        Public ReadOnly Property mudtKISETU_SET As 選択Data()
            Get
                Return mudtSET
            End Get
        End Property
    End Class
End Namespace
