<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNerkh1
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
        Me.components = New System.ComponentModel.Container
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("تمامي گروههاي نرخ كميسيون")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNerkh1))
        Me.TVNerkh = New System.Windows.Forms.TreeView
        Me.ContextMenuStripTreeView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TVRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.TVNew = New System.Windows.Forms.ToolStripMenuItem
        Me.TVEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.TVDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.TVStatus = New System.Windows.Forms.ToolStripMenuItem
        Me.TVUpdateActiveDeActive = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.TVExit = New System.Windows.Forms.ToolStripMenuItem
        Me.ilTvUsers = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuStripListView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LVRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.LVNew = New System.Windows.Forms.ToolStripMenuItem
        Me.LVDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.LVExit = New System.Windows.Forms.ToolStripMenuItem
        Me.BtnExit = New System.Windows.Forms.Button
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.LVNerkh = New WinCreatorComponent.ListView(Me.components)
        Me.ContextMenuStripTreeView.SuspendLayout()
        Me.ContextMenuStripListView.SuspendLayout()
        Me.SuspendLayout()
        '
        'TVNerkh
        '
        Me.TVNerkh.ContextMenuStrip = Me.ContextMenuStripTreeView
        Me.TVNerkh.Dock = System.Windows.Forms.DockStyle.Right
        Me.TVNerkh.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TVNerkh.ImageIndex = 0
        Me.TVNerkh.ImageList = Me.ilTvUsers
        Me.TVNerkh.LabelEdit = True
        Me.TVNerkh.Location = New System.Drawing.Point(508, 0)
        Me.TVNerkh.Name = "TVNerkh"
        TreeNode2.Name = "Node0"
        TreeNode2.SelectedImageIndex = 4
        TreeNode2.Text = "تمامي گروههاي نرخ كميسيون"
        Me.TVNerkh.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode2})
        Me.TVNerkh.RightToLeftLayout = True
        Me.TVNerkh.SelectedImageIndex = 0
        Me.TVNerkh.Size = New System.Drawing.Size(230, 434)
        Me.TVNerkh.TabIndex = 0
        '
        'ContextMenuStripTreeView
        '
        Me.ContextMenuStripTreeView.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenuStripTreeView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TVRefresh, Me.ToolStripSeparator3, Me.TVNew, Me.TVEdit, Me.TVDelete, Me.TVStatus, Me.ToolStripSeparator4, Me.TVExit})
        Me.ContextMenuStripTreeView.Name = "ContextMenuStripTreeView"
        Me.ContextMenuStripTreeView.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ContextMenuStripTreeView.Size = New System.Drawing.Size(157, 148)
        '
        'TVRefresh
        '
        Me.TVRefresh.Image = CType(resources.GetObject("TVRefresh.Image"), System.Drawing.Image)
        Me.TVRefresh.Name = "TVRefresh"
        Me.TVRefresh.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.TVRefresh.Size = New System.Drawing.Size(156, 22)
        Me.TVRefresh.Text = "بازخواني"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(153, 6)
        '
        'TVNew
        '
        Me.TVNew.Image = CType(resources.GetObject("TVNew.Image"), System.Drawing.Image)
        Me.TVNew.Name = "TVNew"
        Me.TVNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.TVNew.Size = New System.Drawing.Size(156, 22)
        Me.TVNew.Text = "جديد"
        '
        'TVEdit
        '
        Me.TVEdit.Image = CType(resources.GetObject("TVEdit.Image"), System.Drawing.Image)
        Me.TVEdit.Name = "TVEdit"
        Me.TVEdit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.TVEdit.Size = New System.Drawing.Size(156, 22)
        Me.TVEdit.Text = "ويرايش"
        '
        'TVDelete
        '
        Me.TVDelete.Image = CType(resources.GetObject("TVDelete.Image"), System.Drawing.Image)
        Me.TVDelete.Name = "TVDelete"
        Me.TVDelete.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.TVDelete.Size = New System.Drawing.Size(156, 22)
        Me.TVDelete.Text = "حذف"
        '
        'TVStatus
        '
        Me.TVStatus.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TVUpdateActiveDeActive})
        Me.TVStatus.Image = CType(resources.GetObject("TVStatus.Image"), System.Drawing.Image)
        Me.TVStatus.Name = "TVStatus"
        Me.TVStatus.Size = New System.Drawing.Size(156, 22)
        Me.TVStatus.Text = "وضعيت"
        '
        'TVUpdateActiveDeActive
        '
        Me.TVUpdateActiveDeActive.Name = "TVUpdateActiveDeActive"
        Me.TVUpdateActiveDeActive.Size = New System.Drawing.Size(97, 22)
        Me.TVUpdateActiveDeActive.Text = "فعال"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(153, 6)
        '
        'TVExit
        '
        Me.TVExit.Image = CType(resources.GetObject("TVExit.Image"), System.Drawing.Image)
        Me.TVExit.Name = "TVExit"
        Me.TVExit.Size = New System.Drawing.Size(156, 22)
        Me.TVExit.Text = "خروج"
        '
        'ilTvUsers
        '
        Me.ilTvUsers.ImageStream = CType(resources.GetObject("ilTvUsers.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilTvUsers.TransparentColor = System.Drawing.Color.Transparent
        Me.ilTvUsers.Images.SetKeyName(0, "")
        Me.ilTvUsers.Images.SetKeyName(1, "")
        Me.ilTvUsers.Images.SetKeyName(2, "")
        Me.ilTvUsers.Images.SetKeyName(3, "")
        Me.ilTvUsers.Images.SetKeyName(4, "")
        Me.ilTvUsers.Images.SetKeyName(5, "")
        '
        'ContextMenuStripListView
        '
        Me.ContextMenuStripListView.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ContextMenuStripListView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LVRefresh, Me.ToolStripSeparator1, Me.LVNew, Me.LVDelete, Me.ToolStripSeparator2, Me.LVExit})
        Me.ContextMenuStripListView.Name = "ContextMenuStripListView"
        Me.ContextMenuStripListView.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ContextMenuStripListView.Size = New System.Drawing.Size(230, 132)
        '
        'LVRefresh
        '
        Me.LVRefresh.Image = CType(resources.GetObject("LVRefresh.Image"), System.Drawing.Image)
        Me.LVRefresh.Name = "LVRefresh"
        Me.LVRefresh.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.LVRefresh.Size = New System.Drawing.Size(229, 22)
        Me.LVRefresh.Text = "بازخواني"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'LVNew
        '
        Me.LVNew.Image = CType(resources.GetObject("LVNew.Image"), System.Drawing.Image)
        Me.LVNew.Name = "LVNew"
        Me.LVNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.LVNew.Size = New System.Drawing.Size(229, 22)
        Me.LVNew.Text = "جديد"
        '
        'LVDelete
        '
        Me.LVDelete.Image = CType(resources.GetObject("LVDelete.Image"), System.Drawing.Image)
        Me.LVDelete.Name = "LVDelete"
        Me.LVDelete.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.LVDelete.Size = New System.Drawing.Size(229, 22)
        Me.LVDelete.Text = "حذف"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(149, 6)
        '
        'LVExit
        '
        Me.LVExit.Image = CType(resources.GetObject("LVExit.Image"), System.Drawing.Image)
        Me.LVExit.Name = "LVExit"
        Me.LVExit.Size = New System.Drawing.Size(152, 22)
        Me.LVExit.Text = "خروج"
        '
        'BtnExit
        '
        Me.BtnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnExit.Location = New System.Drawing.Point(12, 48)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(75, 23)
        Me.BtnExit.TabIndex = 3
        Me.BtnExit.TabStop = False
        Me.BtnExit.Text = "خروج"
        Me.BtnExit.UseVisualStyleBackColor = True
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter1.Location = New System.Drawing.Point(505, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 434)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'LVNerkh
        '
        Me.LVNerkh.AllowSorting = True
        Me.LVNerkh.ContextMenuStrip = Me.ContextMenuStripListView
        Me.LVNerkh.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LVNerkh.FullRowSelect = True
        Me.LVNerkh.GridLines = True
        Me.LVNerkh.Location = New System.Drawing.Point(0, 0)
        Me.LVNerkh.MultiSelect = False
        Me.LVNerkh.Name = "LVNerkh"
        Me.LVNerkh.RightToLeftLayout = True
        Me.LVNerkh.Size = New System.Drawing.Size(505, 434)
        Me.LVNerkh.TabIndex = 2
        Me.LVNerkh.UseCompatibleStateImageBehavior = False
        Me.LVNerkh.View = System.Windows.Forms.View.Details
        '
        'FrmNerkh1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnExit
        Me.ClientSize = New System.Drawing.Size(738, 434)
        Me.Controls.Add(Me.LVNerkh)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.TVNerkh)
        Me.Controls.Add(Me.BtnExit)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmNerkh1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "نرخ كميسيون"
        Me.ContextMenuStripTreeView.ResumeLayout(False)
        Me.ContextMenuStripListView.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LVRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TVNerkh As System.Windows.Forms.TreeView
    Friend WithEvents ContextMenuStripTreeView As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TVRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TVNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TVEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TVDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TVStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TVUpdateActiveDeActive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TVExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ilTvUsers As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStripListView As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LVNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LVDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LVExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents LVNerkh As WinCreatorComponent.ListView
End Class
