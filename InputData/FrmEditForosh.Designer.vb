<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEditForosh
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.BtnAccept = New System.Windows.Forms.Button
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPersons = New System.Windows.Forms.TextBox
        Me.BtnPersons = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtStreet = New System.Windows.Forms.TextBox
        Me.BtnStreet = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CmbMelkType = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.CmbTypeKarbari = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CmbJahat = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.CmbNama = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.CmbHomeStatus = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtEstates = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtUnits = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtBedRooms = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtOfStates = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtOfUnits = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtArea = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtInfrastructure = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtBasement = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtBalcony = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtEslahi = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtDensity = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtAgeMelk = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtYard = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtYardFree = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtLength = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtWidth = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.ChkOkaziyon = New System.Windows.Forms.CheckBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtVam = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtSanad = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.txtService = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.txtDateForosh = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.txtMetrPrice = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.txtPrice = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtMetrMinPrice = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.txtPriceMin = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.LstFacility = New System.Windows.Forms.ListView
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 280.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPersons, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BtnPersons, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtStreet, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.BtnStreet, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtAddress, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.CmbMelkType, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.CmbTypeKarbari, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.CmbJahat, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.CmbNama, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.CmbHomeStatus, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.txtEstates, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.txtUnits, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.txtBedRooms, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Label12, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.txtOfStates, 1, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.Label13, 0, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.txtOfUnits, 1, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.Label14, 0, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.txtArea, 1, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.Label15, 0, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.txtInfrastructure, 1, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.Label16, 0, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.txtBasement, 1, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.Label17, 0, 16)
        Me.TableLayoutPanel1.Controls.Add(Me.txtBalcony, 1, 16)
        Me.TableLayoutPanel1.Controls.Add(Me.Label18, 0, 17)
        Me.TableLayoutPanel1.Controls.Add(Me.txtEslahi, 1, 17)
        Me.TableLayoutPanel1.Controls.Add(Me.Label19, 0, 18)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDensity, 1, 18)
        Me.TableLayoutPanel1.Controls.Add(Me.Label20, 0, 19)
        Me.TableLayoutPanel1.Controls.Add(Me.txtAgeMelk, 1, 19)
        Me.TableLayoutPanel1.Controls.Add(Me.Label21, 0, 20)
        Me.TableLayoutPanel1.Controls.Add(Me.txtYard, 1, 20)
        Me.TableLayoutPanel1.Controls.Add(Me.Label22, 0, 21)
        Me.TableLayoutPanel1.Controls.Add(Me.txtYardFree, 1, 21)
        Me.TableLayoutPanel1.Controls.Add(Me.Label23, 0, 22)
        Me.TableLayoutPanel1.Controls.Add(Me.txtLength, 1, 22)
        Me.TableLayoutPanel1.Controls.Add(Me.Label24, 0, 23)
        Me.TableLayoutPanel1.Controls.Add(Me.txtWidth, 1, 23)
        Me.TableLayoutPanel1.Controls.Add(Me.Label25, 0, 24)
        Me.TableLayoutPanel1.Controls.Add(Me.ChkOkaziyon, 1, 24)
        Me.TableLayoutPanel1.Controls.Add(Me.Label26, 0, 25)
        Me.TableLayoutPanel1.Controls.Add(Me.txtVam, 1, 25)
        Me.TableLayoutPanel1.Controls.Add(Me.Label27, 0, 26)
        Me.TableLayoutPanel1.Controls.Add(Me.txtSanad, 1, 26)
        Me.TableLayoutPanel1.Controls.Add(Me.Label28, 0, 27)
        Me.TableLayoutPanel1.Controls.Add(Me.txtService, 1, 27)
        Me.TableLayoutPanel1.Controls.Add(Me.Label29, 0, 28)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDateForosh, 1, 28)
        Me.TableLayoutPanel1.Controls.Add(Me.Label30, 0, 29)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMetrPrice, 1, 29)
        Me.TableLayoutPanel1.Controls.Add(Me.Label31, 0, 30)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPrice, 1, 30)
        Me.TableLayoutPanel1.Controls.Add(Me.Label32, 0, 31)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMetrMinPrice, 1, 31)
        Me.TableLayoutPanel1.Controls.Add(Me.Label33, 0, 32)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPriceMin, 1, 32)
        Me.TableLayoutPanel1.Controls.Add(Me.Label34, 0, 33)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDescription, 1, 33)
        Me.TableLayoutPanel1.Controls.Add(Me.Label35, 0, 34)
        Me.TableLayoutPanel1.Controls.Add(Me.LstFacility, 1, 34)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 36
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "مالك"
        '
        'txtPersons
        '
        Me.txtPersons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPersons.Name = "txtPersons"
        Me.txtPersons.TabIndex = 1
        Me.txtPersons.ReadOnly = True
        '
        'BtnPersons
        '
        Me.BtnPersons.Name = "BtnPersons"
        Me.BtnPersons.Size = New System.Drawing.Size(30, 22)
        Me.BtnPersons.Text = "..."
        Me.BtnPersons.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "خيابان"
        '
        'txtStreet
        '
        Me.txtStreet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtStreet.Name = "txtStreet"
        Me.txtStreet.TabIndex = 2
        Me.txtStreet.ReadOnly = True
        '
        'BtnStreet
        '
        Me.BtnStreet.Name = "BtnStreet"
        Me.BtnStreet.Size = New System.Drawing.Size(30, 22)
        Me.BtnStreet.Text = "..."
        Me.BtnStreet.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "آدرس ملك"
        '
        'txtAddress
        '
        Me.txtAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "نوع ملك"
        '
        'CmbMelkType
        '
        Me.CmbMelkType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmbMelkType.Name = "CmbMelkType"
        Me.CmbMelkType.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "نوع كاربري"
        '
        'CmbTypeKarbari
        '
        Me.CmbTypeKarbari.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmbTypeKarbari.Name = "CmbTypeKarbari"
        Me.CmbTypeKarbari.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "جهت"
        '
        'CmbJahat
        '
        Me.CmbJahat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmbJahat.Name = "CmbJahat"
        Me.CmbJahat.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label7.AutoSize = True
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "نما"
        '
        'CmbNama
        '
        Me.CmbNama.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmbNama.Name = "CmbNama"
        Me.CmbNama.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "وضعيت"
        '
        'CmbHomeStatus
        '
        Me.CmbHomeStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmbHomeStatus.Name = "CmbHomeStatus"
        Me.CmbHomeStatus.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label9.AutoSize = True
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "تعداد طبقات"
        '
        'txtEstates
        '
        Me.txtEstates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEstates.Name = "txtEstates"
        Me.txtEstates.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label10.AutoSize = True
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "تعدادكل واحدها"
        '
        'txtUnits
        '
        Me.txtUnits.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUnits.Name = "txtUnits"
        Me.txtUnits.TabIndex = 10
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label11.AutoSize = True
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "تعدادخواب"
        '
        'txtBedRooms
        '
        Me.txtBedRooms.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBedRooms.Name = "txtBedRooms"
        Me.txtBedRooms.TabIndex = 11
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label12.AutoSize = True
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "طبقه"
        '
        'txtOfStates
        '
        Me.txtOfStates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOfStates.Name = "txtOfStates"
        Me.txtOfStates.TabIndex = 12
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label13.AutoSize = True
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "واحد"
        '
        'txtOfUnits
        '
        Me.txtOfUnits.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOfUnits.Name = "txtOfUnits"
        Me.txtOfUnits.TabIndex = 13
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label14.AutoSize = True
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "مساحت زمين"
        '
        'txtArea
        '
        Me.txtArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtArea.Name = "txtArea"
        Me.txtArea.TabIndex = 14
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label15.AutoSize = True
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "زيربنا"
        '
        'txtInfrastructure
        '
        Me.txtInfrastructure.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtInfrastructure.Name = "txtInfrastructure"
        Me.txtInfrastructure.TabIndex = 15
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label16.AutoSize = True
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "زيرزمين"
        '
        'txtBasement
        '
        Me.txtBasement.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBasement.Name = "txtBasement"
        Me.txtBasement.TabIndex = 16
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label17.AutoSize = True
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "متراژبالكن"
        '
        'txtBalcony
        '
        Me.txtBalcony.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBalcony.Name = "txtBalcony"
        Me.txtBalcony.TabIndex = 17
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label18.AutoSize = True
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "اصلاحي"
        '
        'txtEslahi
        '
        Me.txtEslahi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEslahi.Name = "txtEslahi"
        Me.txtEslahi.TabIndex = 18
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label19.AutoSize = True
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "تراكم"
        '
        'txtDensity
        '
        Me.txtDensity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDensity.Name = "txtDensity"
        Me.txtDensity.TabIndex = 19
        '
        'Label20
        '
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label20.AutoSize = True
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "سن بنا"
        '
        'txtAgeMelk
        '
        Me.txtAgeMelk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAgeMelk.Name = "txtAgeMelk"
        Me.txtAgeMelk.TabIndex = 20
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label21.AutoSize = True
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "حياط"
        '
        'txtYard
        '
        Me.txtYard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtYard.Name = "txtYard"
        Me.txtYard.TabIndex = 21
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label22.AutoSize = True
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "حياط خلوت"
        '
        'txtYardFree
        '
        Me.txtYardFree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtYardFree.Name = "txtYardFree"
        Me.txtYardFree.TabIndex = 22
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label23.AutoSize = True
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "طول"
        '
        'txtLength
        '
        Me.txtLength.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLength.Name = "txtLength"
        Me.txtLength.TabIndex = 23
        '
        'Label24
        '
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label24.AutoSize = True
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "عرض"
        '
        'txtWidth
        '
        Me.txtWidth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.TabIndex = 24
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label25.AutoSize = True
        Me.Label25.Name = "Label25"
        Me.Label25.Text = "مورد مناسب براي فروش"
        '
        'ChkOkaziyon
        '
        Me.ChkOkaziyon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChkOkaziyon.Name = "ChkOkaziyon"
        Me.ChkOkaziyon.TabIndex = 25
        '
        'Label26
        '
        Me.Label26.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label26.AutoSize = True
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "وام"
        '
        'txtVam
        '
        Me.txtVam.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVam.Name = "txtVam"
        Me.txtVam.TabIndex = 26
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label27.AutoSize = True
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "سند"
        '
        'txtSanad
        '
        Me.txtSanad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSanad.Name = "txtSanad"
        Me.txtSanad.TabIndex = 27
        '
        'Label28
        '
        Me.Label28.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label28.AutoSize = True
        Me.Label28.Name = "Label28"
        Me.Label28.Text = "سرويس مستخدم"
        '
        'txtService
        '
        Me.txtService.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtService.Name = "txtService"
        Me.txtService.TabIndex = 28
        '
        'Label29
        '
        Me.Label29.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label29.AutoSize = True
        Me.Label29.Name = "Label29"
        Me.Label29.Text = "تاريخ عمليات"
        '
        'txtDateForosh
        '
        Me.txtDateForosh.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDateForosh.Name = "txtDateForosh"
        Me.txtDateForosh.TabIndex = 29
        Me.txtDateForosh.MaxLength = 10
        '
        'Label30
        '
        Me.Label30.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label30.AutoSize = True
        Me.Label30.Name = "Label30"
        Me.Label30.Text = "مبلغ فروش هر متر"
        '
        'txtMetrPrice
        '
        Me.txtMetrPrice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMetrPrice.Name = "txtMetrPrice"
        Me.txtMetrPrice.TabIndex = 30
        '
        'Label31
        '
        Me.Label31.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label31.AutoSize = True
        Me.Label31.Name = "Label31"
        Me.Label31.Text = "مبلغ كل فروش"
        '
        'txtPrice
        '
        Me.txtPrice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.TabIndex = 31
        '
        'Label32
        '
        Me.Label32.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label32.AutoSize = True
        Me.Label32.Name = "Label32"
        Me.Label32.Text = "حداقل مبلغ فروش هر متر"
        '
        'txtMetrMinPrice
        '
        Me.txtMetrMinPrice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMetrMinPrice.Name = "txtMetrMinPrice"
        Me.txtMetrMinPrice.TabIndex = 32
        '
        'Label33
        '
        Me.Label33.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label33.AutoSize = True
        Me.Label33.Name = "Label33"
        Me.Label33.Text = "حداقل مبلغ كل فروش"
        '
        'txtPriceMin
        '
        Me.txtPriceMin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPriceMin.Name = "txtPriceMin"
        Me.txtPriceMin.TabIndex = 33
        '
        'Label34
        '
        Me.Label34.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label34.AutoSize = True
        Me.Label34.Name = "Label34"
        Me.Label34.Text = "شرح"
        '
        'txtDescription
        '
        Me.txtDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.TabIndex = 34
        '
        'Label35
        '
        Me.Label35.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label35.AutoSize = True
        Me.Label35.Name = "Label35"
        Me.Label35.Text = "امكانات"
        '
        'LstFacility
        '
        Me.LstFacility.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstFacility.Name = "LstFacility"
        Me.LstFacility.TabIndex = 35
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BtnAccept)
        Me.Panel1.Controls.Add(Me.BtnCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(500, 40)
        Me.Panel1.TabIndex = 1
        '
        'BtnAccept
        '
        Me.BtnAccept.Location = New System.Drawing.Point(10, 8)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.Size = New System.Drawing.Size(90, 26)
        Me.BtnAccept.TabIndex = 0
        Me.BtnAccept.Text = "تاييد"
        Me.BtnAccept.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(106, 8)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(90, 26)
        Me.BtnCancel.TabIndex = 1
        Me.BtnCancel.Text = "انصراف"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'FrmEditForosh
        '
        Me.AcceptButton = Me.BtnAccept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(500, 700)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEditForosh"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "فروش ملك"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BtnAccept As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPersons As System.Windows.Forms.TextBox
    Friend WithEvents BtnPersons As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtStreet As System.Windows.Forms.TextBox
    Friend WithEvents BtnStreet As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmbMelkType As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmbTypeKarbari As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmbJahat As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbNama As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CmbHomeStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtEstates As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtUnits As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtBedRooms As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtOfStates As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtOfUnits As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtArea As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtInfrastructure As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtBasement As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtBalcony As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtEslahi As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtDensity As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtAgeMelk As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtYard As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtYardFree As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtLength As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ChkOkaziyon As System.Windows.Forms.CheckBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtVam As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtSanad As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtService As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtDateForosh As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtMetrPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtMetrMinPrice As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtPriceMin As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents LstFacility As System.Windows.Forms.ListView
End Class
