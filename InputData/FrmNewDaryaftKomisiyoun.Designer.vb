<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewDaryaftKomisiyoun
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.BtnAccept = New System.Windows.Forms.Button
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.BtnBack = New System.Windows.Forms.Button
        Me.BtnNext = New System.Windows.Forms.Button
        Me.UGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtIdCash = New WinCreatorComponent.BravotroTextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.BtnIdCash = New System.Windows.Forms.Button
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraMskPriceKomisiyounMande = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.UltraMskPriceKomisionDaryaft = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.UltraMskPriceKomisiyoun = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtIdForosh = New WinCreatorComponent.BravotroTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.BtnSanad = New System.Windows.Forms.Button
        Me.txtSanad = New WinCreatorComponent.BravotroTextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtDesc = New WinCreatorComponent.BravotroTextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.UltraMskPriceKol = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtDate = New WinCreatorComponent.BravotroMaskedTextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.txtPersonFax = New WinCreatorComponent.BravotroTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPersonMobil = New WinCreatorComponent.BravotroTextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtPersonPhone = New WinCreatorComponent.BravotroTextBox
        Me.TxtAddressPerson = New WinCreatorComponent.BravotroTextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.BtnPerson = New System.Windows.Forms.Button
        Me.txtPerson = New WinCreatorComponent.BravotroTextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.UltraGroupBox5 = New Infragistics.Win.Misc.UltraGroupBox
        Me.TxtDes = New WinCreatorComponent.BravotroTextBox
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(320, 186)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 9
        Me.BtnCancel.Text = "انصراف"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnAccept
        '
        Me.BtnAccept.BackColor = System.Drawing.Color.Transparent
        Me.BtnAccept.Enabled = False
        Me.BtnAccept.Location = New System.Drawing.Point(401, 186)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.Size = New System.Drawing.Size(75, 23)
        Me.BtnAccept.TabIndex = 8
        Me.BtnAccept.Text = "تاييد"
        Me.BtnAccept.UseVisualStyleBackColor = True
        '
        'UltraGroupBox1
        '
        Appearance1.BackColor = System.Drawing.Color.AliceBlue
        Appearance1.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance1.BorderColor = System.Drawing.Color.Silver
        Appearance1.BorderColor2 = System.Drawing.Color.Silver
        Appearance1.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox1.Appearance = Appearance1
        Appearance3.BackColor = System.Drawing.Color.AliceBlue
        Appearance3.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.ContentAreaAppearance = Appearance3
        Me.UltraGroupBox1.Controls.Add(Me.BtnBack)
        Me.UltraGroupBox1.Controls.Add(Me.BtnNext)
        Me.UltraGroupBox1.Controls.Add(Me.BtnAccept)
        Me.UltraGroupBox1.Controls.Add(Me.BtnCancel)
        Me.UltraGroupBox1.Controls.Add(Me.UGroupBox1)
        Me.UltraGroupBox1.Controls.Add(Me.UltraGroupBox3)
        Me.UltraGroupBox1.Controls.Add(Me.UltraGroupBox4)
        Me.UltraGroupBox1.Controls.Add(Me.UltraGroupBox2)
        Me.UltraGroupBox1.Controls.Add(Me.UltraGroupBox5)
        Me.UltraGroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance10.BackColor = System.Drawing.Color.AliceBlue
        Appearance10.BackColor2 = System.Drawing.Color.LightSteelBlue
        Me.UltraGroupBox1.HeaderAppearance = Appearance10
        Me.UltraGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(642, 215)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'BtnBack
        '
        Me.BtnBack.BackColor = System.Drawing.Color.Transparent
        Me.BtnBack.Enabled = False
        Me.BtnBack.Location = New System.Drawing.Point(482, 186)
        Me.BtnBack.Name = "BtnBack"
        Me.BtnBack.Size = New System.Drawing.Size(75, 23)
        Me.BtnBack.TabIndex = 7
        Me.BtnBack.Text = "قبلي"
        Me.BtnBack.UseVisualStyleBackColor = True
        '
        'BtnNext
        '
        Me.BtnNext.Enabled = False
        Me.BtnNext.Location = New System.Drawing.Point(563, 185)
        Me.BtnNext.Name = "BtnNext"
        Me.BtnNext.Size = New System.Drawing.Size(75, 23)
        Me.BtnNext.TabIndex = 6
        Me.BtnNext.Text = "بعدي"
        Me.BtnNext.UseVisualStyleBackColor = True
        '
        'UGroupBox1
        '
        Me.UGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.BackColor = System.Drawing.Color.AliceBlue
        Appearance11.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Appearance11.BorderColor2 = System.Drawing.Color.Silver
        Appearance11.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UGroupBox1.Appearance = Appearance11
        Me.UGroupBox1.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.GreaterThanBorders
        Appearance12.BackColor = System.Drawing.Color.AliceBlue
        Appearance12.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance12.BorderColor = System.Drawing.Color.DarkGray
        Appearance12.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance12.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.ContentAreaAppearance = Appearance12
        Me.UGroupBox1.Controls.Add(Me.txtIdCash)
        Me.UGroupBox1.Controls.Add(Me.Label14)
        Me.UGroupBox1.Controls.Add(Me.BtnIdCash)
        Appearance14.BackColor = System.Drawing.Color.AliceBlue
        Appearance14.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance14.BorderColor = System.Drawing.Color.DarkGray
        Appearance14.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance14.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UGroupBox1.HeaderAppearance = Appearance14
        Me.UGroupBox1.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.SolidController
        Me.UGroupBox1.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopRight
        Me.UGroupBox1.Location = New System.Drawing.Point(6, 9)
        Me.UGroupBox1.Name = "UGroupBox1"
        Me.UGroupBox1.Size = New System.Drawing.Size(628, 62)
        Me.UGroupBox1.TabIndex = 0
        Me.UGroupBox1.Text = "انتخاب  صندوق"
        Me.UGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'txtIdCash
        '
        Me.txtIdCash.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIdCash.Location = New System.Drawing.Point(333, 31)
        Me.txtIdCash.Name = "txtIdCash"
        Me.txtIdCash.ReadOnly = True
        Me.txtIdCash.Size = New System.Drawing.Size(212, 21)
        Me.txtIdCash.TabIndex = 0
        Me.txtIdCash.TabStop = False
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Location = New System.Drawing.Point(546, 31)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(70, 22)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "صندوقدار"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnIdCash
        '
        Me.BtnIdCash.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnIdCash.BackColor = System.Drawing.Color.Transparent
        Me.BtnIdCash.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnIdCash.Location = New System.Drawing.Point(312, 30)
        Me.BtnIdCash.Name = "BtnIdCash"
        Me.BtnIdCash.Size = New System.Drawing.Size(20, 23)
        Me.BtnIdCash.TabIndex = 1
        Me.BtnIdCash.Text = "..."
        Me.BtnIdCash.UseVisualStyleBackColor = False
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance18.BorderColor = System.Drawing.Color.Silver
        Appearance18.BorderColor2 = System.Drawing.Color.Silver
        Appearance18.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox3.Appearance = Appearance18
        Me.UltraGroupBox3.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.GreaterThanBorders
        Appearance7.BackColor = System.Drawing.Color.AliceBlue
        Appearance7.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance7.BorderColor = System.Drawing.Color.DarkGray
        Appearance7.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance7.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox3.ContentAreaAppearance = Appearance7
        Me.UltraGroupBox3.Controls.Add(Me.UltraMskPriceKomisiyounMande)
        Me.UltraGroupBox3.Controls.Add(Me.Label2)
        Me.UltraGroupBox3.Controls.Add(Me.UltraMskPriceKomisionDaryaft)
        Me.UltraGroupBox3.Controls.Add(Me.UltraMskPriceKomisiyoun)
        Me.UltraGroupBox3.Controls.Add(Me.Label18)
        Me.UltraGroupBox3.Controls.Add(Me.Label19)
        Me.UltraGroupBox3.Controls.Add(Me.txtIdForosh)
        Me.UltraGroupBox3.Controls.Add(Me.Label1)
        Me.UltraGroupBox3.Controls.Add(Me.BtnSanad)
        Me.UltraGroupBox3.Controls.Add(Me.txtSanad)
        Me.UltraGroupBox3.Controls.Add(Me.Label16)
        Appearance19.BackColor = System.Drawing.Color.AliceBlue
        Appearance19.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance19.BorderColor = System.Drawing.Color.DarkGray
        Appearance19.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance19.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox3.HeaderAppearance = Appearance19
        Me.UltraGroupBox3.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.SolidController
        Me.UltraGroupBox3.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopRight
        Me.UltraGroupBox3.Location = New System.Drawing.Point(6, 31)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(628, 120)
        Me.UltraGroupBox3.TabIndex = 4
        Me.UltraGroupBox3.Text = "انتخاب نوع معامله"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        Me.UltraGroupBox3.Visible = False
        '
        'UltraMskPriceKomisiyounMande
        '
        Me.UltraMskPriceKomisiyounMande.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.TextHAlignAsString = "Right"
        Me.UltraMskPriceKomisiyounMande.Appearance = Appearance5
        Me.UltraMskPriceKomisiyounMande.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Decimal
        Me.UltraMskPriceKomisiyounMande.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceKomisiyounMande.Location = New System.Drawing.Point(37, 88)
        Me.UltraMskPriceKomisiyounMande.Name = "UltraMskPriceKomisiyounMande"
        Me.UltraMskPriceKomisiyounMande.NullText = ""
        Me.UltraMskPriceKomisiyounMande.ReadOnly = True
        Me.UltraMskPriceKomisiyounMande.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceKomisiyounMande.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskPriceKomisiyounMande.TabIndex = 15
        Me.UltraMskPriceKomisiyounMande.Text = "0"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(152, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 21)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "مانده"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraMskPriceKomisionDaryaft
        '
        Me.UltraMskPriceKomisionDaryaft.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.TextHAlignAsString = "Right"
        Me.UltraMskPriceKomisionDaryaft.Appearance = Appearance9
        Me.UltraMskPriceKomisionDaryaft.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Decimal
        Me.UltraMskPriceKomisionDaryaft.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceKomisionDaryaft.Location = New System.Drawing.Point(231, 88)
        Me.UltraMskPriceKomisionDaryaft.Name = "UltraMskPriceKomisionDaryaft"
        Me.UltraMskPriceKomisionDaryaft.NullText = ""
        Me.UltraMskPriceKomisionDaryaft.ReadOnly = True
        Me.UltraMskPriceKomisionDaryaft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceKomisionDaryaft.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskPriceKomisionDaryaft.TabIndex = 13
        Me.UltraMskPriceKomisionDaryaft.Text = "0"
        '
        'UltraMskPriceKomisiyoun
        '
        Me.UltraMskPriceKomisiyoun.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.TextHAlignAsString = "Right"
        Me.UltraMskPriceKomisiyoun.Appearance = Appearance2
        Me.UltraMskPriceKomisiyoun.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Decimal
        Me.UltraMskPriceKomisiyoun.InputMask = "{LOC}n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceKomisiyoun.Location = New System.Drawing.Point(421, 88)
        Me.UltraMskPriceKomisiyoun.Name = "UltraMskPriceKomisiyoun"
        Me.UltraMskPriceKomisiyoun.NullText = ""
        Me.UltraMskPriceKomisiyoun.ReadOnly = True
        Me.UltraMskPriceKomisiyoun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceKomisiyoun.Size = New System.Drawing.Size(114, 21)
        Me.UltraMskPriceKomisiyoun.TabIndex = 11
        Me.UltraMskPriceKomisiyoun.Text = "0"
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.Location = New System.Drawing.Point(346, 88)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(64, 21)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "دريافتي"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Location = New System.Drawing.Point(536, 88)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(79, 21)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "مبلغ كميسيون"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtIdForosh
        '
        Me.txtIdForosh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIdForosh.Location = New System.Drawing.Point(431, 62)
        Me.txtIdForosh.Name = "txtIdForosh"
        Me.txtIdForosh.ReadOnly = True
        Me.txtIdForosh.Size = New System.Drawing.Size(114, 21)
        Me.txtIdForosh.TabIndex = 8
        Me.txtIdForosh.TabStop = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(546, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 21)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "كد معامله"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnSanad
        '
        Me.BtnSanad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSanad.BackColor = System.Drawing.Color.Transparent
        Me.BtnSanad.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnSanad.Location = New System.Drawing.Point(327, 31)
        Me.BtnSanad.Name = "BtnSanad"
        Me.BtnSanad.Size = New System.Drawing.Size(20, 23)
        Me.BtnSanad.TabIndex = 1
        Me.BtnSanad.Text = "..."
        Me.BtnSanad.UseVisualStyleBackColor = False
        '
        'txtSanad
        '
        Me.txtSanad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSanad.Location = New System.Drawing.Point(348, 32)
        Me.txtSanad.Name = "txtSanad"
        Me.txtSanad.ReadOnly = True
        Me.txtSanad.Size = New System.Drawing.Size(197, 21)
        Me.txtSanad.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Location = New System.Drawing.Point(546, 32)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 22)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "نوع معامله"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraGroupBox4
        '
        Me.UltraGroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Appearance4.BorderColor2 = System.Drawing.Color.Silver
        Appearance4.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox4.Appearance = Appearance4
        Me.UltraGroupBox4.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.GreaterThanBorders
        Appearance13.BackColor = System.Drawing.Color.AliceBlue
        Appearance13.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance13.BorderColor = System.Drawing.Color.DarkGray
        Appearance13.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance13.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.ContentAreaAppearance = Appearance13
        Me.UltraGroupBox4.Controls.Add(Me.txtDesc)
        Me.UltraGroupBox4.Controls.Add(Me.Label38)
        Me.UltraGroupBox4.Controls.Add(Me.UltraMskPriceKol)
        Me.UltraGroupBox4.Controls.Add(Me.Label32)
        Me.UltraGroupBox4.Controls.Add(Me.txtDate)
        Me.UltraGroupBox4.Controls.Add(Me.Label11)
        Me.UltraGroupBox4.Controls.Add(Me.Label12)
        Appearance6.BackColor = System.Drawing.Color.AliceBlue
        Appearance6.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance6.BorderColor = System.Drawing.Color.DarkGray
        Appearance6.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance6.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox4.HeaderAppearance = Appearance6
        Me.UltraGroupBox4.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.SolidController
        Me.UltraGroupBox4.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopRight
        Me.UltraGroupBox4.Location = New System.Drawing.Point(6, 7)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.Size = New System.Drawing.Size(628, 151)
        Me.UltraGroupBox4.TabIndex = 2
        Me.UltraGroupBox4.Text = "شرايط"
        Me.UltraGroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        Me.UltraGroupBox4.Visible = False
        '
        'txtDesc
        '
        Me.txtDesc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDesc.Location = New System.Drawing.Point(13, 91)
        Me.txtDesc.MaxLength = 500
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDesc.Size = New System.Drawing.Size(532, 53)
        Me.txtDesc.TabIndex = 5
        '
        'Label38
        '
        Me.Label38.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label38.Location = New System.Drawing.Point(546, 92)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(70, 52)
        Me.Label38.TabIndex = 115
        Me.Label38.Text = "توضيحات"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'UltraMskPriceKol
        '
        Me.UltraMskPriceKol.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance22.TextHAlignAsString = "Right"
        Me.UltraMskPriceKol.Appearance = Appearance22
        Me.UltraMskPriceKol.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Decimal
        Me.UltraMskPriceKol.InputMask = "n,nnn,nnn,nnn,nnn,nnn"
        Me.UltraMskPriceKol.Location = New System.Drawing.Point(425, 60)
        Me.UltraMskPriceKol.Name = "UltraMskPriceKol"
        Me.UltraMskPriceKol.NullText = ""
        Me.UltraMskPriceKol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraMskPriceKol.Size = New System.Drawing.Size(120, 21)
        Me.UltraMskPriceKol.TabIndex = 3
        Me.UltraMskPriceKol.Text = "0"
        '
        'Label32
        '
        Me.Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label32.Location = New System.Drawing.Point(395, 60)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(27, 21)
        Me.Label32.TabIndex = 13
        Me.Label32.Text = "ريال"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDate
        '
        Me.txtDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDate.Location = New System.Drawing.Point(480, 32)
        Me.txtDate.Mask = "0000/00/00"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(65, 21)
        Me.txtDate.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Location = New System.Drawing.Point(546, 60)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 21)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "مبلغ دريافتي"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Location = New System.Drawing.Point(546, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(70, 22)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "تاريخ دريافت"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.BorderColor = System.Drawing.Color.Silver
        Appearance16.BorderColor2 = System.Drawing.Color.Silver
        Appearance16.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox2.Appearance = Appearance16
        Me.UltraGroupBox2.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.GreaterThanBorders
        Appearance17.BackColor = System.Drawing.Color.AliceBlue
        Appearance17.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance17.BorderColor = System.Drawing.Color.DarkGray
        Appearance17.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance17.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.ContentAreaAppearance = Appearance17
        Me.UltraGroupBox2.Controls.Add(Me.txtPersonFax)
        Me.UltraGroupBox2.Controls.Add(Me.Label3)
        Me.UltraGroupBox2.Controls.Add(Me.txtPersonMobil)
        Me.UltraGroupBox2.Controls.Add(Me.Label4)
        Me.UltraGroupBox2.Controls.Add(Me.TxtPersonPhone)
        Me.UltraGroupBox2.Controls.Add(Me.TxtAddressPerson)
        Me.UltraGroupBox2.Controls.Add(Me.Label5)
        Me.UltraGroupBox2.Controls.Add(Me.Label6)
        Me.UltraGroupBox2.Controls.Add(Me.BtnPerson)
        Me.UltraGroupBox2.Controls.Add(Me.txtPerson)
        Me.UltraGroupBox2.Controls.Add(Me.Label7)
        Appearance20.BackColor = System.Drawing.Color.AliceBlue
        Appearance20.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance20.BorderColor = System.Drawing.Color.DarkGray
        Appearance20.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance20.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox2.HeaderAppearance = Appearance20
        Me.UltraGroupBox2.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.SolidController
        Me.UltraGroupBox2.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopRight
        Me.UltraGroupBox2.Location = New System.Drawing.Point(6, 7)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(628, 111)
        Me.UltraGroupBox2.TabIndex = 1
        Me.UltraGroupBox2.Text = "انتخاب شخص"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        Me.UltraGroupBox2.Visible = False
        '
        'txtPersonFax
        '
        Me.txtPersonFax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPersonFax.Location = New System.Drawing.Point(13, 82)
        Me.txtPersonFax.Name = "txtPersonFax"
        Me.txtPersonFax.ReadOnly = True
        Me.txtPersonFax.Size = New System.Drawing.Size(114, 21)
        Me.txtPersonFax.TabIndex = 5
        Me.txtPersonFax.TabStop = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(128, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 21)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "فاكس"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPersonMobil
        '
        Me.txtPersonMobil.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPersonMobil.Location = New System.Drawing.Point(181, 82)
        Me.txtPersonMobil.Name = "txtPersonMobil"
        Me.txtPersonMobil.ReadOnly = True
        Me.txtPersonMobil.Size = New System.Drawing.Size(114, 21)
        Me.txtPersonMobil.TabIndex = 4
        Me.txtPersonMobil.TabStop = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(297, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 21)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "موبايل"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtPersonPhone
        '
        Me.TxtPersonPhone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtPersonPhone.Location = New System.Drawing.Point(348, 82)
        Me.TxtPersonPhone.Name = "TxtPersonPhone"
        Me.TxtPersonPhone.ReadOnly = True
        Me.TxtPersonPhone.Size = New System.Drawing.Size(197, 21)
        Me.TxtPersonPhone.TabIndex = 3
        Me.TxtPersonPhone.TabStop = False
        '
        'TxtAddressPerson
        '
        Me.TxtAddressPerson.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtAddressPerson.Location = New System.Drawing.Point(13, 56)
        Me.TxtAddressPerson.Name = "TxtAddressPerson"
        Me.TxtAddressPerson.ReadOnly = True
        Me.TxtAddressPerson.Size = New System.Drawing.Size(532, 21)
        Me.TxtAddressPerson.TabIndex = 2
        Me.TxtAddressPerson.TabStop = False
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Location = New System.Drawing.Point(546, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 21)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "تلفن"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(546, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 21)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "آدرس شخص"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnPerson
        '
        Me.BtnPerson.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPerson.BackColor = System.Drawing.Color.Transparent
        Me.BtnPerson.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BtnPerson.Location = New System.Drawing.Point(327, 30)
        Me.BtnPerson.Name = "BtnPerson"
        Me.BtnPerson.Size = New System.Drawing.Size(20, 23)
        Me.BtnPerson.TabIndex = 1
        Me.BtnPerson.Text = "..."
        Me.BtnPerson.UseVisualStyleBackColor = False
        '
        'txtPerson
        '
        Me.txtPerson.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPerson.Location = New System.Drawing.Point(348, 31)
        Me.txtPerson.Name = "txtPerson"
        Me.txtPerson.ReadOnly = True
        Me.txtPerson.Size = New System.Drawing.Size(197, 21)
        Me.txtPerson.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Location = New System.Drawing.Point(546, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 22)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "نام شخص"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraGroupBox5
        '
        Me.UltraGroupBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance21.BackColor = System.Drawing.Color.AliceBlue
        Appearance21.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Appearance21.BorderColor2 = System.Drawing.Color.Silver
        Appearance21.BorderColor3DBase = System.Drawing.Color.Silver
        Me.UltraGroupBox5.Appearance = Appearance21
        Me.UltraGroupBox5.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.GreaterThanBorders
        Appearance15.BackColor = System.Drawing.Color.AliceBlue
        Appearance15.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance15.BorderColor = System.Drawing.Color.DarkGray
        Appearance15.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance15.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox5.ContentAreaAppearance = Appearance15
        Me.UltraGroupBox5.Controls.Add(Me.TxtDes)
        Appearance8.BackColor = System.Drawing.Color.AliceBlue
        Appearance8.BackColor2 = System.Drawing.Color.LightSteelBlue
        Appearance8.BorderColor = System.Drawing.Color.DarkGray
        Appearance8.BorderColor2 = System.Drawing.Color.DarkGray
        Appearance8.BorderColor3DBase = System.Drawing.Color.DarkGray
        Me.UltraGroupBox5.HeaderAppearance = Appearance8
        Me.UltraGroupBox5.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.SolidController
        Me.UltraGroupBox5.HeaderPosition = Infragistics.Win.Misc.GroupBoxHeaderPosition.TopRight
        Me.UltraGroupBox5.Location = New System.Drawing.Point(6, 7)
        Me.UltraGroupBox5.Name = "UltraGroupBox5"
        Me.UltraGroupBox5.Size = New System.Drawing.Size(628, 175)
        Me.UltraGroupBox5.TabIndex = 5
        Me.UltraGroupBox5.Text = "تائيد نهايي با جزئيات "
        Me.UltraGroupBox5.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        Me.UltraGroupBox5.Visible = False
        '
        'TxtDes
        '
        Me.TxtDes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtDes.Location = New System.Drawing.Point(3, 25)
        Me.TxtDes.MaxLength = 500
        Me.TxtDes.Multiline = True
        Me.TxtDes.Name = "TxtDes"
        Me.TxtDes.ReadOnly = True
        Me.TxtDes.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtDes.Size = New System.Drawing.Size(622, 147)
        Me.TxtDes.TabIndex = 6
        '
        'FrmNewDaryaftKomisiyoun
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(642, 215)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmNewDaryaftKomisiyoun"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " ثبت جديد دريافت كميسيون"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.UGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UGroupBox1.ResumeLayout(False)
        Me.UGroupBox1.PerformLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.UltraGroupBox3.PerformLayout()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        Me.UltraGroupBox4.PerformLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.UltraGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox5.ResumeLayout(False)
        Me.UltraGroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnAccept As System.Windows.Forms.Button
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtIdCash As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents BtnIdCash As System.Windows.Forms.Button
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtDate As WinCreatorComponent.BravotroMaskedTextBox
    Friend WithEvents UltraMskPriceKol As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtDesc As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents BtnBack As System.Windows.Forms.Button
    Friend WithEvents BtnNext As System.Windows.Forms.Button
    Friend WithEvents UltraGroupBox5 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtPersonFax As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPersonMobil As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtPersonPhone As WinCreatorComponent.BravotroTextBox
    Friend WithEvents TxtAddressPerson As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BtnPerson As System.Windows.Forms.Button
    Friend WithEvents txtPerson As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtDes As WinCreatorComponent.BravotroTextBox
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraMskPriceKomisionDaryaft As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents UltraMskPriceKomisiyoun As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtIdForosh As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnSanad As System.Windows.Forms.Button
    Friend WithEvents txtSanad As WinCreatorComponent.BravotroTextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents UltraMskPriceKomisiyounMande As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
