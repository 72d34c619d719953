Option Strict On
Option Explicit On

Partial Public Class frmWinGView

#Region " Windows フォーム デザイナで生成されたコード "

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents sbrMessage As System.Windows.Forms.StatusBar
    Friend WithEvents tvwFolder As System.Windows.Forms.TreeView
    Friend WithEvents splV As System.Windows.Forms.Splitter
    Friend WithEvents lvwGView As System.Windows.Forms.ListView
    Friend WithEvents splH As System.Windows.Forms.Splitter
    Friend WithEvents picGView As System.Windows.Forms.PictureBox
    Friend WithEvents mnuWinGView As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFl As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFlClose As System.Windows.Forms.MenuItem
    Friend WithEvents ilstGView As System.Windows.Forms.ImageList

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.sbrMessage = New System.Windows.Forms.StatusBar
        Me.tvwFolder = New System.Windows.Forms.TreeView
        Me.splV = New System.Windows.Forms.Splitter
        Me.lvwGView = New System.Windows.Forms.ListView
        Me.splH = New System.Windows.Forms.Splitter
        Me.picGView = New System.Windows.Forms.PictureBox
        Me.mnuWinGView = New System.Windows.Forms.MainMenu
        Me.mnuFl = New System.Windows.Forms.MenuItem
        Me.mnuFlClose = New System.Windows.Forms.MenuItem
        Me.ilstGView = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'sbrMessage
        '
        Me.sbrMessage.Location = New System.Drawing.Point(0, 297)
        Me.sbrMessage.Name = "sbrMessage"
        Me.sbrMessage.Size = New System.Drawing.Size(464, 24)
        Me.sbrMessage.TabIndex = 4
        Me.sbrMessage.Text = "StatusBar1"
        '
        'tvwFolder
        '
        Me.tvwFolder.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvwFolder.ImageIndex = -1
        Me.tvwFolder.Location = New System.Drawing.Point(0, 0)
        Me.tvwFolder.Name = "tvwFolder"
        Me.tvwFolder.SelectedImageIndex = -1
        Me.tvwFolder.Size = New System.Drawing.Size(136, 297)
        Me.tvwFolder.TabIndex = 0
        '
        'splV
        '
        Me.splV.Location = New System.Drawing.Point(136, 0)
        Me.splV.Name = "splV"
        Me.splV.Size = New System.Drawing.Size(8, 297)
        Me.splV.TabIndex = 2
        Me.splV.TabStop = False
        '
        'lvwGView
        '
        Me.lvwGView.Dock = System.Windows.Forms.DockStyle.Top
        Me.lvwGView.LargeImageList = Me.ilstGView
        Me.lvwGView.Location = New System.Drawing.Point(144, 0)
        Me.lvwGView.MultiSelect = False
        Me.lvwGView.Name = "lvwGView"
        Me.lvwGView.Size = New System.Drawing.Size(320, 100)
        Me.lvwGView.TabIndex = 1
        '
        'splH
        '
        Me.splH.Cursor = System.Windows.Forms.Cursors.HSplit
        Me.splH.Dock = System.Windows.Forms.DockStyle.Top
        Me.splH.Location = New System.Drawing.Point(144, 100)
        Me.splH.Name = "splH"
        Me.splH.Size = New System.Drawing.Size(320, 8)
        Me.splH.TabIndex = 3
        Me.splH.TabStop = False
        '
        'picGView
        '
        Me.picGView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picGView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picGView.Location = New System.Drawing.Point(144, 108)
        Me.picGView.Name = "picGView"
        Me.picGView.Size = New System.Drawing.Size(320, 189)
        Me.picGView.TabIndex = 15
        Me.picGView.TabStop = False
        '
        'mnuWinGView
        '
        Me.mnuWinGView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFl})
        '
        'mnuFl
        '
        Me.mnuFl.Index = 0
        Me.mnuFl.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFlClose})
        Me.mnuFl.Text = "ファイル(&F)"
        '
        'mnuFlClose
        '
        Me.mnuFlClose.Index = 0
        Me.mnuFlClose.Text = "閉じる(&C)"
        '
        'ilstGView
        '
        Me.ilstGView.ImageSize = New System.Drawing.Size(32, 32)
        Me.ilstGView.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmWinGView
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(464, 321)
        Me.Controls.Add(Me.picGView)
        Me.Controls.Add(Me.splH)
        Me.Controls.Add(Me.lvwGView)
        Me.Controls.Add(Me.splV)
        Me.Controls.Add(Me.tvwFolder)
        Me.Controls.Add(Me.sbrMessage)
        Me.Menu = Me.mnuWinGView
        Me.Name = "frmWinGView"
        Me.Text = "GView [Samp1106]"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
