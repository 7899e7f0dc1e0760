' Stand-in for the maker's function-key panel control (cntFkeyPanel86): 24 keys (F1-F12, then
' Shift+F1-F12 as 13-24), a message line and a progress bar.
Namespace cntFkeyPanel86

    Public Class cntFkeyPanel86
        Inherits UserControl

        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String = ""
        ''' <summary>0 the maximum, 1 the value of the progress bar.</summary>
        Public mcntFPintPbar(1) As Integer

        ''' <summary>Raised with the key number for an enabled key, pressed or clicked.</summary>
        Public Event cntFkey_Down(ByVal e As Integer)

        Private ReadOnly lblMsg As New Label
        Private ReadOnly pbr As New ProgressBar
        Private ReadOnly btnKey(24) As Button

        Public Sub New()
            Size = New Size(799, 99)
            CausesValidation = False             'キーを押しても入力チェックで止めない
            BackColor = Color.FromArgb(224, 224, 224)
            lblMsg.SetBounds(2, 2, 560, 20)
            lblMsg.ForeColor = Color.Red
            lblMsg.BorderStyle = BorderStyle.Fixed3D
            lblMsg.TextAlign = ContentAlignment.MiddleLeft
            pbr.SetBounds(566, 4, 228, 16)
            Controls.Add(lblMsg)
            Controls.Add(pbr)
            For i As Integer = 1 To 24
                Dim intKey As Integer = i
                btnKey(i) = New Button
                btnKey(i).SetBounds(2 + ((i - 1) Mod 12) * 66, 26 + ((i - 1) \ 12) * 36, 64, 34)
                btnKey(i).TabStop = False
                btnKey(i).CausesValidation = False
                AddHandler btnKey(i).Click, Sub() cntFkey_Down_Chk(intKey)
                Controls.Add(btnKey(i))
            Next
            mcntFP_Init()
        End Sub

        Public Sub mcntFP_Init()
            For i As Integer = 0 To 24
                mcntFPintF_FUNC(i) = False
                mcntFPstrL_NAME(i) = ""
                mcntFPstrB_NAME(i) = ""
                mcntFPcolBColor(i) = Color.LightGray
                mcntFPcolFColor(i) = Color.Black
            Next
            mcntFPstrMsg = ""
            mcntFPintPbar(0) = 0
            mcntFPintPbar(1) = 0
        End Sub

        ''' <summary>1 shows the keys, 5 the message, 6 the progress bar.</summary>
        Public Sub cntsubFP_Disp(ByVal intType As Integer)
            Select Case intType
                Case 1
                    For i As Integer = 1 To 24
                        btnKey(i).Text = (If(i > 12, "S", "") & mcntFPstrL_NAME(i)).Trim & vbCrLf & mcntFPstrB_NAME(i)
                        btnKey(i).Visible = mcntFPstrB_NAME(i) <> ""
                        btnKey(i).Enabled = mcntFPintF_FUNC(i)
                        btnKey(i).BackColor = mcntFPcolBColor(i)
                        btnKey(i).ForeColor = mcntFPcolFColor(i)
                    Next
                Case 5
                    lblMsg.Text = mcntFPstrMsg
                    lblMsg.Refresh()
                Case 6
                    pbr.Maximum = Math.Max(0, mcntFPintPbar(0))
                    pbr.Value = Math.Min(pbr.Maximum, Math.Max(0, mcntFPintPbar(1)))
                    pbr.Refresh()
            End Select
        End Sub

        ''' <summary>Raises cntFkey_Down when key intKey is enabled.</summary>
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            If intKey >= 1 AndAlso intKey <= 24 AndAlso mcntFPintF_FUNC(intKey) Then
                RaiseEvent cntFkey_Down(intKey)
            End If
        End Sub
    End Class
End Namespace
