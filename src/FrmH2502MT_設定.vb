''' <summary>The settings dialog (Shift+F5): the PDF and CSV output folders of the init settings.</summary>
Public Class FrmH2502MT_設定
    Inherits Form

    Private ReadOnly txtPDF As New TextBox
    Private ReadOnly txtCSV As New TextBox
    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach the Click handlers; the text boxes
    ''' raise no handled events, so they stay plain ReadOnly fields.
    ''' </summary>
    Private WithEvents btnPDF As New Button
    Private WithEvents btnCSV As New Button
    Private WithEvents btnOK As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New()
        Me.Text = "設定"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(560, 130)

        Dim lblPDF As New Label With {.Text = "ＰＤＦ出力先", .AutoSize = True, .Location = New Point(12, 19)}
        Dim lblCSV As New Label With {.Text = "ＣＳＶ出力先", .AutoSize = True, .Location = New Point(12, 53)}
        txtPDF.SetBounds(110, 15, 400, 22)
        txtCSV.SetBounds(110, 49, 400, 22)
        btnPDF.SetBounds(516, 14, 32, 24)
        btnPDF.Text = "..."
        btnCSV.SetBounds(516, 48, 32, 24)
        btnCSV.Text = "..."
        btnOK.SetBounds(366, 88, 88, 30)
        btnOK.Text = "OK"
        btnCancel.SetBounds(460, 88, 88, 30)
        btnCancel.Text = "キャンセル"
        Me.Controls.AddRange({lblPDF, txtPDF, btnPDF, lblCSV, txtCSV, btnCSV, btnOK, btnCancel})
        ' Enter clicks OK and Esc clicks Cancel through these two properties, so both keys run the
        ' same handlers as the buttons.
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel

        '現在の設定
        txtPDF.Text = gstrIniPDF_PATH
        ' The boxes open with the current globals, so OK with no edit writes the same folders
        ' back, only trimmed of spaces.
        txtCSV.Text = gstrIniCSV_WRITE_PATH
    End Sub

    Private Sub btnPDF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPDF.Click
        subフォルダ選択(txtPDF)
    End Sub

    Private Sub btnCSV_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCSV.Click
        subフォルダ選択(txtCSV)
    End Sub

    ''' <summary>
    ''' The browser opens at the folder typed in txt and writes back only on OK; cancelling the
    ''' browser leaves the box as it was.
    ''' </summary>
    Private Sub subフォルダ選択(ByVal txt As TextBox)
        Using dlg As New FolderBrowserDialog
            dlg.SelectedPath = txt.Text
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                txt.Text = dlg.SelectedPath
            End If
        End Using
    End Sub

    ''' <summary>Keeps the folders in the globals and in the init settings (written at exit).</summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Trim drops spaces typed around a path, and the globals and the init settings then hold
        ' the same two strings.
        gstrIniPDF_PATH = txtPDF.Text.Trim
        gstrIniCSV_WRITE_PATH = txtCSV.Text.Trim
        gobjCommDB.Xml初期設定.XmlPDF_PATH = gstrIniPDF_PATH
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH = gstrIniCSV_WRITE_PATH
        ' Setting DialogResult closes the modal dialog and gives OK to the caller of ShowDialog.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Cancel leaves both globals and the init settings untouched; any text edited in the boxes
        ' is dropped.
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
