<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmH2502MT_分析表示
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CntHP1 = New cntHaedPanel86.cntHeadPanel86()
        Me.CntFP1 = New cntFkeyPanel86.cntFkeyPanel86()
        Me.btn04 = New System.Windows.Forms.Button()
        Me.btn03 = New System.Windows.Forms.Button()
        Me.btn02 = New System.Windows.Forms.Button()
        Me.btn01 = New System.Windows.Forms.Button()
        Me.btn05 = New System.Windows.Forms.Button()
        Me.btn06 = New System.Windows.Forms.Button()
        Me.btn07 = New System.Windows.Forms.Button()
        Me.btn08 = New System.Windows.Forms.Button()
        Me.btn09 = New System.Windows.Forms.Button()
        Me.btn10 = New System.Windows.Forms.Button()
        Me.btn11 = New System.Windows.Forms.Button()
        Me.btn12 = New System.Windows.Forms.Button()
        Me.btn13 = New System.Windows.Forms.Button()
        Me.btn14 = New System.Windows.Forms.Button()
        Me.btn15 = New System.Windows.Forms.Button()
        Me.btn16 = New System.Windows.Forms.Button()
        Me.txtTate = New System.Windows.Forms.TextBox()
        Me.txtYoko = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTA = New System.Windows.Forms.TextBox()
        Me.txtTB = New System.Windows.Forms.TextBox()
        Me.txtYB = New System.Windows.Forms.TextBox()
        Me.txtYA = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbl01 = New System.Windows.Forms.Label()
        Me.lbl02 = New System.Windows.Forms.Label()
        Me.lbl03 = New System.Windows.Forms.Label()
        Me.lbl04 = New System.Windows.Forms.Label()
        Me.lbl08 = New System.Windows.Forms.Label()
        Me.lbl07 = New System.Windows.Forms.Label()
        Me.lbl06 = New System.Windows.Forms.Label()
        Me.lbl05 = New System.Windows.Forms.Label()
        Me.lbl12 = New System.Windows.Forms.Label()
        Me.lbl11 = New System.Windows.Forms.Label()
        Me.lbl10 = New System.Windows.Forms.Label()
        Me.lbl09 = New System.Windows.Forms.Label()
        Me.lbl16 = New System.Windows.Forms.Label()
        Me.lbl15 = New System.Windows.Forms.Label()
        Me.lbl14 = New System.Windows.Forms.Label()
        Me.lbl13 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CntHP1
        '
        Me.CntHP1.Location = New System.Drawing.Point(0, 0)
        Me.CntHP1.Name = "CntHP1"
        Me.CntHP1.Size = New System.Drawing.Size(800, 80)
        Me.CntHP1.TabIndex = 0
        '
        'CntFP1
        '
        Me.CntFP1.Location = New System.Drawing.Point(0, 468)
        Me.CntFP1.Name = "CntFP1"
        Me.CntFP1.Size = New System.Drawing.Size(799, 99)
        Me.CntFP1.TabIndex = 1
        '
        'btn04
        '
        Me.btn04.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn04.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn04.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn04.Location = New System.Drawing.Point(156, 148)
        Me.btn04.Name = "btn04"
        Me.btn04.Size = New System.Drawing.Size(116, 56)
        Me.btn04.TabIndex = 2
        Me.btn04.TabStop = False
        Me.btn04.Tag = "4"
        Me.btn04.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn04.UseVisualStyleBackColor = False
        '
        'btn03
        '
        Me.btn03.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn03.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn03.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn03.Location = New System.Drawing.Point(272, 148)
        Me.btn03.Name = "btn03"
        Me.btn03.Size = New System.Drawing.Size(116, 56)
        Me.btn03.TabIndex = 3
        Me.btn03.TabStop = False
        Me.btn03.Tag = "3"
        Me.btn03.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn03.UseVisualStyleBackColor = False
        '
        'btn02
        '
        Me.btn02.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn02.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn02.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn02.Location = New System.Drawing.Point(388, 148)
        Me.btn02.Name = "btn02"
        Me.btn02.Size = New System.Drawing.Size(116, 56)
        Me.btn02.TabIndex = 4
        Me.btn02.TabStop = False
        Me.btn02.Tag = "2"
        Me.btn02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn02.UseVisualStyleBackColor = False
        '
        'btn01
        '
        Me.btn01.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btn01.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn01.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn01.Location = New System.Drawing.Point(504, 148)
        Me.btn01.Name = "btn01"
        Me.btn01.Size = New System.Drawing.Size(116, 56)
        Me.btn01.TabIndex = 5
        Me.btn01.TabStop = False
        Me.btn01.Tag = "1"
        Me.btn01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn01.UseVisualStyleBackColor = False
        '
        'btn05
        '
        Me.btn05.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn05.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn05.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn05.Location = New System.Drawing.Point(504, 204)
        Me.btn05.Name = "btn05"
        Me.btn05.Size = New System.Drawing.Size(116, 56)
        Me.btn05.TabIndex = 9
        Me.btn05.TabStop = False
        Me.btn05.Tag = "5"
        Me.btn05.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn05.UseVisualStyleBackColor = False
        '
        'btn06
        '
        Me.btn06.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn06.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn06.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn06.Location = New System.Drawing.Point(388, 204)
        Me.btn06.Name = "btn06"
        Me.btn06.Size = New System.Drawing.Size(116, 56)
        Me.btn06.TabIndex = 8
        Me.btn06.TabStop = False
        Me.btn06.Tag = "6"
        Me.btn06.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn06.UseVisualStyleBackColor = False
        '
        'btn07
        '
        Me.btn07.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn07.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn07.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn07.Location = New System.Drawing.Point(272, 204)
        Me.btn07.Name = "btn07"
        Me.btn07.Size = New System.Drawing.Size(116, 56)
        Me.btn07.TabIndex = 7
        Me.btn07.TabStop = False
        Me.btn07.Tag = "7"
        Me.btn07.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn07.UseVisualStyleBackColor = False
        '
        'btn08
        '
        Me.btn08.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn08.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn08.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn08.Location = New System.Drawing.Point(156, 204)
        Me.btn08.Name = "btn08"
        Me.btn08.Size = New System.Drawing.Size(116, 56)
        Me.btn08.TabIndex = 6
        Me.btn08.TabStop = False
        Me.btn08.Tag = "8"
        Me.btn08.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn08.UseVisualStyleBackColor = False
        '
        'btn09
        '
        Me.btn09.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn09.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn09.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn09.Location = New System.Drawing.Point(504, 260)
        Me.btn09.Name = "btn09"
        Me.btn09.Size = New System.Drawing.Size(116, 56)
        Me.btn09.TabIndex = 13
        Me.btn09.TabStop = False
        Me.btn09.Tag = "9"
        Me.btn09.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn09.UseVisualStyleBackColor = False
        '
        'btn10
        '
        Me.btn10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn10.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn10.Location = New System.Drawing.Point(388, 260)
        Me.btn10.Name = "btn10"
        Me.btn10.Size = New System.Drawing.Size(116, 56)
        Me.btn10.TabIndex = 12
        Me.btn10.TabStop = False
        Me.btn10.Tag = "10"
        Me.btn10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn10.UseVisualStyleBackColor = False
        '
        'btn11
        '
        Me.btn11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn11.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn11.Location = New System.Drawing.Point(272, 260)
        Me.btn11.Name = "btn11"
        Me.btn11.Size = New System.Drawing.Size(116, 56)
        Me.btn11.TabIndex = 11
        Me.btn11.TabStop = False
        Me.btn11.Tag = "11"
        Me.btn11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn11.UseVisualStyleBackColor = False
        '
        'btn12
        '
        Me.btn12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn12.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn12.Location = New System.Drawing.Point(156, 260)
        Me.btn12.Name = "btn12"
        Me.btn12.Size = New System.Drawing.Size(116, 56)
        Me.btn12.TabIndex = 10
        Me.btn12.TabStop = False
        Me.btn12.Tag = "12"
        Me.btn12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn12.UseVisualStyleBackColor = False
        '
        'btn13
        '
        Me.btn13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn13.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn13.Location = New System.Drawing.Point(504, 316)
        Me.btn13.Name = "btn13"
        Me.btn13.Size = New System.Drawing.Size(116, 56)
        Me.btn13.TabIndex = 17
        Me.btn13.TabStop = False
        Me.btn13.Tag = "13"
        Me.btn13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn13.UseVisualStyleBackColor = False
        '
        'btn14
        '
        Me.btn14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn14.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn14.Location = New System.Drawing.Point(388, 316)
        Me.btn14.Name = "btn14"
        Me.btn14.Size = New System.Drawing.Size(116, 56)
        Me.btn14.TabIndex = 16
        Me.btn14.TabStop = False
        Me.btn14.Tag = "14"
        Me.btn14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn14.UseVisualStyleBackColor = False
        '
        'btn15
        '
        Me.btn15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btn15.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn15.Location = New System.Drawing.Point(272, 316)
        Me.btn15.Name = "btn15"
        Me.btn15.Size = New System.Drawing.Size(116, 56)
        Me.btn15.TabIndex = 15
        Me.btn15.TabStop = False
        Me.btn15.Tag = "15"
        Me.btn15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn15.UseVisualStyleBackColor = False
        '
        'btn16
        '
        Me.btn16.BackColor = System.Drawing.Color.White
        Me.btn16.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn16.Location = New System.Drawing.Point(156, 316)
        Me.btn16.Name = "btn16"
        Me.btn16.Size = New System.Drawing.Size(116, 56)
        Me.btn16.TabIndex = 14
        Me.btn16.TabStop = False
        Me.btn16.Tag = "16"
        Me.btn16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn16.UseVisualStyleBackColor = False
        '
        'txtTate
        '
        Me.txtTate.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTate.Location = New System.Drawing.Point(36, 116)
        Me.txtTate.Name = "txtTate"
        Me.txtTate.ReadOnly = True
        Me.txtTate.Size = New System.Drawing.Size(120, 31)
        Me.txtTate.TabIndex = 18
        Me.txtTate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtYoko
        '
        Me.txtYoko.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtYoko.Location = New System.Drawing.Point(620, 372)
        Me.txtYoko.Name = "txtYoko"
        Me.txtYoko.ReadOnly = True
        Me.txtYoko.Size = New System.Drawing.Size(120, 31)
        Me.txtYoko.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Lime
        Me.Label1.Location = New System.Drawing.Point(124, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 32)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "A"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(124, 216)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 32)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "B"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(124, 272)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 32)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "C"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(124, 328)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 32)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Z"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(200, 372)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 32)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "z"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(316, 372)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 32)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "c"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(432, 372)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 32)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "b"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Lime
        Me.Label8.Location = New System.Drawing.Point(548, 372)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 32)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "a"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTA
        '
        Me.txtTA.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTA.Location = New System.Drawing.Point(64, 172)
        Me.txtTA.Name = "txtTA"
        Me.txtTA.ReadOnly = True
        Me.txtTA.Size = New System.Drawing.Size(56, 31)
        Me.txtTA.TabIndex = 28
        Me.txtTA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTB
        '
        Me.txtTB.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTB.Location = New System.Drawing.Point(64, 228)
        Me.txtTB.Name = "txtTB"
        Me.txtTB.ReadOnly = True
        Me.txtTB.Size = New System.Drawing.Size(56, 31)
        Me.txtTB.TabIndex = 29
        Me.txtTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtYB
        '
        Me.txtYB.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtYB.Location = New System.Drawing.Point(392, 404)
        Me.txtYB.Name = "txtYB"
        Me.txtYB.ReadOnly = True
        Me.txtYB.Size = New System.Drawing.Size(56, 31)
        Me.txtYB.TabIndex = 30
        Me.txtYB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtYA
        '
        Me.txtYA.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtYA.Location = New System.Drawing.Point(508, 404)
        Me.txtYA.Name = "txtYA"
        Me.txtYA.ReadOnly = True
        Me.txtYA.Size = New System.Drawing.Size(56, 31)
        Me.txtYA.TabIndex = 31
        Me.txtYA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(28, 396)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 32)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "累積構成比"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl01
        '
        Me.lbl01.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl01.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl01.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl01.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl01.Location = New System.Drawing.Point(512, 156)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(48, 17)
        Me.lbl01.TabIndex = 33
        Me.lbl01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl02
        '
        Me.lbl02.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl02.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl02.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl02.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl02.Location = New System.Drawing.Point(396, 156)
        Me.lbl02.Name = "lbl02"
        Me.lbl02.Size = New System.Drawing.Size(48, 17)
        Me.lbl02.TabIndex = 34
        Me.lbl02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl03
        '
        Me.lbl03.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl03.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl03.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl03.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl03.Location = New System.Drawing.Point(280, 156)
        Me.lbl03.Name = "lbl03"
        Me.lbl03.Size = New System.Drawing.Size(48, 17)
        Me.lbl03.TabIndex = 35
        Me.lbl03.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl04
        '
        Me.lbl04.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl04.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl04.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl04.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl04.Location = New System.Drawing.Point(168, 156)
        Me.lbl04.Name = "lbl04"
        Me.lbl04.Size = New System.Drawing.Size(48, 17)
        Me.lbl04.TabIndex = 36
        Me.lbl04.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl08
        '
        Me.lbl08.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl08.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl08.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl08.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl08.Location = New System.Drawing.Point(164, 212)
        Me.lbl08.Name = "lbl08"
        Me.lbl08.Size = New System.Drawing.Size(48, 17)
        Me.lbl08.TabIndex = 40
        Me.lbl08.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl07
        '
        Me.lbl07.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl07.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl07.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl07.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl07.Location = New System.Drawing.Point(280, 212)
        Me.lbl07.Name = "lbl07"
        Me.lbl07.Size = New System.Drawing.Size(48, 17)
        Me.lbl07.TabIndex = 39
        Me.lbl07.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl06
        '
        Me.lbl06.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl06.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl06.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl06.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl06.Location = New System.Drawing.Point(396, 212)
        Me.lbl06.Name = "lbl06"
        Me.lbl06.Size = New System.Drawing.Size(48, 17)
        Me.lbl06.TabIndex = 38
        Me.lbl06.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl05
        '
        Me.lbl05.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl05.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl05.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl05.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl05.Location = New System.Drawing.Point(512, 212)
        Me.lbl05.Name = "lbl05"
        Me.lbl05.Size = New System.Drawing.Size(48, 17)
        Me.lbl05.TabIndex = 37
        Me.lbl05.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl12
        '
        Me.lbl12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl12.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl12.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl12.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl12.Location = New System.Drawing.Point(164, 268)
        Me.lbl12.Name = "lbl12"
        Me.lbl12.Size = New System.Drawing.Size(48, 17)
        Me.lbl12.TabIndex = 44
        Me.lbl12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl11
        '
        Me.lbl11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl11.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl11.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl11.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl11.Location = New System.Drawing.Point(280, 268)
        Me.lbl11.Name = "lbl11"
        Me.lbl11.Size = New System.Drawing.Size(48, 17)
        Me.lbl11.TabIndex = 43
        Me.lbl11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl10
        '
        Me.lbl10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl10.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl10.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl10.Location = New System.Drawing.Point(396, 268)
        Me.lbl10.Name = "lbl10"
        Me.lbl10.Size = New System.Drawing.Size(48, 17)
        Me.lbl10.TabIndex = 42
        Me.lbl10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl09
        '
        Me.lbl09.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl09.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl09.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl09.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl09.Location = New System.Drawing.Point(512, 268)
        Me.lbl09.Name = "lbl09"
        Me.lbl09.Size = New System.Drawing.Size(48, 17)
        Me.lbl09.TabIndex = 41
        Me.lbl09.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl16
        '
        Me.lbl16.BackColor = System.Drawing.Color.White
        Me.lbl16.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl16.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl16.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl16.Location = New System.Drawing.Point(164, 324)
        Me.lbl16.Name = "lbl16"
        Me.lbl16.Size = New System.Drawing.Size(48, 17)
        Me.lbl16.TabIndex = 48
        Me.lbl16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl15
        '
        Me.lbl15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl15.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl15.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl15.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl15.Location = New System.Drawing.Point(280, 324)
        Me.lbl15.Name = "lbl15"
        Me.lbl15.Size = New System.Drawing.Size(48, 17)
        Me.lbl15.TabIndex = 47
        Me.lbl15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl14
        '
        Me.lbl14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl14.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl14.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl14.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl14.Location = New System.Drawing.Point(396, 324)
        Me.lbl14.Name = "lbl14"
        Me.lbl14.Size = New System.Drawing.Size(48, 17)
        Me.lbl14.TabIndex = 46
        Me.lbl14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl13
        '
        Me.lbl13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl13.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl13.ForeColor = System.Drawing.Color.Fuchsia
        Me.lbl13.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lbl13.Location = New System.Drawing.Point(512, 324)
        Me.lbl13.Name = "lbl13"
        Me.lbl13.Size = New System.Drawing.Size(48, 17)
        Me.lbl13.TabIndex = 45
        Me.lbl13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(460, 456)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(332, 12)
        Me.Label10.TabIndex = 50
        Me.Label10.Text = "処理対象は、各ブロックをクリックしてください。選択が処理対象です。"
        '
        'FrmH2502MT_分析表示
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(796, 566)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lbl16)
        Me.Controls.Add(Me.lbl15)
        Me.Controls.Add(Me.lbl14)
        Me.Controls.Add(Me.lbl13)
        Me.Controls.Add(Me.lbl12)
        Me.Controls.Add(Me.lbl11)
        Me.Controls.Add(Me.lbl10)
        Me.Controls.Add(Me.lbl09)
        Me.Controls.Add(Me.lbl08)
        Me.Controls.Add(Me.lbl07)
        Me.Controls.Add(Me.lbl06)
        Me.Controls.Add(Me.lbl05)
        Me.Controls.Add(Me.lbl04)
        Me.Controls.Add(Me.lbl03)
        Me.Controls.Add(Me.lbl02)
        Me.Controls.Add(Me.lbl01)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtYA)
        Me.Controls.Add(Me.txtYB)
        Me.Controls.Add(Me.txtTB)
        Me.Controls.Add(Me.txtTA)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtYoko)
        Me.Controls.Add(Me.txtTate)
        Me.Controls.Add(Me.btn13)
        Me.Controls.Add(Me.btn14)
        Me.Controls.Add(Me.btn15)
        Me.Controls.Add(Me.btn16)
        Me.Controls.Add(Me.btn09)
        Me.Controls.Add(Me.btn10)
        Me.Controls.Add(Me.btn11)
        Me.Controls.Add(Me.btn12)
        Me.Controls.Add(Me.btn05)
        Me.Controls.Add(Me.btn06)
        Me.Controls.Add(Me.btn07)
        Me.Controls.Add(Me.btn08)
        Me.Controls.Add(Me.btn01)
        Me.Controls.Add(Me.btn02)
        Me.Controls.Add(Me.btn03)
        Me.Controls.Add(Me.btn04)
        Me.Controls.Add(Me.CntFP1)
        Me.Controls.Add(Me.CntHP1)
        Me.KeyPreview = True
        Me.Name = "FrmH2502MT_分析表示"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmH2502MT_分析表示"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CntHP1 As cntHaedPanel86.cntHeadPanel86
    Friend WithEvents CntFP1 As cntFkeyPanel86.cntFkeyPanel86
    Friend WithEvents btn04 As System.Windows.Forms.Button
    Friend WithEvents btn03 As System.Windows.Forms.Button
    Friend WithEvents btn02 As System.Windows.Forms.Button
    Friend WithEvents btn01 As System.Windows.Forms.Button
    Friend WithEvents btn05 As System.Windows.Forms.Button
    Friend WithEvents btn06 As System.Windows.Forms.Button
    Friend WithEvents btn07 As System.Windows.Forms.Button
    Friend WithEvents btn08 As System.Windows.Forms.Button
    Friend WithEvents btn09 As System.Windows.Forms.Button
    Friend WithEvents btn10 As System.Windows.Forms.Button
    Friend WithEvents btn11 As System.Windows.Forms.Button
    Friend WithEvents btn12 As System.Windows.Forms.Button
    Friend WithEvents btn13 As System.Windows.Forms.Button
    Friend WithEvents btn14 As System.Windows.Forms.Button
    Friend WithEvents btn15 As System.Windows.Forms.Button
    Friend WithEvents btn16 As System.Windows.Forms.Button
    Friend WithEvents txtTate As System.Windows.Forms.TextBox
    Friend WithEvents txtYoko As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTA As System.Windows.Forms.TextBox
    Friend WithEvents txtTB As System.Windows.Forms.TextBox
    Friend WithEvents txtYB As System.Windows.Forms.TextBox
    Friend WithEvents txtYA As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents lbl02 As System.Windows.Forms.Label
    Friend WithEvents lbl03 As System.Windows.Forms.Label
    Friend WithEvents lbl04 As System.Windows.Forms.Label
    Friend WithEvents lbl08 As System.Windows.Forms.Label
    Friend WithEvents lbl07 As System.Windows.Forms.Label
    Friend WithEvents lbl06 As System.Windows.Forms.Label
    Friend WithEvents lbl05 As System.Windows.Forms.Label
    Friend WithEvents lbl12 As System.Windows.Forms.Label
    Friend WithEvents lbl11 As System.Windows.Forms.Label
    Friend WithEvents lbl10 As System.Windows.Forms.Label
    Friend WithEvents lbl09 As System.Windows.Forms.Label
    Friend WithEvents lbl16 As System.Windows.Forms.Label
    Friend WithEvents lbl15 As System.Windows.Forms.Label
    Friend WithEvents lbl14 As System.Windows.Forms.Label
    Friend WithEvents lbl13 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
