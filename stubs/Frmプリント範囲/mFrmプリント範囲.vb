' Stand-in for the maker's range form (Frmプリント範囲.mFrmプリント範囲): the criteria screen that
' a program fills from its definitions and drives through the events below.
Namespace Frmプリント範囲

    Public Class mFrmプリント範囲
        Inherits Form

        Public Event Frmプリント範囲_ShownGo()
        Public Event Frmプリント範囲_Disp_New_Go()
        Public Event Frmプリント範囲_Out(ByVal e As Integer)
        Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
        Public Event Frmプリント範囲_Lost(ByVal e As Integer)
        Public Event Frmプリント範囲_Got(ByVal e As Integer)
        Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)

        Public gudt項目Data() As 項目Data
        Public gudtチェックボックス項目Data() As ボックス項目Data
        Public gudtラジオボックス項目Data() As ボックス項目Data
        Public gudtCommandData() As CommandData
        Public mstr画面定義_File As String = ""
        Public gobjCommDB As NnsCommDB.clsCommDB
        Public mcnnMate As Npgsql.NpgsqlConnection
        Public glngIni担当者 As Long
        Public mblnERR_On As Boolean
        Public mblnChk_Cancel As Boolean
        Public Fkey(24) As Boolean

        Public WithEvents CntHP As New cntHaedPanel86.cntHeadPanel86
        Public WithEvents CntFP As New cntFkeyPanel86.cntFkeyPanel86

        Public txt店舗From, txt店舗To, txt年月From, txt年月To, txt日付From, txt日付To, txt大分類From, txt大分類To,
               txt分類From, txt分類To, txt部門From, txt部門To, txt仕入先From, txt仕入先To, txtメーカーFrom, txtメーカーTo,
               txt商品From, txt商品To, txt得意先From, txt得意先To, txt担当者From, txt担当者To, txtクラスFrom, txtクラスTo,
               txt委託From, txt委託To, txtレポートFrom, txtレポートTo, txtレジFrom, txtレジTo, txt品番From, txt品番To,
               txtカラーFrom, txtカラーTo, txtサイズFrom, txtサイズTo, txt季節From, txt季節To, txt年月日From, txt年月日To As New NnsTextBox.NnsTextBox
        Public rbn1_1, rbn1_2, rbn1_3, rbn1_4, rbn1_5, rbn1_6, rbn1_7, rbn1_8,
               rbn2_1, rbn2_2, rbn2_3, rbn2_4, rbn2_5, rbn2_6, rbn2_7, rbn2_8,
               rbn3_1, rbn3_2, rbn3_3, rbn3_4, rbn3_5, rbn3_6, rbn3_7, rbn3_8 As New RadioButton

        ''' <summary>The From and To boxes of slots 1-23, by slot.</summary>
        Protected txtFrom(23), txtTo(23) As NnsTextBox.NnsTextBox
        Protected rbn(3, 8) As RadioButton

        Public Sub New()
            txtFrom = {Nothing, txt店舗From, txt年月From, txt日付From, txt大分類From, txt分類From, txt部門From, txt仕入先From,
                       txtメーカーFrom, txt商品From, txt得意先From, txt担当者From, txtクラスFrom, txt委託From, txtレポートFrom,
                       txtレジFrom, txt品番From, txtカラーFrom, txtサイズFrom, txt季節From, txt年月日From,
                       New NnsTextBox.NnsTextBox, New NnsTextBox.NnsTextBox, New NnsTextBox.NnsTextBox}
            txtTo = {Nothing, txt店舗To, txt年月To, txt日付To, txt大分類To, txt分類To, txt部門To, txt仕入先To,
                     txtメーカーTo, txt商品To, txt得意先To, txt担当者To, txtクラスTo, txt委託To, txtレポートTo,
                     txtレジTo, txt品番To, txtカラーTo, txtサイズTo, txt季節To, txt年月日To,
                     New NnsTextBox.NnsTextBox, New NnsTextBox.NnsTextBox, New NnsTextBox.NnsTextBox}
            Dim rbnAll() As RadioButton = {rbn1_1, rbn1_2, rbn1_3, rbn1_4, rbn1_5, rbn1_6, rbn1_7, rbn1_8,
                                           rbn2_1, rbn2_2, rbn2_3, rbn2_4, rbn2_5, rbn2_6, rbn2_7, rbn2_8,
                                           rbn3_1, rbn3_2, rbn3_3, rbn3_4, rbn3_5, rbn3_6, rbn3_7, rbn3_8}
            For i As Integer = 0 To 23
                rbn(i \ 8 + 1, i Mod 8 + 1) = rbnAll(i)
            Next
            KeyPreview = True
            FormBorderStyle = FormBorderStyle.Fixed3D
            ControlBox = False
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(1016, 730)
            BackColor = Color.FromArgb(224, 224, 224)
            CntHP.SetBounds(0, 0, 1016, 80)
            CntFP.SetBounds(0, 630, 1016, 99)
            Controls.Add(CntHP)
            Controls.Add(CntFP)
        End Sub

        ''' <summary>Copies Fkey to the key panel and shows it.</summary>
        Public Sub subFkey_Function()
            For i As Integer = 1 To 24
                CntFP.mcntFPintF_FUNC(i) = Fkey(i)
            Next
            CntFP.cntsubFP_Disp(1)
        End Sub

        Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
            RaiseEvent Frmプリント範囲_Out(e)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyCode >= Keys.F1 AndAlso e.KeyCode <= Keys.F12 Then
                CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1 + If(e.Shift, 12, 0))
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            RaiseEvent Frmプリント範囲_ShownGo()
            RaiseEvent Frmプリント範囲_Disp_New_Go()
        End Sub

        Public Sub Sub店舗自由選択()
        End Sub

        Public Sub Sub部門自由選択()
        End Sub

        Public Sub Subメーカー自由選択()
        End Sub

        Public Sub Sub季節自由選択()
        End Sub

        Public gFrm店舗選択 As New Frm店舗選択
        Public gFrm部門選択 As New Frm部門選択
        Public gFrm仕入選択 As New Frm仕入選択
        Public gFrmメーカー選択 As New Frmメーカー選択
        Public gFrm季節選択 As New Frm季節選択
    End Class
End Namespace
