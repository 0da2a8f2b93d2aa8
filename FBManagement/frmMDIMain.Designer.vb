<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMDIMain

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents mnuToolsKhachHangNew As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuToolsKhachHangFind As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuToolsCheckIn As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuToolsCheckOut As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuToolsChuyenPhong As Xceed.SmartUI.Controls.MenuBar.MenuItem

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.mnuSmartMenuBar = New Xceed.SmartUI.Controls.MenuBar.SmartMenuBar
        Me.mnuSMTools = New Xceed.SmartUI.Controls.MenuBar.MainMenuItem
        Me.mnuToolsKhachHangNew = New Xceed.SmartUI.Controls.MenuBar.MenuItem
        Me.mnuToolsKhachHangFind = New Xceed.SmartUI.Controls.MenuBar.MenuItem
        Me.mnuToolNormOfMeals = New Xceed.SmartUI.Controls.MenuBar.MenuItem
        Me.mnuToolsCheckIn = New Xceed.SmartUI.Controls.MenuBar.MenuItem
        Me.mnuToolsCheckOut = New Xceed.SmartUI.Controls.MenuBar.MenuItem
        Me.mnuToolsChuyenPhong = New Xceed.SmartUI.Controls.MenuBar.MenuItem
        Me.mnuSMToolsSearchInHouse = New Xceed.SmartUI.Controls.MenuBar.MenuItem
        Me.lvListview = New System.Windows.Forms.ListView
        Me.mnuContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuContextShow = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSmartMenuBar.SuspendLayout()
        Me.mnuContext.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuSmartMenuBar
        '
        Me.mnuSmartMenuBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSMTools})
        Me.mnuSmartMenuBar.Name = "mnuSmartMenuBar"
        '
        'mnuSMTools
        '
        Me.mnuSMTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsKhachHangNew, Me.mnuToolsKhachHangFind, Me.mnuToolNormOfMeals, Me.mnuToolsCheckIn, Me.mnuToolsCheckOut, Me.mnuToolsChuyenPhong, Me.mnuSMToolsSearchInHouse})
        Me.mnuSMTools.Name = "mnuSMTools"
        Me.mnuSMTools.Text = "&Tools"
        '
        'mnuToolsKhachHangNew
        '
        Me.mnuToolsKhachHangNew.Name = "mnuToolsKhachHangNew"
        Me.mnuToolsKhachHangNew.Text = "New &customers..."
        '
        'mnuToolsKhachHangFind
        '
        Me.mnuToolsKhachHangFind.Name = "mnuToolsKhachHangFind"
        Me.mnuToolsKhachHangFind.Text = "&Find customers by code..."
        '
        'mnuToolNormOfMeals
        '
        Me.mnuToolNormOfMeals.Name = "mnuToolNormOfMeals"
        Me.mnuToolNormOfMeals.Text = "&Norm of meals..."
        '
        'mnuToolsCheckIn
        '
        Me.mnuToolsCheckIn.Name = "mnuToolsCheckIn"
        Me.mnuToolsCheckIn.Text = "Group check-&in..."
        '
        'mnuToolsCheckOut
        '
        Me.mnuToolsCheckOut.Name = "mnuToolsCheckOut"
        Me.mnuToolsCheckOut.Text = "Group check-&out..."
        '
        'mnuToolsChuyenPhong
        '
        Me.mnuToolsChuyenPhong.Name = "mnuToolsChuyenPhong"
        Me.mnuToolsChuyenPhong.Text = "&Room move..."
        '
        'mnuSMToolsSearchInHouse
        '
        Me.mnuSMToolsSearchInHouse.Name = "mnuSMToolsSearchInHouse"
        Me.mnuSMToolsSearchInHouse.Text = "Search &in-house guest by room..."
        '
        'lvListview
        '
        Me.lvListview.Columns.Add("Mã", 100)
        Me.lvListview.Columns.Add("Tên", 250)
        Me.lvListview.Columns.Add("Địa chỉ", 250)
        Me.lvListview.ContextMenuStrip = Me.mnuContext
        Me.lvListview.Dock = System.Windows.Forms.DockStyle.Left
        Me.lvListview.FullRowSelect = True
        Me.lvListview.MultiSelect = False
        Me.lvListview.Name = "lvListview"
        Me.lvListview.Size = New System.Drawing.Size(420, 500)
        Me.lvListview.View = System.Windows.Forms.View.Details
        '
        'mnuContext
        '
        Me.mnuContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContextShow})
        Me.mnuContext.Name = "mnuContext"
        '
        'mnuContextShow
        '
        Me.mnuContextShow.Name = "mnuContextShow"
        Me.mnuContextShow.Text = "&Show"
        '
        'frmMDIMain
        '
        Me.ClientSize = New System.Drawing.Size(900, 600)
        Me.Controls.Add(Me.lvListview)
        Me.Controls.Add(Me.mnuSmartMenuBar)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnuSmartMenuBar
        Me.Name = "frmMDIMain"
        Me.Text = "F&B Management"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.mnuSmartMenuBar.ResumeLayout(False)
        Me.mnuContext.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
