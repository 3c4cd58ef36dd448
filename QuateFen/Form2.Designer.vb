<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.MenuItem0 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem05 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem050 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem05011 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem05012 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem05013 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem05014 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem051 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem05121 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem05122 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem05125 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItem05123 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem05124 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem06 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem0631 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem0632 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem0633 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem07 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem0741 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem0742 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem09 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem0901 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem14 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem17 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItem35 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem31 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem30 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem18 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem19 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem36 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItem21 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem15 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem23 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem24 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem25 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem40 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItem26 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem16 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem32 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItem33 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem27 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem29 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItem28 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.AutoSize = False
        Me.mnuMain.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.mnuMain.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0, Me.MenuItem05, Me.MenuItem06, Me.MenuItem07, Me.MenuItem09, Me.MenuItem14, Me.MenuItem15, Me.MenuItem16, Me.MenuItem27})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.MdiWindowListItem = Me.MenuItem15
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.mnuMain.Size = New System.Drawing.Size(619, 24)
        Me.mnuMain.TabIndex = 3
        Me.mnuMain.Text = "MenuStrip1"
        '
        'MenuItem0
        '
        Me.MenuItem0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem2, Me.ToolStripSeparator3, Me.MenuItem3, Me.MenuItem4, Me.ToolStripSeparator4, Me.MenuItem5, Me.MenuItem6, Me.MenuItem7})
        Me.MenuItem0.Name = "MenuItem0"
        Me.MenuItem0.Size = New System.Drawing.Size(74, 20)
        Me.MenuItem0.Text = "اطلاعات پايه"
        '
        'MenuItem2
        '
        Me.MenuItem2.Image = CType(resources.GetObject("MenuItem2.Image"), System.Drawing.Image)
        Me.MenuItem2.Name = "MenuItem2"
        Me.MenuItem2.Size = New System.Drawing.Size(202, 26)
        Me.MenuItem2.Tag = "1"
        Me.MenuItem2.Text = "معر في سال هاي كاري"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(195, 6)
        '
        'MenuItem3
        '
        Me.MenuItem3.Name = "MenuItem3"
        Me.MenuItem3.Size = New System.Drawing.Size(198, 22)
        Me.MenuItem3.Tag = "1"
        Me.MenuItem3.Text = "معرفي فروشندگان"
        '
        'MenuItem4
        '
        Me.MenuItem4.Name = "MenuItem4"
        Me.MenuItem4.Size = New System.Drawing.Size(198, 22)
        Me.MenuItem4.Tag = "1"
        Me.MenuItem4.Text = "معرفي فروشگاهها"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(195, 6)
        '
        'MenuItem5
        '
        Me.MenuItem5.Name = "MenuItem5"
        Me.MenuItem5.Size = New System.Drawing.Size(198, 22)
        Me.MenuItem5.Tag = "1"
        Me.MenuItem5.Text = "معرفي زندانيان"
        '
        'MenuItem6
        '
        Me.MenuItem6.Name = "MenuItem6"
        Me.MenuItem6.Size = New System.Drawing.Size(198, 22)
        Me.MenuItem6.Tag = "1"
        Me.MenuItem6.Text = "معرفي سربازان"
        '
        'MenuItem7
        '
        Me.MenuItem7.Name = "MenuItem7"
        Me.MenuItem7.Size = New System.Drawing.Size(198, 22)
        Me.MenuItem7.Tag = "1"
        Me.MenuItem7.Text = "معرفي رنج شماره فيش ها"
        '
        'MenuItem05
        '
        Me.MenuItem05.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem050, Me.MenuItem051})
        Me.MenuItem05.Name = "MenuItem05"
        Me.MenuItem05.Size = New System.Drawing.Size(53, 20)
        Me.MenuItem05.Text = "صندوق"
        '
        'MenuItem050
        '
        Me.MenuItem050.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem05011, Me.MenuItem05012, Me.MenuItem05013, Me.MenuItem05014})
        Me.MenuItem050.Image = CType(resources.GetObject("MenuItem050.Image"), System.Drawing.Image)
        Me.MenuItem050.Name = "MenuItem050"
        Me.MenuItem050.Size = New System.Drawing.Size(107, 22)
        Me.MenuItem050.Tag = "0"
        Me.MenuItem050.Text = "دريافت"
        '
        'MenuItem05011
        '
        Me.MenuItem05011.Image = CType(resources.GetObject("MenuItem05011.Image"), System.Drawing.Image)
        Me.MenuItem05011.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MenuItem05011.Name = "MenuItem05011"
        Me.MenuItem05011.Size = New System.Drawing.Size(159, 22)
        Me.MenuItem05011.Tag = "2"
        Me.MenuItem05011.Text = "از زنداني"
        '
        'MenuItem05012
        '
        Me.MenuItem05012.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MenuItem05012.Name = "MenuItem05012"
        Me.MenuItem05012.Size = New System.Drawing.Size(159, 22)
        Me.MenuItem05012.Tag = "2"
        Me.MenuItem05012.Text = "از سرباز"
        '
        'MenuItem05013
        '
        Me.MenuItem05013.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MenuItem05013.Name = "MenuItem05013"
        Me.MenuItem05013.Size = New System.Drawing.Size(159, 22)
        Me.MenuItem05013.Tag = "2"
        Me.MenuItem05013.Text = "كشفيات با صاحب"
        '
        'MenuItem05014
        '
        Me.MenuItem05014.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MenuItem05014.Name = "MenuItem05014"
        Me.MenuItem05014.Size = New System.Drawing.Size(159, 22)
        Me.MenuItem05014.Tag = "2"
        Me.MenuItem05014.Text = "كشفيات بلا صاحب"
        '
        'MenuItem051
        '
        Me.MenuItem051.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem05121, Me.MenuItem05122, Me.MenuItem05125, Me.ToolStripSeparator7, Me.MenuItem05123, Me.MenuItem05124})
        Me.MenuItem051.Name = "MenuItem051"
        Me.MenuItem051.Size = New System.Drawing.Size(107, 22)
        Me.MenuItem051.Tag = "0"
        Me.MenuItem051.Text = "پرداخت"
        '
        'MenuItem05121
        '
        Me.MenuItem05121.Name = "MenuItem05121"
        Me.MenuItem05121.Size = New System.Drawing.Size(223, 22)
        Me.MenuItem05121.Tag = "2"
        Me.MenuItem05121.Text = "به زنداني"
        '
        'MenuItem05122
        '
        Me.MenuItem05122.Name = "MenuItem05122"
        Me.MenuItem05122.Size = New System.Drawing.Size(223, 22)
        Me.MenuItem05122.Tag = "2"
        Me.MenuItem05122.Text = "به سرباز"
        '
        'MenuItem05125
        '
        Me.MenuItem05125.Name = "MenuItem05125"
        Me.MenuItem05125.Size = New System.Drawing.Size(223, 22)
        Me.MenuItem05125.Tag = "2"
        Me.MenuItem05125.Text = "به بانك"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(220, 6)
        '
        'MenuItem05123
        '
        Me.MenuItem05123.Name = "MenuItem05123"
        Me.MenuItem05123.Size = New System.Drawing.Size(223, 22)
        Me.MenuItem05123.Tag = "2"
        Me.MenuItem05123.Text = "كشفيات بلا صاحب به دادگستري"
        '
        'MenuItem05124
        '
        Me.MenuItem05124.Name = "MenuItem05124"
        Me.MenuItem05124.Size = New System.Drawing.Size(223, 22)
        Me.MenuItem05124.Tag = "2"
        Me.MenuItem05124.Text = "كشفيات با صاحب به زنداني"
        '
        'MenuItem06
        '
        Me.MenuItem06.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0631, Me.MenuItem0632, Me.MenuItem0633})
        Me.MenuItem06.Name = "MenuItem06"
        Me.MenuItem06.Size = New System.Drawing.Size(39, 20)
        Me.MenuItem06.Text = "بانك"
        '
        'MenuItem0631
        '
        Me.MenuItem0631.Name = "MenuItem0631"
        Me.MenuItem0631.Size = New System.Drawing.Size(195, 22)
        Me.MenuItem0631.Tag = "2"
        Me.MenuItem0631.Text = "پرداخت به صندوق"
        '
        'MenuItem0632
        '
        Me.MenuItem0632.Name = "MenuItem0632"
        Me.MenuItem0632.Size = New System.Drawing.Size(195, 22)
        Me.MenuItem0632.Tag = "2"
        Me.MenuItem0632.Text = "پرداخت به فروشگاه"
        '
        'MenuItem0633
        '
        Me.MenuItem0633.Name = "MenuItem0633"
        Me.MenuItem0633.Size = New System.Drawing.Size(195, 22)
        Me.MenuItem0633.Tag = "2"
        Me.MenuItem0633.Text = "پرداخت كشفيات بلا صاحب"
        '
        'MenuItem07
        '
        Me.MenuItem07.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0741, Me.MenuItem0742})
        Me.MenuItem07.Name = "MenuItem07"
        Me.MenuItem07.Size = New System.Drawing.Size(78, 20)
        Me.MenuItem07.Text = "ساير عمليات"
        '
        'MenuItem0741
        '
        Me.MenuItem0741.Name = "MenuItem0741"
        Me.MenuItem0741.Size = New System.Drawing.Size(246, 22)
        Me.MenuItem0741.Tag = "2"
        Me.MenuItem0741.Text = "دريافت ليست از فروشگاه براي زنداني"
        '
        'MenuItem0742
        '
        Me.MenuItem0742.Name = "MenuItem0742"
        Me.MenuItem0742.Size = New System.Drawing.Size(246, 22)
        Me.MenuItem0742.Tag = "2"
        Me.MenuItem0742.Text = "دريافت ليست از فروشگاه براي سرباز"
        '
        'MenuItem09
        '
        Me.MenuItem09.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem0901})
        Me.MenuItem09.Name = "MenuItem09"
        Me.MenuItem09.Size = New System.Drawing.Size(59, 20)
        Me.MenuItem09.Text = "گزارشات"
        '
        'MenuItem0901
        '
        Me.MenuItem0901.Name = "MenuItem0901"
        Me.MenuItem0901.Size = New System.Drawing.Size(170, 22)
        Me.MenuItem0901.Tag = "1"
        Me.MenuItem0901.Text = "ToolStripMenuItem1"
        '
        'MenuItem14
        '
        Me.MenuItem14.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem17, Me.ToolStripSeparator11, Me.MenuItem35, Me.MenuItem31, Me.MenuItem30, Me.MenuItem18, Me.MenuItem19, Me.MenuItem36, Me.ToolStripSeparator9, Me.MenuItem21})
        Me.MenuItem14.Name = "MenuItem14"
        Me.MenuItem14.Size = New System.Drawing.Size(101, 20)
        Me.MenuItem14.Text = "امكانات و تنظيمات"
        '
        'MenuItem17
        '
        Me.MenuItem17.Image = CType(resources.GetObject("MenuItem17.Image"), System.Drawing.Image)
        Me.MenuItem17.Name = "MenuItem17"
        Me.MenuItem17.Size = New System.Drawing.Size(236, 22)
        Me.MenuItem17.Tag = "2"
        Me.MenuItem17.Text = "مقيم برنامه در حافظه"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(233, 6)
        '
        'MenuItem35
        '
        Me.MenuItem35.Image = CType(resources.GetObject("MenuItem35.Image"), System.Drawing.Image)
        Me.MenuItem35.Name = "MenuItem35"
        Me.MenuItem35.Size = New System.Drawing.Size(236, 22)
        Me.MenuItem35.Tag = "1"
        Me.MenuItem35.Text = "معرفي نرم افزار هاي نمايش دهنده"
        '
        'MenuItem31
        '
        Me.MenuItem31.Image = CType(resources.GetObject("MenuItem31.Image"), System.Drawing.Image)
        Me.MenuItem31.Name = "MenuItem31"
        Me.MenuItem31.Size = New System.Drawing.Size(236, 22)
        Me.MenuItem31.Tag = "2"
        Me.MenuItem31.Text = "تنظيمات اوليه چاپ در هنگام نمايش"
        '
        'MenuItem30
        '
        Me.MenuItem30.Image = CType(resources.GetObject("MenuItem30.Image"), System.Drawing.Image)
        Me.MenuItem30.Name = "MenuItem30"
        Me.MenuItem30.Size = New System.Drawing.Size(236, 22)
        Me.MenuItem30.Tag = "2"
        Me.MenuItem30.Text = "تغيير رمز عبور توسط كاربر"
        '
        'MenuItem18
        '
        Me.MenuItem18.Image = CType(resources.GetObject("MenuItem18.Image"), System.Drawing.Image)
        Me.MenuItem18.ImageTransparentColor = System.Drawing.Color.White
        Me.MenuItem18.Name = "MenuItem18"
        Me.MenuItem18.Size = New System.Drawing.Size(236, 22)
        Me.MenuItem18.Tag = "2"
        Me.MenuItem18.Text = "مديريت كاربران"
        '
        'MenuItem19
        '
        Me.MenuItem19.Image = CType(resources.GetObject("MenuItem19.Image"), System.Drawing.Image)
        Me.MenuItem19.Name = "MenuItem19"
        Me.MenuItem19.Size = New System.Drawing.Size(236, 22)
        Me.MenuItem19.Tag = "2"
        Me.MenuItem19.Text = "پشتيبان گيري از اطلاعات"
        '
        'MenuItem36
        '
        Me.MenuItem36.Image = CType(resources.GetObject("MenuItem36.Image"), System.Drawing.Image)
        Me.MenuItem36.Name = "MenuItem36"
        Me.MenuItem36.Size = New System.Drawing.Size(236, 22)
        Me.MenuItem36.Tag = "2"
        Me.MenuItem36.Text = "باز نشاني اطلاعات"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(233, 6)
        '
        'MenuItem21
        '
        Me.MenuItem21.Checked = True
        Me.MenuItem21.CheckOnClick = True
        Me.MenuItem21.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuItem21.Name = "MenuItem21"
        Me.MenuItem21.Size = New System.Drawing.Size(236, 22)
        Me.MenuItem21.Tag = "2"
        Me.MenuItem21.Text = "ليست كشويي"
        '
        'MenuItem15
        '
        Me.MenuItem15.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem23, Me.MenuItem24, Me.MenuItem25, Me.MenuItem40, Me.ToolStripSeparator10, Me.MenuItem26})
        Me.MenuItem15.Name = "MenuItem15"
        Me.MenuItem15.Size = New System.Drawing.Size(57, 20)
        Me.MenuItem15.Text = "پنجره ها"
        '
        'MenuItem23
        '
        Me.MenuItem23.Enabled = False
        Me.MenuItem23.Image = CType(resources.GetObject("MenuItem23.Image"), System.Drawing.Image)
        Me.MenuItem23.Name = "MenuItem23"
        Me.MenuItem23.Size = New System.Drawing.Size(183, 22)
        Me.MenuItem23.Tag = "2"
        Me.MenuItem23.Text = "چيدن آبشاري"
        '
        'MenuItem24
        '
        Me.MenuItem24.Enabled = False
        Me.MenuItem24.Image = CType(resources.GetObject("MenuItem24.Image"), System.Drawing.Image)
        Me.MenuItem24.Name = "MenuItem24"
        Me.MenuItem24.Size = New System.Drawing.Size(183, 22)
        Me.MenuItem24.Tag = "2"
        Me.MenuItem24.Text = "چيدن كاشي وار افقي"
        '
        'MenuItem25
        '
        Me.MenuItem25.Enabled = False
        Me.MenuItem25.Image = CType(resources.GetObject("MenuItem25.Image"), System.Drawing.Image)
        Me.MenuItem25.Name = "MenuItem25"
        Me.MenuItem25.Size = New System.Drawing.Size(183, 22)
        Me.MenuItem25.Tag = "2"
        Me.MenuItem25.Text = "چيدن كاشي وار عمودي"
        '
        'MenuItem40
        '
        Me.MenuItem40.Checked = True
        Me.MenuItem40.CheckOnClick = True
        Me.MenuItem40.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuItem40.Name = "MenuItem40"
        Me.MenuItem40.Size = New System.Drawing.Size(183, 22)
        Me.MenuItem40.Tag = "2"
        Me.MenuItem40.Text = "در حالت تب"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(180, 6)
        '
        'MenuItem26
        '
        Me.MenuItem26.Image = CType(resources.GetObject("MenuItem26.Image"), System.Drawing.Image)
        Me.MenuItem26.Name = "MenuItem26"
        Me.MenuItem26.Size = New System.Drawing.Size(183, 22)
        Me.MenuItem26.Tag = "2"
        Me.MenuItem26.Text = "بستن تمامي پنجره ها"
        '
        'MenuItem16
        '
        Me.MenuItem16.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem32, Me.ToolStripSeparator6, Me.MenuItem33})
        Me.MenuItem16.Name = "MenuItem16"
        Me.MenuItem16.Size = New System.Drawing.Size(40, 20)
        Me.MenuItem16.Text = "كمك"
        '
        'MenuItem32
        '
        Me.MenuItem32.Name = "MenuItem32"
        Me.MenuItem32.Size = New System.Drawing.Size(142, 22)
        Me.MenuItem32.Tag = "2"
        Me.MenuItem32.Text = "درباره برنامه"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(139, 6)
        '
        'MenuItem33
        '
        Me.MenuItem33.Image = CType(resources.GetObject("MenuItem33.Image"), System.Drawing.Image)
        Me.MenuItem33.Name = "MenuItem33"
        Me.MenuItem33.Size = New System.Drawing.Size(142, 22)
        Me.MenuItem33.Text = "راهنماي برنامه"
        '
        'MenuItem27
        '
        Me.MenuItem27.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem29, Me.ToolStripSeparator8, Me.MenuItem28})
        Me.MenuItem27.Name = "MenuItem27"
        Me.MenuItem27.Size = New System.Drawing.Size(43, 20)
        Me.MenuItem27.Text = "خروج"
        '
        'MenuItem29
        '
        Me.MenuItem29.Image = CType(resources.GetObject("MenuItem29.Image"), System.Drawing.Image)
        Me.MenuItem29.Name = "MenuItem29"
        Me.MenuItem29.Size = New System.Drawing.Size(199, 22)
        Me.MenuItem29.Tag = "2"
        Me.MenuItem29.Text = "خروج كاربر جاري از نرم افزار"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(196, 6)
        '
        'MenuItem28
        '
        Me.MenuItem28.Image = CType(resources.GetObject("MenuItem28.Image"), System.Drawing.Image)
        Me.MenuItem28.Name = "MenuItem28"
        Me.MenuItem28.Size = New System.Drawing.Size(199, 22)
        Me.MenuItem28.Tag = "2"
        Me.MenuItem28.Text = "خروج از برنامه"
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(619, 266)
        Me.Controls.Add(Me.mnuMain)
        Me.Name = "Form2"
        Me.Text = "Form2"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuItem0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem05 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuItem050 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem05011 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem05012 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem05013 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem05014 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuItem051 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem05121 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem05122 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem05125 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem05123 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem05124 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem06 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem0631 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem0632 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem0633 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem07 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem0741 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem0742 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem0901 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem35 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem36 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem40 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem26 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem32 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem33 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem28 As System.Windows.Forms.ToolStripMenuItem
End Class
