' Stand-in for the maker's header panel control (cntHaedPanel86): the screen title, program id,
' version, store, terminal, operator and printer of a screen.
Namespace cntHaedPanel86

    Public Class cntHeadPanel86
        Inherits UserControl

        ''' <summary>0 title, 1 program id, 2 version, 3-10 store, terminal and operator captions and values, 11 printer.</summary>
        Public mcntHP_NAME(11) As String
        Private ReadOnly lblTitle As New Label
        Private ReadOnly lblLeft As New Label
        Private ReadOnly lblRight As New Label

        Public Sub New()
            BackColor = Color.FromArgb(0, 0, 128)
            Size = New Size(800, 80)
            lblTitle.Font = New Font(Font.FontFamily, 18, FontStyle.Bold)
            lblTitle.ForeColor = Color.White
            lblTitle.TextAlign = ContentAlignment.MiddleCenter
            lblTitle.Dock = DockStyle.Fill
            lblLeft.ForeColor = Color.White
            lblLeft.Dock = DockStyle.Left
            lblLeft.Width = 150
            lblLeft.TextAlign = ContentAlignment.MiddleLeft
            lblRight.ForeColor = Color.White
            lblRight.Dock = DockStyle.Right
            lblRight.Width = 200
            lblRight.TextAlign = ContentAlignment.MiddleLeft
            Controls.Add(lblTitle)
            Controls.Add(lblLeft)
            Controls.Add(lblRight)
            mcntHP_Init()
        End Sub

        Public Sub mcntHP_Init()
            For i As Integer = 0 To mcntHP_NAME.Length - 1
                mcntHP_NAME(i) = ""
            Next
        End Sub

        Public Sub mcntHP_Disp()
            lblTitle.Text = mcntHP_NAME(0)
            lblLeft.Text = mcntHP_NAME(1) & vbCrLf & mcntHP_NAME(2) & vbCrLf & Format(Now, "yyyy/MM/dd")
            lblRight.Text = mcntHP_NAME(3) & mcntHP_NAME(4) & "  " & mcntHP_NAME(9) & vbCrLf &
                            mcntHP_NAME(5) & mcntHP_NAME(6) & "  " & mcntHP_NAME(10) & vbCrLf &
                            mcntHP_NAME(7) & mcntHP_NAME(8) & vbCrLf & mcntHP_NAME(11)
        End Sub
    End Class
End Namespace
