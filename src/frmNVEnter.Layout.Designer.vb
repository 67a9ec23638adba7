Partial Public Class frmNVEnter
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdAccept = New System.Windows.Forms.Button
        Me.gbNV = New System.Windows.Forms.GroupBox
        Me.editH5_5 = New System.Windows.Forms.TextBox
        Me.editV5_5 = New System.Windows.Forms.TextBox
        Me.editH4_5 = New System.Windows.Forms.TextBox
        Me.editV4_5 = New System.Windows.Forms.TextBox
        Me.editH2_5 = New System.Windows.Forms.TextBox
        Me.editV2_5 = New System.Windows.Forms.TextBox
        Me.editH3_5 = New System.Windows.Forms.TextBox
        Me.editV3_5 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.editH1_5 = New System.Windows.Forms.TextBox
        Me.editV1_5 = New System.Windows.Forms.TextBox
        Me.editH5_4 = New System.Windows.Forms.TextBox
        Me.editV5_4 = New System.Windows.Forms.TextBox
        Me.editH5_3 = New System.Windows.Forms.TextBox
        Me.editV5_3 = New System.Windows.Forms.TextBox
        Me.editH4_4 = New System.Windows.Forms.TextBox
        Me.editV4_4 = New System.Windows.Forms.TextBox
        Me.editH2_4 = New System.Windows.Forms.TextBox
        Me.editV2_4 = New System.Windows.Forms.TextBox
        Me.editH3_4 = New System.Windows.Forms.TextBox
        Me.editV3_4 = New System.Windows.Forms.TextBox
        Me.editH4_3 = New System.Windows.Forms.TextBox
        Me.editV4_3 = New System.Windows.Forms.TextBox
        Me.editH3_3 = New System.Windows.Forms.TextBox
        Me.editV3_3 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.editH1_4 = New System.Windows.Forms.TextBox
        Me.editV1_4 = New System.Windows.Forms.TextBox
        Me.editH2_3 = New System.Windows.Forms.TextBox
        Me.editV2_3 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.editH1_3 = New System.Windows.Forms.TextBox
        Me.editV1_3 = New System.Windows.Forms.TextBox
        Me.editH5_2 = New System.Windows.Forms.TextBox
        Me.editV5_2 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.editH5_1 = New System.Windows.Forms.TextBox
        Me.editV5_1 = New System.Windows.Forms.TextBox
        Me.editLay5 = New System.Windows.Forms.TextBox
        Me.editH4_2 = New System.Windows.Forms.TextBox
        Me.editV4_2 = New System.Windows.Forms.TextBox
        Me.editH2_2 = New System.Windows.Forms.TextBox
        Me.editV2_2 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.editH3_2 = New System.Windows.Forms.TextBox
        Me.editV3_2 = New System.Windows.Forms.TextBox
        Me.editH4_1 = New System.Windows.Forms.TextBox
        Me.editV4_1 = New System.Windows.Forms.TextBox
        Me.editLay4 = New System.Windows.Forms.TextBox
        Me.editH3_1 = New System.Windows.Forms.TextBox
        Me.editV3_1 = New System.Windows.Forms.TextBox
        Me.editLay3 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.editH1_2 = New System.Windows.Forms.TextBox
        Me.editV1_2 = New System.Windows.Forms.TextBox
        Me.editH2_1 = New System.Windows.Forms.TextBox
        Me.editV2_1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.editLay2 = New System.Windows.Forms.TextBox
        Me.editH1_1 = New System.Windows.Forms.TextBox
        Me.editV1_1 = New System.Windows.Forms.TextBox
        Me.editLay1 = New System.Windows.Forms.TextBox
        Me.lblLay = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.gbNV.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(326, 520)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(60, 25)
        Me.cmdCancel.TabIndex = 56
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdAccept
        '
        Me.cmdAccept.Location = New System.Drawing.Point(243, 520)
        Me.cmdAccept.Name = "cmdAccept"
        Me.cmdAccept.Size = New System.Drawing.Size(60, 25)
        Me.cmdAccept.TabIndex = 55
        Me.cmdAccept.Text = "&Accept"
        '
        'gbNV
        '
        Me.gbNV.Controls.Add(Me.editH5_5)
        Me.gbNV.Controls.Add(Me.editV5_5)
        Me.gbNV.Controls.Add(Me.editH4_5)
        Me.gbNV.Controls.Add(Me.editV4_5)
        Me.gbNV.Controls.Add(Me.editH2_5)
        Me.gbNV.Controls.Add(Me.editV2_5)
        Me.gbNV.Controls.Add(Me.editH3_5)
        Me.gbNV.Controls.Add(Me.editV3_5)
        Me.gbNV.Controls.Add(Me.Label16)
        Me.gbNV.Controls.Add(Me.editH1_5)
        Me.gbNV.Controls.Add(Me.editV1_5)
        Me.gbNV.Controls.Add(Me.editH5_4)
        Me.gbNV.Controls.Add(Me.editV5_4)
        Me.gbNV.Controls.Add(Me.editH5_3)
        Me.gbNV.Controls.Add(Me.editV5_3)
        Me.gbNV.Controls.Add(Me.editH4_4)
        Me.gbNV.Controls.Add(Me.editV4_4)
        Me.gbNV.Controls.Add(Me.editH2_4)
        Me.gbNV.Controls.Add(Me.editV2_4)
        Me.gbNV.Controls.Add(Me.editH3_4)
        Me.gbNV.Controls.Add(Me.editV3_4)
        Me.gbNV.Controls.Add(Me.editH4_3)
        Me.gbNV.Controls.Add(Me.editV4_3)
        Me.gbNV.Controls.Add(Me.editH3_3)
        Me.gbNV.Controls.Add(Me.editV3_3)
        Me.gbNV.Controls.Add(Me.Label14)
        Me.gbNV.Controls.Add(Me.editH1_4)
        Me.gbNV.Controls.Add(Me.editV1_4)
        Me.gbNV.Controls.Add(Me.editH2_3)
        Me.gbNV.Controls.Add(Me.editV2_3)
        Me.gbNV.Controls.Add(Me.Label15)
        Me.gbNV.Controls.Add(Me.editH1_3)
        Me.gbNV.Controls.Add(Me.editV1_3)
        Me.gbNV.Controls.Add(Me.editH5_2)
        Me.gbNV.Controls.Add(Me.editV5_2)
        Me.gbNV.Controls.Add(Me.Label12)
        Me.gbNV.Controls.Add(Me.Label13)
        Me.gbNV.Controls.Add(Me.editH5_1)
        Me.gbNV.Controls.Add(Me.editV5_1)
        Me.gbNV.Controls.Add(Me.editLay5)
        Me.gbNV.Controls.Add(Me.editH4_2)
        Me.gbNV.Controls.Add(Me.editV4_2)
        Me.gbNV.Controls.Add(Me.editH2_2)
        Me.gbNV.Controls.Add(Me.editV2_2)
        Me.gbNV.Controls.Add(Me.Label8)
        Me.gbNV.Controls.Add(Me.Label9)
        Me.gbNV.Controls.Add(Me.Label10)
        Me.gbNV.Controls.Add(Me.Label11)
        Me.gbNV.Controls.Add(Me.editH3_2)
        Me.gbNV.Controls.Add(Me.editV3_2)
        Me.gbNV.Controls.Add(Me.editH4_1)
        Me.gbNV.Controls.Add(Me.editV4_1)
        Me.gbNV.Controls.Add(Me.editLay4)
        Me.gbNV.Controls.Add(Me.editH3_1)
        Me.gbNV.Controls.Add(Me.editV3_1)
        Me.gbNV.Controls.Add(Me.editLay3)
        Me.gbNV.Controls.Add(Me.Label6)
        Me.gbNV.Controls.Add(Me.Label7)
        Me.gbNV.Controls.Add(Me.Label5)
        Me.gbNV.Controls.Add(Me.Label4)
        Me.gbNV.Controls.Add(Me.Label3)
        Me.gbNV.Controls.Add(Me.editH1_2)
        Me.gbNV.Controls.Add(Me.editV1_2)
        Me.gbNV.Controls.Add(Me.editH2_1)
        Me.gbNV.Controls.Add(Me.editV2_1)
        Me.gbNV.Controls.Add(Me.Label2)
        Me.gbNV.Controls.Add(Me.editLay2)
        Me.gbNV.Controls.Add(Me.editH1_1)
        Me.gbNV.Controls.Add(Me.editV1_1)
        Me.gbNV.Controls.Add(Me.editLay1)
        Me.gbNV.Controls.Add(Me.lblLay)
        Me.gbNV.Location = New System.Drawing.Point(73, 58)
        Me.gbNV.Name = "gbNV"
        Me.gbNV.Size = New System.Drawing.Size(482, 395)
        Me.gbNV.TabIndex = 16
        Me.gbNV.TabStop = False
        '
        'editH5_5
        '
        Me.editH5_5.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH5_5.Enabled = False
        Me.editH5_5.Location = New System.Drawing.Point(395, 336)
        Me.editH5_5.Name = "editH5_5"
        Me.editH5_5.Size = New System.Drawing.Size(49, 20)
        Me.editH5_5.TabIndex = 54
        Me.editH5_5.Text = ""
        '
        'editV5_5
        '
        Me.editV5_5.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV5_5.Enabled = False
        Me.editV5_5.Location = New System.Drawing.Point(395, 309)
        Me.editV5_5.Name = "editV5_5"
        Me.editV5_5.Size = New System.Drawing.Size(49, 20)
        Me.editV5_5.TabIndex = 53
        Me.editV5_5.Text = ""
        '
        'editH4_5
        '
        Me.editH4_5.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH4_5.Enabled = False
        Me.editH4_5.Location = New System.Drawing.Point(395, 270)
        Me.editH4_5.Name = "editH4_5"
        Me.editH4_5.Size = New System.Drawing.Size(49, 20)
        Me.editH4_5.TabIndex = 43
        Me.editH4_5.Text = ""
        '
        'editV4_5
        '
        Me.editV4_5.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV4_5.Enabled = False
        Me.editV4_5.Location = New System.Drawing.Point(395, 243)
        Me.editV4_5.Name = "editV4_5"
        Me.editV4_5.Size = New System.Drawing.Size(49, 20)
        Me.editV4_5.TabIndex = 42
        Me.editV4_5.Text = ""
        '
        'editH2_5
        '
        Me.editH2_5.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH2_5.Enabled = False
        Me.editH2_5.Location = New System.Drawing.Point(395, 139)
        Me.editH2_5.Name = "editH2_5"
        Me.editH2_5.Size = New System.Drawing.Size(49, 20)
        Me.editH2_5.TabIndex = 21
        Me.editH2_5.Text = ""
        '
        'editV2_5
        '
        Me.editV2_5.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV2_5.Enabled = False
        Me.editV2_5.Location = New System.Drawing.Point(395, 112)
        Me.editV2_5.Name = "editV2_5"
        Me.editV2_5.Size = New System.Drawing.Size(49, 20)
        Me.editV2_5.TabIndex = 20
        Me.editV2_5.Text = ""
        '
        'editH3_5
        '
        Me.editH3_5.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH3_5.Enabled = False
        Me.editH3_5.Location = New System.Drawing.Point(395, 203)
        Me.editH3_5.Name = "editH3_5"
        Me.editH3_5.Size = New System.Drawing.Size(49, 20)
        Me.editH3_5.TabIndex = 32
        Me.editH3_5.Text = ""
        '
        'editV3_5
        '
        Me.editV3_5.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV3_5.Enabled = False
        Me.editV3_5.Location = New System.Drawing.Point(395, 176)
        Me.editV3_5.Name = "editV3_5"
        Me.editV3_5.Size = New System.Drawing.Size(49, 20)
        Me.editV3_5.TabIndex = 31
        Me.editV3_5.Text = ""
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(396, 18)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 20)
        Me.Label16.TabIndex = 63
        Me.Label16.Text = "Spread #5"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'editH1_5
        '
        Me.editH1_5.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH1_5.Enabled = False
        Me.editH1_5.Location = New System.Drawing.Point(395, 74)
        Me.editH1_5.Name = "editH1_5"
        Me.editH1_5.Size = New System.Drawing.Size(49, 20)
        Me.editH1_5.TabIndex = 10
        Me.editH1_5.Text = ""
        '
        'editV1_5
        '
        Me.editV1_5.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV1_5.Enabled = False
        Me.editV1_5.Location = New System.Drawing.Point(395, 46)
        Me.editV1_5.Name = "editV1_5"
        Me.editV1_5.Size = New System.Drawing.Size(49, 20)
        Me.editV1_5.TabIndex = 9
        Me.editV1_5.Text = ""
        '
        'editH5_4
        '
        Me.editH5_4.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH5_4.Enabled = False
        Me.editH5_4.Location = New System.Drawing.Point(326, 336)
        Me.editH5_4.Name = "editH5_4"
        Me.editH5_4.Size = New System.Drawing.Size(49, 20)
        Me.editH5_4.TabIndex = 52
        Me.editH5_4.Text = ""
        '
        'editV5_4
        '
        Me.editV5_4.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV5_4.Enabled = False
        Me.editV5_4.Location = New System.Drawing.Point(326, 309)
        Me.editV5_4.Name = "editV5_4"
        Me.editV5_4.Size = New System.Drawing.Size(49, 20)
        Me.editV5_4.TabIndex = 51
        Me.editV5_4.Text = ""
        '
        'editH5_3
        '
        Me.editH5_3.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH5_3.Enabled = False
        Me.editH5_3.Location = New System.Drawing.Point(257, 335)
        Me.editH5_3.Name = "editH5_3"
        Me.editH5_3.Size = New System.Drawing.Size(49, 20)
        Me.editH5_3.TabIndex = 50
        Me.editH5_3.Text = ""
        '
        'editV5_3
        '
        Me.editV5_3.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV5_3.Enabled = False
        Me.editV5_3.Location = New System.Drawing.Point(257, 308)
        Me.editV5_3.Name = "editV5_3"
        Me.editV5_3.Size = New System.Drawing.Size(49, 20)
        Me.editV5_3.TabIndex = 49
        Me.editV5_3.Text = ""
        '
        'editH4_4
        '
        Me.editH4_4.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH4_4.Enabled = False
        Me.editH4_4.Location = New System.Drawing.Point(326, 270)
        Me.editH4_4.Name = "editH4_4"
        Me.editH4_4.Size = New System.Drawing.Size(49, 20)
        Me.editH4_4.TabIndex = 41
        Me.editH4_4.Text = ""
        '
        'editV4_4
        '
        Me.editV4_4.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV4_4.Enabled = False
        Me.editV4_4.Location = New System.Drawing.Point(326, 243)
        Me.editV4_4.Name = "editV4_4"
        Me.editV4_4.Size = New System.Drawing.Size(49, 20)
        Me.editV4_4.TabIndex = 40
        Me.editV4_4.Text = ""
        '
        'editH2_4
        '
        Me.editH2_4.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH2_4.Enabled = False
        Me.editH2_4.Location = New System.Drawing.Point(326, 139)
        Me.editH2_4.Name = "editH2_4"
        Me.editH2_4.Size = New System.Drawing.Size(49, 20)
        Me.editH2_4.TabIndex = 19
        Me.editH2_4.Text = ""
        '
        'editV2_4
        '
        Me.editV2_4.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV2_4.Enabled = False
        Me.editV2_4.Location = New System.Drawing.Point(326, 112)
        Me.editV2_4.Name = "editV2_4"
        Me.editV2_4.Size = New System.Drawing.Size(49, 20)
        Me.editV2_4.TabIndex = 18
        Me.editV2_4.Text = ""
        '
        'editH3_4
        '
        Me.editH3_4.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH3_4.Enabled = False
        Me.editH3_4.Location = New System.Drawing.Point(326, 203)
        Me.editH3_4.Name = "editH3_4"
        Me.editH3_4.Size = New System.Drawing.Size(49, 20)
        Me.editH3_4.TabIndex = 30
        Me.editH3_4.Text = ""
        '
        'editV3_4
        '
        Me.editV3_4.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV3_4.Enabled = False
        Me.editV3_4.Location = New System.Drawing.Point(326, 176)
        Me.editV3_4.Name = "editV3_4"
        Me.editV3_4.Size = New System.Drawing.Size(49, 20)
        Me.editV3_4.TabIndex = 29
        Me.editV3_4.Text = ""
        '
        'editH4_3
        '
        Me.editH4_3.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH4_3.Enabled = False
        Me.editH4_3.Location = New System.Drawing.Point(257, 269)
        Me.editH4_3.Name = "editH4_3"
        Me.editH4_3.Size = New System.Drawing.Size(49, 20)
        Me.editH4_3.TabIndex = 39
        Me.editH4_3.Text = ""
        '
        'editV4_3
        '
        Me.editV4_3.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV4_3.Enabled = False
        Me.editV4_3.Location = New System.Drawing.Point(257, 242)
        Me.editV4_3.Name = "editV4_3"
        Me.editV4_3.Size = New System.Drawing.Size(49, 20)
        Me.editV4_3.TabIndex = 38
        Me.editV4_3.Text = ""
        '
        'editH3_3
        '
        Me.editH3_3.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH3_3.Enabled = False
        Me.editH3_3.Location = New System.Drawing.Point(257, 203)
        Me.editH3_3.Name = "editH3_3"
        Me.editH3_3.Size = New System.Drawing.Size(49, 20)
        Me.editH3_3.TabIndex = 28
        Me.editH3_3.Text = ""
        '
        'editV3_3
        '
        Me.editV3_3.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV3_3.Enabled = False
        Me.editV3_3.Location = New System.Drawing.Point(257, 176)
        Me.editV3_3.Name = "editV3_3"
        Me.editV3_3.Size = New System.Drawing.Size(49, 20)
        Me.editV3_3.TabIndex = 27
        Me.editV3_3.Text = ""
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(326, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 20)
        Me.Label14.TabIndex = 46
        Me.Label14.Text = "Spread #4"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'editH1_4
        '
        Me.editH1_4.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH1_4.Enabled = False
        Me.editH1_4.Location = New System.Drawing.Point(326, 74)
        Me.editH1_4.Name = "editH1_4"
        Me.editH1_4.Size = New System.Drawing.Size(49, 20)
        Me.editH1_4.TabIndex = 8
        Me.editH1_4.Text = ""
        '
        'editV1_4
        '
        Me.editV1_4.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV1_4.Enabled = False
        Me.editV1_4.Location = New System.Drawing.Point(326, 46)
        Me.editV1_4.Name = "editV1_4"
        Me.editV1_4.Size = New System.Drawing.Size(49, 20)
        Me.editV1_4.TabIndex = 7
        Me.editV1_4.Text = ""
        '
        'editH2_3
        '
        Me.editH2_3.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH2_3.Enabled = False
        Me.editH2_3.Location = New System.Drawing.Point(257, 139)
        Me.editH2_3.Name = "editH2_3"
        Me.editH2_3.Size = New System.Drawing.Size(49, 20)
        Me.editH2_3.TabIndex = 17
        Me.editH2_3.Text = ""
        '
        'editV2_3
        '
        Me.editV2_3.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV2_3.Enabled = False
        Me.editV2_3.Location = New System.Drawing.Point(257, 112)
        Me.editV2_3.Name = "editV2_3"
        Me.editV2_3.Size = New System.Drawing.Size(49, 20)
        Me.editV2_3.TabIndex = 16
        Me.editV2_3.Text = ""
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(256, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 20)
        Me.Label15.TabIndex = 41
        Me.Label15.Text = "Spread #3"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'editH1_3
        '
        Me.editH1_3.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH1_3.Enabled = False
        Me.editH1_3.Location = New System.Drawing.Point(257, 74)
        Me.editH1_3.Name = "editH1_3"
        Me.editH1_3.Size = New System.Drawing.Size(49, 20)
        Me.editH1_3.TabIndex = 6
        Me.editH1_3.Text = ""
        '
        'editV1_3
        '
        Me.editV1_3.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV1_3.Enabled = False
        Me.editV1_3.Location = New System.Drawing.Point(257, 46)
        Me.editV1_3.Name = "editV1_3"
        Me.editV1_3.Size = New System.Drawing.Size(49, 20)
        Me.editV1_3.TabIndex = 5
        Me.editV1_3.Text = ""
        '
        'editH5_2
        '
        Me.editH5_2.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH5_2.Enabled = False
        Me.editH5_2.Location = New System.Drawing.Point(188, 335)
        Me.editH5_2.Name = "editH5_2"
        Me.editH5_2.Size = New System.Drawing.Size(49, 20)
        Me.editH5_2.TabIndex = 48
        Me.editH5_2.Text = ""
        '
        'editV5_2
        '
        Me.editV5_2.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV5_2.Enabled = False
        Me.editV5_2.Location = New System.Drawing.Point(188, 308)
        Me.editV5_2.Name = "editV5_2"
        Me.editV5_2.Size = New System.Drawing.Size(49, 20)
        Me.editV5_2.TabIndex = 47
        Me.editV5_2.Text = ""
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(81, 334)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(28, 20)
        Me.Label12.TabIndex = 36
        Me.Label12.Text = "Horz"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(81, 307)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(28, 20)
        Me.Label13.TabIndex = 35
        Me.Label13.Text = "Vert"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'editH5_1
        '
        Me.editH5_1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH5_1.Enabled = False
        Me.editH5_1.Location = New System.Drawing.Point(119, 334)
        Me.editH5_1.Name = "editH5_1"
        Me.editH5_1.Size = New System.Drawing.Size(49, 20)
        Me.editH5_1.TabIndex = 46
        Me.editH5_1.Text = ""
        '
        'editV5_1
        '
        Me.editV5_1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV5_1.Enabled = False
        Me.editV5_1.Location = New System.Drawing.Point(119, 307)
        Me.editV5_1.Name = "editV5_1"
        Me.editV5_1.Size = New System.Drawing.Size(49, 20)
        Me.editV5_1.TabIndex = 45
        Me.editV5_1.Text = ""
        '
        'editLay5
        '
        Me.editLay5.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editLay5.Enabled = False
        Me.editLay5.Location = New System.Drawing.Point(31, 320)
        Me.editLay5.Name = "editLay5"
        Me.editLay5.Size = New System.Drawing.Size(25, 20)
        Me.editLay5.TabIndex = 44
        Me.editLay5.Text = ""
        '
        'editH4_2
        '
        Me.editH4_2.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH4_2.Enabled = False
        Me.editH4_2.Location = New System.Drawing.Point(188, 269)
        Me.editH4_2.Name = "editH4_2"
        Me.editH4_2.Size = New System.Drawing.Size(49, 20)
        Me.editH4_2.TabIndex = 37
        Me.editH4_2.Text = ""
        '
        'editV4_2
        '
        Me.editV4_2.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV4_2.Enabled = False
        Me.editV4_2.Location = New System.Drawing.Point(188, 242)
        Me.editV4_2.Name = "editV4_2"
        Me.editV4_2.Size = New System.Drawing.Size(49, 20)
        Me.editV4_2.TabIndex = 36
        Me.editV4_2.Text = ""
        '
        'editH2_2
        '
        Me.editH2_2.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH2_2.Enabled = False
        Me.editH2_2.Location = New System.Drawing.Point(188, 138)
        Me.editH2_2.Name = "editH2_2"
        Me.editH2_2.Size = New System.Drawing.Size(49, 20)
        Me.editH2_2.TabIndex = 15
        Me.editH2_2.Text = ""
        '
        'editV2_2
        '
        Me.editV2_2.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV2_2.Enabled = False
        Me.editV2_2.Location = New System.Drawing.Point(188, 111)
        Me.editV2_2.Name = "editV2_2"
        Me.editV2_2.Size = New System.Drawing.Size(49, 20)
        Me.editV2_2.TabIndex = 14
        Me.editV2_2.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(81, 268)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(28, 20)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Horz"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(81, 241)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(28, 20)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Vert"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(81, 202)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(28, 20)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Horz"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(81, 175)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(28, 20)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "Vert"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'editH3_2
        '
        Me.editH3_2.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH3_2.Enabled = False
        Me.editH3_2.Location = New System.Drawing.Point(188, 202)
        Me.editH3_2.Name = "editH3_2"
        Me.editH3_2.Size = New System.Drawing.Size(49, 20)
        Me.editH3_2.TabIndex = 26
        Me.editH3_2.Text = ""
        '
        'editV3_2
        '
        Me.editV3_2.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV3_2.Enabled = False
        Me.editV3_2.Location = New System.Drawing.Point(188, 175)
        Me.editV3_2.Name = "editV3_2"
        Me.editV3_2.Size = New System.Drawing.Size(49, 20)
        Me.editV3_2.TabIndex = 25
        Me.editV3_2.Text = ""
        '
        'editH4_1
        '
        Me.editH4_1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH4_1.Enabled = False
        Me.editH4_1.Location = New System.Drawing.Point(119, 268)
        Me.editH4_1.Name = "editH4_1"
        Me.editH4_1.Size = New System.Drawing.Size(49, 20)
        Me.editH4_1.TabIndex = 35
        Me.editH4_1.Text = ""
        '
        'editV4_1
        '
        Me.editV4_1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV4_1.Enabled = False
        Me.editV4_1.Location = New System.Drawing.Point(119, 241)
        Me.editV4_1.Name = "editV4_1"
        Me.editV4_1.Size = New System.Drawing.Size(49, 20)
        Me.editV4_1.TabIndex = 34
        Me.editV4_1.Text = ""
        '
        'editLay4
        '
        Me.editLay4.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editLay4.Enabled = False
        Me.editLay4.Location = New System.Drawing.Point(31, 254)
        Me.editLay4.Name = "editLay4"
        Me.editLay4.Size = New System.Drawing.Size(25, 20)
        Me.editLay4.TabIndex = 33
        Me.editLay4.Text = ""
        '
        'editH3_1
        '
        Me.editH3_1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH3_1.Enabled = False
        Me.editH3_1.Location = New System.Drawing.Point(119, 202)
        Me.editH3_1.Name = "editH3_1"
        Me.editH3_1.Size = New System.Drawing.Size(49, 20)
        Me.editH3_1.TabIndex = 24
        Me.editH3_1.Text = ""
        '
        'editV3_1
        '
        Me.editV3_1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV3_1.Enabled = False
        Me.editV3_1.Location = New System.Drawing.Point(119, 175)
        Me.editV3_1.Name = "editV3_1"
        Me.editV3_1.Size = New System.Drawing.Size(49, 20)
        Me.editV3_1.TabIndex = 23
        Me.editV3_1.Text = ""
        '
        'editLay3
        '
        Me.editLay3.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editLay3.Enabled = False
        Me.editLay3.Location = New System.Drawing.Point(31, 189)
        Me.editLay3.Name = "editLay3"
        Me.editLay3.Size = New System.Drawing.Size(25, 20)
        Me.editLay3.TabIndex = 22
        Me.editLay3.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(81, 138)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 20)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Horz"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(81, 111)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(28, 20)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Vert"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(81, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 20)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Horz"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(81, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 20)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Vert"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(186, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 20)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Spread #2"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'editH1_2
        '
        Me.editH1_2.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH1_2.Enabled = False
        Me.editH1_2.Location = New System.Drawing.Point(188, 73)
        Me.editH1_2.Name = "editH1_2"
        Me.editH1_2.Size = New System.Drawing.Size(49, 20)
        Me.editH1_2.TabIndex = 4
        Me.editH1_2.Text = ""
        '
        'editV1_2
        '
        Me.editV1_2.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV1_2.Enabled = False
        Me.editV1_2.Location = New System.Drawing.Point(188, 46)
        Me.editV1_2.Name = "editV1_2"
        Me.editV1_2.Size = New System.Drawing.Size(49, 20)
        Me.editV1_2.TabIndex = 3
        Me.editV1_2.Text = ""
        '
        'editH2_1
        '
        Me.editH2_1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH2_1.Enabled = False
        Me.editH2_1.Location = New System.Drawing.Point(119, 138)
        Me.editH2_1.Name = "editH2_1"
        Me.editH2_1.Size = New System.Drawing.Size(49, 20)
        Me.editH2_1.TabIndex = 13
        Me.editH2_1.Text = ""
        '
        'editV2_1
        '
        Me.editV2_1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV2_1.Enabled = False
        Me.editV2_1.Location = New System.Drawing.Point(119, 111)
        Me.editV2_1.Name = "editV2_1"
        Me.editV2_1.Size = New System.Drawing.Size(49, 20)
        Me.editV2_1.TabIndex = 12
        Me.editV2_1.Text = ""
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(116, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 20)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Spread #1"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'editLay2
        '
        Me.editLay2.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editLay2.Enabled = False
        Me.editLay2.Location = New System.Drawing.Point(31, 124)
        Me.editLay2.Name = "editLay2"
        Me.editLay2.Size = New System.Drawing.Size(25, 20)
        Me.editLay2.TabIndex = 11
        Me.editLay2.Text = ""
        '
        'editH1_1
        '
        Me.editH1_1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editH1_1.Enabled = False
        Me.editH1_1.Location = New System.Drawing.Point(119, 73)
        Me.editH1_1.Name = "editH1_1"
        Me.editH1_1.Size = New System.Drawing.Size(49, 20)
        Me.editH1_1.TabIndex = 2
        Me.editH1_1.Text = ""
        '
        'editV1_1
        '
        Me.editV1_1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editV1_1.Enabled = False
        Me.editV1_1.Location = New System.Drawing.Point(119, 46)
        Me.editV1_1.Name = "editV1_1"
        Me.editV1_1.Size = New System.Drawing.Size(49, 20)
        Me.editV1_1.TabIndex = 1
        Me.editV1_1.Text = ""
        '
        'editLay1
        '
        Me.editLay1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.editLay1.Enabled = False
        Me.editLay1.Location = New System.Drawing.Point(31, 60)
        Me.editLay1.Name = "editLay1"
        Me.editLay1.Size = New System.Drawing.Size(25, 20)
        Me.editLay1.TabIndex = 0
        Me.editLay1.Text = ""
        '
        'lblLay
        '
        Me.lblLay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLay.Location = New System.Drawing.Point(22, 18)
        Me.lblLay.Name = "lblLay"
        Me.lblLay.Size = New System.Drawing.Size(48, 20)
        Me.lblLay.TabIndex = 1
        Me.lblLay.Text = "Layer"
        Me.lblLay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.Desktop
        Me.Label1.Location = New System.Drawing.Point(73, 465)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(482, 23)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Select Layer than Enter Vertical and Horizontal Velocities for Desired Spread"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmNVEnter
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(629, 576)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gbNV)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdAccept)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNVEnter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enter Override Velocity Values"
        Me.gbNV.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
