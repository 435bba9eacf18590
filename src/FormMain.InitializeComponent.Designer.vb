Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.FileNewMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.FileOpenMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.FileCloseMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.FileSaveMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.FileSaveAsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.FileSaveAsCSVMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.FileSetPrintConditionMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.FilePrintTableMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.FilePrintItemMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.FilePrintBankMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.FilePrintCardMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.FileRedrawMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.FileExitMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewAccountMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewBankMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewCardMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewSettlementMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewAssetsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewCashMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewTotalSettleMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewTotalAssetsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewDailyTableMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewTableBudgetMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewTableDifferMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.View1menu = New System.Windows.Forms.ToolStripMenuItem
        Me.View2Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.View3Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.View4Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.View5Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.View6Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.View7Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.View8Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.View9Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.View10Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.View11Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.View12Menu = New System.Windows.Forms.ToolStripMenuItem
        Me.SetupMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.SetupBudgetMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.SetupBankMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.SetupCardMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.SetupItemMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.SetupVATMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.CarryMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.CarryToNextMonthMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.CarryToNextYearMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolsSearchMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsUndoMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolsOrderingMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsOrderingDateMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsOrderingNumberMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsOrderingRenumberMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolViewDataMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsPrintDataMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolsCalenderMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsCalenderWesternMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsCalenderJapaneseMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsCalenderSetupMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpShowMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpVersionMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.PanelButtons = New System.Windows.Forms.Panel
        Me.ButtonDifferTable = New System.Windows.Forms.Button
        Me.ButtonBudgetTable = New System.Windows.Forms.Button
        Me.ButtonDailyTable = New System.Windows.Forms.Button
        Me.ButtonItems = New System.Windows.Forms.Button
        Me.ButtonCredit = New System.Windows.Forms.Button
        Me.ButtonDeposit = New System.Windows.Forms.Button
        Me.ButtonBudget = New System.Windows.Forms.Button
        Me.ButtonAssetsTotal = New System.Windows.Forms.Button
        Me.ButtonRedraw = New System.Windows.Forms.Button
        Me.ButtonExit = New System.Windows.Forms.Button
        Me.ButtonCarryYear = New System.Windows.Forms.Button
        Me.ButtonCarryMonth = New System.Windows.Forms.Button
        Me.ButtonSettleTotal = New System.Windows.Forms.Button
        Me.ButtonCash = New System.Windows.Forms.Button
        Me.ButtonAssets = New System.Windows.Forms.Button
        Me.ButtonSettle = New System.Windows.Forms.Button
        Me.ButtonCard = New System.Windows.Forms.Button
        Me.ButtonBank = New System.Windows.Forms.Button
        Me.ButtonAccount = New System.Windows.Forms.Button
        Me.ButtonPrint = New System.Windows.Forms.Button
        Me.ButtonCSV = New System.Windows.Forms.Button
        Me.ButtonOpen = New System.Windows.Forms.Button
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.LineShape4 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape3 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape2 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.PanelTitle = New System.Windows.Forms.Panel
        Me.LabelTitle = New System.Windows.Forms.Label
        Me.LabelTable = New System.Windows.Forms.Label
        Me.SelMonthPanel = New System.Windows.Forms.Panel
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.TitleBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.TitleBox2 = New System.Windows.Forms.PictureBox
        Me.VScrollBar2 = New System.Windows.Forms.VScrollBar
        Me.PanelData = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Timer0 = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.ComboPanel = New System.Windows.Forms.Panel
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.MenuStrip1.SuspendLayout()
        Me.PanelButtons.SuspendLayout()
        Me.PanelTitle.SuspendLayout()
        Me.SelMonthPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TitleBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TitleBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelData.SuspendLayout()
        Me.ComboPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Snow
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.ViewMenu, Me.SetupMenu, Me.CarryMenu, Me.ToolsMenu, Me.HelpMenu})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(910, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileNewMenu, Me.FileOpenMenu, Me.ToolStripSeparator1, Me.FileCloseMenu, Me.ToolStripSeparator2, Me.FileSaveMenu, Me.FileSaveAsMenu, Me.FileSaveAsCSVMenu, Me.ToolStripSeparator3, Me.FileSetPrintConditionMenu, Me.FilePrintTableMenu, Me.FilePrintItemMenu, Me.FilePrintBankMenu, Me.FilePrintCardMenu, Me.ToolStripSeparator4, Me.FileRedrawMenu, Me.FileExitMenu})
        Me.FileMenu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(52, 20)
        Me.FileMenu.Text = "ファイル"
        '
        'FileNewMenu
        '
        Me.FileNewMenu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FileNewMenu.Name = "FileNewMenu"
        Me.FileNewMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.FileNewMenu.Size = New System.Drawing.Size(243, 22)
        Me.FileNewMenu.Text = "新規作成"
        '
        'FileOpenMenu
        '
        Me.FileOpenMenu.Name = "FileOpenMenu"
        Me.FileOpenMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.FileOpenMenu.Size = New System.Drawing.Size(243, 22)
        Me.FileOpenMenu.Text = "開く"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(240, 6)
        '
        'FileCloseMenu
        '
        Me.FileCloseMenu.Name = "FileCloseMenu"
        Me.FileCloseMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.FileCloseMenu.Size = New System.Drawing.Size(243, 22)
        Me.FileCloseMenu.Text = "閉じる"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(240, 6)
        '
        'FileSaveMenu
        '
        Me.FileSaveMenu.Name = "FileSaveMenu"
        Me.FileSaveMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.FileSaveMenu.Size = New System.Drawing.Size(243, 22)
        Me.FileSaveMenu.Text = "上書き保存"
        '
        'FileSaveAsMenu
        '
        Me.FileSaveAsMenu.Name = "FileSaveAsMenu"
        Me.FileSaveAsMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.FileSaveAsMenu.Size = New System.Drawing.Size(243, 22)
        Me.FileSaveAsMenu.Text = "名前を付けて保存"
        '
        'FileSaveAsCSVMenu
        '
        Me.FileSaveAsCSVMenu.Name = "FileSaveAsCSVMenu"
        Me.FileSaveAsCSVMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.FileSaveAsCSVMenu.Size = New System.Drawing.Size(243, 22)
        Me.FileSaveAsCSVMenu.Text = "CSV形式で表を保存"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(240, 6)
        '
        'FileSetPrintConditionMenu
        '
        Me.FileSetPrintConditionMenu.Name = "FileSetPrintConditionMenu"
        Me.FileSetPrintConditionMenu.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.FileSetPrintConditionMenu.Size = New System.Drawing.Size(243, 22)
        Me.FileSetPrintConditionMenu.Text = "プリンタ設定"
        '
        'FilePrintTableMenu
        '
        Me.FilePrintTableMenu.Name = "FilePrintTableMenu"
        Me.FilePrintTableMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.FilePrintTableMenu.Size = New System.Drawing.Size(243, 22)
        Me.FilePrintTableMenu.Text = "表の印刷"
        '
        'FilePrintItemMenu
        '
        Me.FilePrintItemMenu.Name = "FilePrintItemMenu"
        Me.FilePrintItemMenu.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.FilePrintItemMenu.Size = New System.Drawing.Size(243, 22)
        Me.FilePrintItemMenu.Text = "科目別集計表印刷"
        '
        'FilePrintBankMenu
        '
        Me.FilePrintBankMenu.Name = "FilePrintBankMenu"
        Me.FilePrintBankMenu.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.FilePrintBankMenu.Size = New System.Drawing.Size(243, 22)
        Me.FilePrintBankMenu.Text = "口座別集計表印刷"
        '
        'FilePrintCardMenu
        '
        Me.FilePrintCardMenu.Name = "FilePrintCardMenu"
        Me.FilePrintCardMenu.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.FilePrintCardMenu.Size = New System.Drawing.Size(243, 22)
        Me.FilePrintCardMenu.Text = "カード別集計表印刷"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(240, 6)
        '
        'FileRedrawMenu
        '
        Me.FileRedrawMenu.Name = "FileRedrawMenu"
        Me.FileRedrawMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Space), System.Windows.Forms.Keys)
        Me.FileRedrawMenu.Size = New System.Drawing.Size(243, 22)
        Me.FileRedrawMenu.Text = "再描画"
        '
        'FileExitMenu
        '
        Me.FileExitMenu.Name = "FileExitMenu"
        Me.FileExitMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.FileExitMenu.Size = New System.Drawing.Size(243, 22)
        Me.FileExitMenu.Text = "終了"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewAccountMenu, Me.ViewBankMenu, Me.ViewCardMenu, Me.ViewSettlementMenu, Me.ViewAssetsMenu, Me.ViewCashMenu, Me.ViewTotalSettleMenu, Me.ViewTotalAssetsMenu, Me.ViewDailyTableMenu, Me.ViewTableBudgetMenu, Me.ViewTableDifferMenu, Me.ToolStripSeparator8, Me.View1menu, Me.View2Menu, Me.View3Menu, Me.View4Menu, Me.View5Menu, Me.View6Menu, Me.View7Menu, Me.View8Menu, Me.View9Menu, Me.View10Menu, Me.View11Menu, Me.View12Menu})
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(43, 20)
        Me.ViewMenu.Text = "表示"
        '
        'ViewAccountMenu
        '
        Me.ViewAccountMenu.Name = "ViewAccountMenu"
        Me.ViewAccountMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.ViewAccountMenu.Size = New System.Drawing.Size(175, 22)
        Me.ViewAccountMenu.Text = "出納帳"
        '
        'ViewBankMenu
        '
        Me.ViewBankMenu.Name = "ViewBankMenu"
        Me.ViewBankMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.ViewBankMenu.Size = New System.Drawing.Size(175, 22)
        Me.ViewBankMenu.Text = "口座帳"
        '
        'ViewCardMenu
        '
        Me.ViewCardMenu.Name = "ViewCardMenu"
        Me.ViewCardMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ViewCardMenu.Size = New System.Drawing.Size(175, 22)
        Me.ViewCardMenu.Text = "カード帳"
        '
        'ViewSettlementMenu
        '
        Me.ViewSettlementMenu.Name = "ViewSettlementMenu"
        Me.ViewSettlementMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.ViewSettlementMenu.Size = New System.Drawing.Size(175, 22)
        Me.ViewSettlementMenu.Text = "決算表"
        '
        'ViewAssetsMenu
        '
        Me.ViewAssetsMenu.Name = "ViewAssetsMenu"
        Me.ViewAssetsMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.ViewAssetsMenu.Size = New System.Drawing.Size(175, 22)
        Me.ViewAssetsMenu.Text = "資産表"
        '
        'ViewCashMenu
        '
        Me.ViewCashMenu.Name = "ViewCashMenu"
        Me.ViewCashMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.ViewCashMenu.Size = New System.Drawing.Size(175, 22)
        Me.ViewCashMenu.Text = "現金帳"
        '
        'ViewTotalSettleMenu
        '
        Me.ViewTotalSettleMenu.Name = "ViewTotalSettleMenu"
        Me.ViewTotalSettleMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.ViewTotalSettleMenu.Size = New System.Drawing.Size(175, 22)
        Me.ViewTotalSettleMenu.Text = "年次集計表"
        '
        'ViewTotalAssetsMenu
        '
        Me.ViewTotalAssetsMenu.Name = "ViewTotalAssetsMenu"
        Me.ViewTotalAssetsMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.ViewTotalAssetsMenu.Size = New System.Drawing.Size(175, 22)
        Me.ViewTotalAssetsMenu.Text = "年次資産表"
        '
        'ViewDailyTableMenu
        '
        Me.ViewDailyTableMenu.Name = "ViewDailyTableMenu"
        Me.ViewDailyTableMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J), System.Windows.Forms.Keys)
        Me.ViewDailyTableMenu.Size = New System.Drawing.Size(175, 22)
        Me.ViewDailyTableMenu.Text = "日計表"
        '
        'ViewTableBudgetMenu
        '
        Me.ViewTableBudgetMenu.Name = "ViewTableBudgetMenu"
        Me.ViewTableBudgetMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.ViewTableBudgetMenu.Size = New System.Drawing.Size(175, 22)
        Me.ViewTableBudgetMenu.Text = "年間予算表"
        '
        'ViewTableDifferMenu
        '
        Me.ViewTableDifferMenu.Name = "ViewTableDifferMenu"
        Me.ViewTableDifferMenu.Size = New System.Drawing.Size(175, 22)
        Me.ViewTableDifferMenu.Text = "予実一覧表"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(172, 6)
        Me.ToolStripSeparator8.Visible = False
        '
        'View1menu
        '
        Me.View1menu.Name = "View1menu"
        Me.View1menu.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.View1menu.Size = New System.Drawing.Size(175, 22)
        Me.View1menu.Text = "１月"
        Me.View1menu.Visible = False
        '
        'View2Menu
        '
        Me.View2Menu.Name = "View2Menu"
        Me.View2Menu.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.View2Menu.Size = New System.Drawing.Size(175, 22)
        Me.View2Menu.Text = "２月"
        Me.View2Menu.Visible = False
        '
        'View3Menu
        '
        Me.View3Menu.Name = "View3Menu"
        Me.View3Menu.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.View3Menu.Size = New System.Drawing.Size(175, 22)
        Me.View3Menu.Text = "３月"
        Me.View3Menu.Visible = False
        '
        'View4Menu
        '
        Me.View4Menu.Name = "View4Menu"
        Me.View4Menu.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.View4Menu.Size = New System.Drawing.Size(175, 22)
        Me.View4Menu.Text = "４月"
        Me.View4Menu.Visible = False
        '
        'View5Menu
        '
        Me.View5Menu.Name = "View5Menu"
        Me.View5Menu.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.View5Menu.Size = New System.Drawing.Size(175, 22)
        Me.View5Menu.Text = "５月"
        Me.View5Menu.Visible = False
        '
        'View6Menu
        '
        Me.View6Menu.Name = "View6Menu"
        Me.View6Menu.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.View6Menu.Size = New System.Drawing.Size(175, 22)
        Me.View6Menu.Text = "６月"
        Me.View6Menu.Visible = False
        '
        'View7Menu
        '
        Me.View7Menu.Name = "View7Menu"
        Me.View7Menu.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.View7Menu.Size = New System.Drawing.Size(175, 22)
        Me.View7Menu.Text = "７月"
        Me.View7Menu.Visible = False
        '
        'View8Menu
        '
        Me.View8Menu.Name = "View8Menu"
        Me.View8Menu.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.View8Menu.Size = New System.Drawing.Size(175, 22)
        Me.View8Menu.Text = "８月"
        Me.View8Menu.Visible = False
        '
        'View9Menu
        '
        Me.View9Menu.Name = "View9Menu"
        Me.View9Menu.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.View9Menu.Size = New System.Drawing.Size(175, 22)
        Me.View9Menu.Text = "９月"
        Me.View9Menu.Visible = False
        '
        'View10Menu
        '
        Me.View10Menu.Name = "View10Menu"
        Me.View10Menu.ShortcutKeys = System.Windows.Forms.Keys.F10
        Me.View10Menu.Size = New System.Drawing.Size(175, 22)
        Me.View10Menu.Text = "１０月"
        Me.View10Menu.Visible = False
        '
        'View11Menu
        '
        Me.View11Menu.Name = "View11Menu"
        Me.View11Menu.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.View11Menu.Size = New System.Drawing.Size(175, 22)
        Me.View11Menu.Text = "１１月"
        Me.View11Menu.Visible = False
        '
        'View12Menu
        '
        Me.View12Menu.Name = "View12Menu"
        Me.View12Menu.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.View12Menu.Size = New System.Drawing.Size(175, 22)
        Me.View12Menu.Text = "１２月"
        Me.View12Menu.Visible = False
        '
        'SetupMenu
        '
        Me.SetupMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetupBudgetMenu, Me.SetupBankMenu, Me.SetupCardMenu, Me.SetupItemMenu, Me.SetupVATMenu})
        Me.SetupMenu.Name = "SetupMenu"
        Me.SetupMenu.Size = New System.Drawing.Size(43, 20)
        Me.SetupMenu.Text = "設定"
        '
        'SetupBudgetMenu
        '
        Me.SetupBudgetMenu.Name = "SetupBudgetMenu"
        Me.SetupBudgetMenu.Size = New System.Drawing.Size(134, 22)
        Me.SetupBudgetMenu.Text = "予算設定"
        '
        'SetupBankMenu
        '
        Me.SetupBankMenu.Name = "SetupBankMenu"
        Me.SetupBankMenu.Size = New System.Drawing.Size(134, 22)
        Me.SetupBankMenu.Text = "口座設定"
        '
        'SetupCardMenu
        '
        Me.SetupCardMenu.Name = "SetupCardMenu"
        Me.SetupCardMenu.Size = New System.Drawing.Size(134, 22)
        Me.SetupCardMenu.Text = "カード設定"
        '
        'SetupItemMenu
        '
        Me.SetupItemMenu.Name = "SetupItemMenu"
        Me.SetupItemMenu.Size = New System.Drawing.Size(134, 22)
        Me.SetupItemMenu.Text = "品名編集"
        '
        'SetupVATMenu
        '
        Me.SetupVATMenu.Name = "SetupVATMenu"
        Me.SetupVATMenu.Size = New System.Drawing.Size(134, 22)
        Me.SetupVATMenu.Text = "消費税設定"
        '
        'CarryMenu
        '
        Me.CarryMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CarryToNextMonthMenu, Me.CarryToNextYearMenu})
        Me.CarryMenu.Name = "CarryMenu"
        Me.CarryMenu.Size = New System.Drawing.Size(43, 20)
        Me.CarryMenu.Text = "繰越"
        '
        'CarryToNextMonthMenu
        '
        Me.CarryToNextMonthMenu.Name = "CarryToNextMonthMenu"
        Me.CarryToNextMonthMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.CarryToNextMonthMenu.Size = New System.Drawing.Size(176, 22)
        Me.CarryToNextMonthMenu.Text = "翌月へ繰越"
        '
        'CarryToNextYearMenu
        '
        Me.CarryToNextYearMenu.Name = "CarryToNextYearMenu"
        Me.CarryToNextYearMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.CarryToNextYearMenu.Size = New System.Drawing.Size(176, 22)
        Me.CarryToNextYearMenu.Text = "翌年へ繰越"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator5, Me.ToolsSearchMenu, Me.ToolsUndoMenu, Me.ToolStripSeparator6, Me.ToolsOrderingMenu, Me.ToolViewDataMenu, Me.ToolsPrintDataMenu, Me.ToolStripSeparator7, Me.ToolsCalenderMenu})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(46, 20)
        Me.ToolsMenu.Text = "ツール"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(214, 6)
        '
        'ToolsSearchMenu
        '
        Me.ToolsSearchMenu.Name = "ToolsSearchMenu"
        Me.ToolsSearchMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.ToolsSearchMenu.Size = New System.Drawing.Size(217, 22)
        Me.ToolsSearchMenu.Text = "データ検索"
        '
        'ToolsUndoMenu
        '
        Me.ToolsUndoMenu.Name = "ToolsUndoMenu"
        Me.ToolsUndoMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.ToolsUndoMenu.Size = New System.Drawing.Size(217, 22)
        Me.ToolsUndoMenu.Text = "削除データを元に戻す"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(214, 6)
        '
        'ToolsOrderingMenu
        '
        Me.ToolsOrderingMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolsOrderingDateMenu, Me.ToolsOrderingNumberMenu, Me.ToolsOrderingRenumberMenu})
        Me.ToolsOrderingMenu.Name = "ToolsOrderingMenu"
        Me.ToolsOrderingMenu.Size = New System.Drawing.Size(217, 22)
        Me.ToolsOrderingMenu.Text = "データ並べ替え"
        '
        'ToolsOrderingDateMenu
        '
        Me.ToolsOrderingDateMenu.Name = "ToolsOrderingDateMenu"
        Me.ToolsOrderingDateMenu.Size = New System.Drawing.Size(131, 22)
        Me.ToolsOrderingDateMenu.Text = "日付順"
        '
        'ToolsOrderingNumberMenu
        '
        Me.ToolsOrderingNumberMenu.Name = "ToolsOrderingNumberMenu"
        Me.ToolsOrderingNumberMenu.Size = New System.Drawing.Size(131, 22)
        Me.ToolsOrderingNumberMenu.Text = "番号順"
        '
        'ToolsOrderingRenumberMenu
        '
        Me.ToolsOrderingRenumberMenu.Name = "ToolsOrderingRenumberMenu"
        Me.ToolsOrderingRenumberMenu.Size = New System.Drawing.Size(131, 22)
        Me.ToolsOrderingRenumberMenu.Text = "再番号付け"
        '
        'ToolViewDataMenu
        '
        Me.ToolViewDataMenu.Name = "ToolViewDataMenu"
        Me.ToolViewDataMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J), System.Windows.Forms.Keys)
        Me.ToolViewDataMenu.Size = New System.Drawing.Size(217, 22)
        Me.ToolViewDataMenu.Text = "日計表表示"
        '
        'ToolsPrintDataMenu
        '
        Me.ToolsPrintDataMenu.Name = "ToolsPrintDataMenu"
        Me.ToolsPrintDataMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.ToolsPrintDataMenu.Size = New System.Drawing.Size(217, 22)
        Me.ToolsPrintDataMenu.Text = "日計表印刷"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(214, 6)
        '
        'ToolsCalenderMenu
        '
        Me.ToolsCalenderMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolsCalenderWesternMenu, Me.ToolsCalenderJapaneseMenu, Me.ToolsCalenderSetupMenu})
        Me.ToolsCalenderMenu.Name = "ToolsCalenderMenu"
        Me.ToolsCalenderMenu.Size = New System.Drawing.Size(217, 22)
        Me.ToolsCalenderMenu.Text = "年表示設定"
        '
        'ToolsCalenderWesternMenu
        '
        Me.ToolsCalenderWesternMenu.Name = "ToolsCalenderWesternMenu"
        Me.ToolsCalenderWesternMenu.Size = New System.Drawing.Size(122, 22)
        Me.ToolsCalenderWesternMenu.Text = "西暦表示"
        '
        'ToolsCalenderJapaneseMenu
        '
        Me.ToolsCalenderJapaneseMenu.Name = "ToolsCalenderJapaneseMenu"
        Me.ToolsCalenderJapaneseMenu.Size = New System.Drawing.Size(122, 22)
        Me.ToolsCalenderJapaneseMenu.Text = "元号表示"
        '
        'ToolsCalenderSetupMenu
        '
        Me.ToolsCalenderSetupMenu.Name = "ToolsCalenderSetupMenu"
        Me.ToolsCalenderSetupMenu.Size = New System.Drawing.Size(122, 22)
        Me.ToolsCalenderSetupMenu.Text = "年号設定"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpShowMenu, Me.HelpVersionMenu})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(48, 20)
        Me.HelpMenu.Text = "ヘルプ"
        '
        'HelpShowMenu
        '
        Me.HelpShowMenu.Name = "HelpShowMenu"
        Me.HelpShowMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.HelpShowMenu.Size = New System.Drawing.Size(158, 22)
        Me.HelpShowMenu.Text = "ヘルプ"
        '
        'HelpVersionMenu
        '
        Me.HelpVersionMenu.Name = "HelpVersionMenu"
        Me.HelpVersionMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.HelpVersionMenu.Size = New System.Drawing.Size(158, 22)
        Me.HelpVersionMenu.Text = "バージョン"
        '
        'PanelButtons
        '
        Me.PanelButtons.Controls.Add(Me.ButtonDifferTable)
        Me.PanelButtons.Controls.Add(Me.ButtonBudgetTable)
        Me.PanelButtons.Controls.Add(Me.ButtonDailyTable)
        Me.PanelButtons.Controls.Add(Me.ButtonItems)
        Me.PanelButtons.Controls.Add(Me.ButtonCredit)
        Me.PanelButtons.Controls.Add(Me.ButtonDeposit)
        Me.PanelButtons.Controls.Add(Me.ButtonBudget)
        Me.PanelButtons.Controls.Add(Me.ButtonAssetsTotal)
        Me.PanelButtons.Controls.Add(Me.ButtonRedraw)
        Me.PanelButtons.Controls.Add(Me.ButtonExit)
        Me.PanelButtons.Controls.Add(Me.ButtonCarryYear)
        Me.PanelButtons.Controls.Add(Me.ButtonCarryMonth)
        Me.PanelButtons.Controls.Add(Me.ButtonSettleTotal)
        Me.PanelButtons.Controls.Add(Me.ButtonCash)
        Me.PanelButtons.Controls.Add(Me.ButtonAssets)
        Me.PanelButtons.Controls.Add(Me.ButtonSettle)
        Me.PanelButtons.Controls.Add(Me.ButtonCard)
        Me.PanelButtons.Controls.Add(Me.ButtonBank)
        Me.PanelButtons.Controls.Add(Me.ButtonAccount)
        Me.PanelButtons.Controls.Add(Me.ButtonPrint)
        Me.PanelButtons.Controls.Add(Me.ButtonCSV)
        Me.PanelButtons.Controls.Add(Me.ButtonOpen)
        Me.PanelButtons.Controls.Add(Me.ShapeContainer1)
        Me.PanelButtons.Location = New System.Drawing.Point(8, 100)
        Me.PanelButtons.Name = "PanelButtons"
        Me.PanelButtons.Size = New System.Drawing.Size(155, 772)
        Me.PanelButtons.TabIndex = 1
        Me.PanelButtons.Visible = False
        '
        'ButtonDifferTable
        '
        Me.ButtonDifferTable.Location = New System.Drawing.Point(8, 409)
        Me.ButtonDifferTable.Name = "ButtonDifferTable"
        Me.ButtonDifferTable.Size = New System.Drawing.Size(142, 27)
        Me.ButtonDifferTable.TabIndex = 27
        Me.ButtonDifferTable.Text = "予実一覧表を表示"
        Me.ButtonDifferTable.UseVisualStyleBackColor = True
        '
        'ButtonBudgetTable
        '
        Me.ButtonBudgetTable.Location = New System.Drawing.Point(8, 376)
        Me.ButtonBudgetTable.Name = "ButtonBudgetTable"
        Me.ButtonBudgetTable.Size = New System.Drawing.Size(142, 27)
        Me.ButtonBudgetTable.TabIndex = 26
        Me.ButtonBudgetTable.Text = "年間予算表を表示(G)"
        Me.ButtonBudgetTable.UseVisualStyleBackColor = True
        '
        'ButtonDailyTable
        '
        Me.ButtonDailyTable.Location = New System.Drawing.Point(9, 340)
        Me.ButtonDailyTable.Name = "ButtonDailyTable"
        Me.ButtonDailyTable.Size = New System.Drawing.Size(142, 27)
        Me.ButtonDailyTable.TabIndex = 25
        Me.ButtonDailyTable.Text = "日計表を表示(J)"
        Me.ButtonDailyTable.UseVisualStyleBackColor = True
        '
        'ButtonItems
        '
        Me.ButtonItems.Location = New System.Drawing.Point(8, 587)
        Me.ButtonItems.Name = "ButtonItems"
        Me.ButtonItems.Size = New System.Drawing.Size(142, 27)
        Me.ButtonItems.TabIndex = 24
        Me.ButtonItems.Text = "品名編集"
        Me.ButtonItems.UseVisualStyleBackColor = True
        '
        'ButtonCredit
        '
        Me.ButtonCredit.Location = New System.Drawing.Point(8, 554)
        Me.ButtonCredit.Name = "ButtonCredit"
        Me.ButtonCredit.Size = New System.Drawing.Size(142, 27)
        Me.ButtonCredit.TabIndex = 23
        Me.ButtonCredit.Text = "カード設定"
        Me.ButtonCredit.UseVisualStyleBackColor = True
        '
        'ButtonDeposit
        '
        Me.ButtonDeposit.Location = New System.Drawing.Point(8, 521)
        Me.ButtonDeposit.Name = "ButtonDeposit"
        Me.ButtonDeposit.Size = New System.Drawing.Size(142, 27)
        Me.ButtonDeposit.TabIndex = 22
        Me.ButtonDeposit.Text = "口座設定"
        Me.ButtonDeposit.UseVisualStyleBackColor = True
        '
        'ButtonBudget
        '
        Me.ButtonBudget.Location = New System.Drawing.Point(8, 488)
        Me.ButtonBudget.Name = "ButtonBudget"
        Me.ButtonBudget.Size = New System.Drawing.Size(142, 27)
        Me.ButtonBudget.TabIndex = 21
        Me.ButtonBudget.Text = "予算設定"
        Me.ButtonBudget.UseVisualStyleBackColor = True
        '
        'ButtonAssetsTotal
        '
        Me.ButtonAssetsTotal.Location = New System.Drawing.Point(8, 307)
        Me.ButtonAssetsTotal.Name = "ButtonAssetsTotal"
        Me.ButtonAssetsTotal.Size = New System.Drawing.Size(142, 27)
        Me.ButtonAssetsTotal.TabIndex = 20
        Me.ButtonAssetsTotal.Text = "年次資産表を表示(R)"
        Me.ButtonAssetsTotal.UseVisualStyleBackColor = True
        '
        'ButtonRedraw
        '
        Me.ButtonRedraw.Location = New System.Drawing.Point(8, 709)
        Me.ButtonRedraw.Name = "ButtonRedraw"
        Me.ButtonRedraw.Size = New System.Drawing.Size(142, 27)
        Me.ButtonRedraw.TabIndex = 16
        Me.ButtonRedraw.Text = "再描画(Space)"
        Me.ButtonRedraw.UseVisualStyleBackColor = True
        '
        'ButtonExit
        '
        Me.ButtonExit.Location = New System.Drawing.Point(6, 742)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(142, 27)
        Me.ButtonExit.TabIndex = 15
        Me.ButtonExit.Text = "家計簿を終了(X)"
        Me.ButtonExit.UseVisualStyleBackColor = True
        '
        'ButtonCarryYear
        '
        Me.ButtonCarryYear.Location = New System.Drawing.Point(8, 665)
        Me.ButtonCarryYear.Name = "ButtonCarryYear"
        Me.ButtonCarryYear.Size = New System.Drawing.Size(142, 27)
        Me.ButtonCarryYear.TabIndex = 14
        Me.ButtonCarryYear.Text = "翌年へ繰越(Y)"
        Me.ButtonCarryYear.UseVisualStyleBackColor = True
        '
        'ButtonCarryMonth
        '
        Me.ButtonCarryMonth.Location = New System.Drawing.Point(10, 632)
        Me.ButtonCarryMonth.Name = "ButtonCarryMonth"
        Me.ButtonCarryMonth.Size = New System.Drawing.Size(142, 27)
        Me.ButtonCarryMonth.TabIndex = 13
        Me.ButtonCarryMonth.Text = "翌月へ繰越(M)"
        Me.ButtonCarryMonth.UseVisualStyleBackColor = True
        '
        'ButtonSettleTotal
        '
        Me.ButtonSettleTotal.Location = New System.Drawing.Point(9, 274)
        Me.ButtonSettleTotal.Name = "ButtonSettleTotal"
        Me.ButtonSettleTotal.Size = New System.Drawing.Size(142, 27)
        Me.ButtonSettleTotal.TabIndex = 10
        Me.ButtonSettleTotal.Text = "年次集計表を表示(T)"
        Me.ButtonSettleTotal.UseVisualStyleBackColor = True
        '
        'ButtonCash
        '
        Me.ButtonCash.Location = New System.Drawing.Point(9, 241)
        Me.ButtonCash.Name = "ButtonCash"
        Me.ButtonCash.Size = New System.Drawing.Size(142, 27)
        Me.ButtonCash.TabIndex = 8
        Me.ButtonCash.Text = "現金帳を表示(F)"
        Me.ButtonCash.UseVisualStyleBackColor = True
        '
        'ButtonAssets
        '
        Me.ButtonAssets.Location = New System.Drawing.Point(9, 208)
        Me.ButtonAssets.Name = "ButtonAssets"
        Me.ButtonAssets.Size = New System.Drawing.Size(142, 27)
        Me.ButtonAssets.TabIndex = 7
        Me.ButtonAssets.Text = "資産表を表示(E)"
        Me.ButtonAssets.UseVisualStyleBackColor = True
        '
        'ButtonSettle
        '
        Me.ButtonSettle.Location = New System.Drawing.Point(10, 175)
        Me.ButtonSettle.Name = "ButtonSettle"
        Me.ButtonSettle.Size = New System.Drawing.Size(142, 27)
        Me.ButtonSettle.TabIndex = 6
        Me.ButtonSettle.Text = "決算表を表示(D)"
        Me.ButtonSettle.UseVisualStyleBackColor = True
        '
        'ButtonCard
        '
        Me.ButtonCard.Location = New System.Drawing.Point(10, 142)
        Me.ButtonCard.Name = "ButtonCard"
        Me.ButtonCard.Size = New System.Drawing.Size(142, 27)
        Me.ButtonCard.TabIndex = 5
        Me.ButtonCard.Text = "カード帳を表示(C)"
        Me.ButtonCard.UseVisualStyleBackColor = True
        '
        'ButtonBank
        '
        Me.ButtonBank.Location = New System.Drawing.Point(10, 109)
        Me.ButtonBank.Name = "ButtonBank"
        Me.ButtonBank.Size = New System.Drawing.Size(142, 27)
        Me.ButtonBank.TabIndex = 4
        Me.ButtonBank.Text = "口座帳を表示(B)"
        Me.ButtonBank.UseVisualStyleBackColor = True
        '
        'ButtonAccount
        '
        Me.ButtonAccount.Location = New System.Drawing.Point(9, 76)
        Me.ButtonAccount.Name = "ButtonAccount"
        Me.ButtonAccount.Size = New System.Drawing.Size(142, 27)
        Me.ButtonAccount.TabIndex = 3
        Me.ButtonAccount.Text = "出納帳を表示(A)"
        Me.ButtonAccount.UseVisualStyleBackColor = True
        '
        'ButtonPrint
        '
        Me.ButtonPrint.Location = New System.Drawing.Point(7, 445)
        Me.ButtonPrint.Name = "ButtonPrint"
        Me.ButtonPrint.Size = New System.Drawing.Size(142, 27)
        Me.ButtonPrint.TabIndex = 2
        Me.ButtonPrint.Text = "表の印刷(P)"
        Me.ButtonPrint.UseVisualStyleBackColor = True
        '
        'ButtonCSV
        '
        Me.ButtonCSV.Location = New System.Drawing.Point(9, 34)
        Me.ButtonCSV.Name = "ButtonCSV"
        Me.ButtonCSV.Size = New System.Drawing.Size(142, 27)
        Me.ButtonCSV.TabIndex = 1
        Me.ButtonCSV.Text = "CSV形式で表を保存(L)"
        Me.ButtonCSV.UseVisualStyleBackColor = True
        '
        'ButtonOpen
        '
        Me.ButtonOpen.Location = New System.Drawing.Point(9, 3)
        Me.ButtonOpen.Name = "ButtonOpen"
        Me.ButtonOpen.Size = New System.Drawing.Size(142, 27)
        Me.ButtonOpen.TabIndex = 0
        Me.ButtonOpen.Text = "家計簿を開く(O)"
        Me.ButtonOpen.UseVisualStyleBackColor = True
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape4, Me.LineShape3, Me.LineShape2, Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(155, 772)
        Me.ShapeContainer1.TabIndex = 17
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape4
        '
        Me.LineShape4.Name = "LineShape4"
        Me.LineShape4.X1 = 10
        Me.LineShape4.X2 = 154
        Me.LineShape4.Y1 = 701
        Me.LineShape4.Y2 = 701
        '
        'LineShape3
        '
        Me.LineShape3.Name = "LineShape3"
        Me.LineShape3.X1 = 11
        Me.LineShape3.X2 = 147
        Me.LineShape3.Y1 = 623
        Me.LineShape3.Y2 = 623
        '
        'LineShape2
        '
        Me.LineShape2.Name = "LineShape2"
        Me.LineShape2.X1 = 7
        Me.LineShape2.X2 = 143
        Me.LineShape2.Y1 = 480
        Me.LineShape2.Y2 = 480
        '
        'LineShape1
        '
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 9
        Me.LineShape1.X2 = 149
        Me.LineShape1.Y1 = 67
        Me.LineShape1.Y2 = 67
        '
        'PanelTitle
        '
        Me.PanelTitle.Controls.Add(Me.LabelTitle)
        Me.PanelTitle.Location = New System.Drawing.Point(20, 35)
        Me.PanelTitle.Name = "PanelTitle"
        Me.PanelTitle.Size = New System.Drawing.Size(323, 30)
        Me.PanelTitle.TabIndex = 3
        Me.PanelTitle.Visible = False
        '
        'LabelTitle
        '
        Me.LabelTitle.Font = New System.Drawing.Font("ＭＳ 明朝", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelTitle.Location = New System.Drawing.Point(3, 3)
        Me.LabelTitle.Name = "LabelTitle"
        Me.LabelTitle.Size = New System.Drawing.Size(311, 23)
        Me.LabelTitle.TabIndex = 0
        Me.LabelTitle.Text = "家計簿　平成　　年　　月"
        '
        'LabelTable
        '
        Me.LabelTable.AutoSize = True
        Me.LabelTable.Font = New System.Drawing.Font("ＭＳ 明朝", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelTable.Location = New System.Drawing.Point(178, 69)
        Me.LabelTable.Name = "LabelTable"
        Me.LabelTable.Size = New System.Drawing.Size(69, 19)
        Me.LabelTable.TabIndex = 1
        Me.LabelTable.Text = "出納帳"
        '
        'SelMonthPanel
        '
        Me.SelMonthPanel.Controls.Add(Me.Button8)
        Me.SelMonthPanel.Controls.Add(Me.Button9)
        Me.SelMonthPanel.Controls.Add(Me.Button10)
        Me.SelMonthPanel.Controls.Add(Me.Button11)
        Me.SelMonthPanel.Controls.Add(Me.Button12)
        Me.SelMonthPanel.Controls.Add(Me.Button7)
        Me.SelMonthPanel.Controls.Add(Me.Button6)
        Me.SelMonthPanel.Controls.Add(Me.Button5)
        Me.SelMonthPanel.Controls.Add(Me.Button4)
        Me.SelMonthPanel.Controls.Add(Me.Button3)
        Me.SelMonthPanel.Controls.Add(Me.Button2)
        Me.SelMonthPanel.Controls.Add(Me.Button1)
        Me.SelMonthPanel.Location = New System.Drawing.Point(349, 34)
        Me.SelMonthPanel.Name = "SelMonthPanel"
        Me.SelMonthPanel.Size = New System.Drawing.Size(554, 27)
        Me.SelMonthPanel.TabIndex = 4
        Me.SelMonthPanel.Visible = False
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(326, 3)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(40, 23)
        Me.Button8.TabIndex = 14
        Me.Button8.Text = "８月"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(372, 3)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(40, 23)
        Me.Button9.TabIndex = 13
        Me.Button9.Text = "９月"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(418, 3)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(40, 23)
        Me.Button10.TabIndex = 12
        Me.Button10.Text = "1０月"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(464, 3)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(40, 23)
        Me.Button11.TabIndex = 11
        Me.Button11.Text = "1１月"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(507, 3)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(40, 23)
        Me.Button12.TabIndex = 10
        Me.Button12.Text = "1２月"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(280, 3)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(40, 23)
        Me.Button7.TabIndex = 9
        Me.Button7.Text = "７月"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(234, 3)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(40, 23)
        Me.Button6.TabIndex = 8
        Me.Button6.Text = "６月"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(188, 3)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(40, 23)
        Me.Button5.TabIndex = 7
        Me.Button5.Text = "５月"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(141, 3)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(40, 23)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "４月"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(95, 3)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(40, 23)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "３月"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(49, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(40, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "２月"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.PaleGreen
        Me.Button1.Location = New System.Drawing.Point(3, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(40, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "1月"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.BackColor = System.Drawing.Color.White
        Me.LogoPictureBox.Image = CType(resources.GetObject("LogoPictureBox.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(530, 476)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(257, 189)
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(15, 66)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(185, 284)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Location = New System.Drawing.Point(203, 64)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(22, 284)
        Me.VScrollBar1.TabIndex = 1
        '
        'TitleBox1
        '
        Me.TitleBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TitleBox1.Location = New System.Drawing.Point(15, 34)
        Me.TitleBox1.Name = "TitleBox1"
        Me.TitleBox1.Size = New System.Drawing.Size(185, 27)
        Me.TitleBox1.TabIndex = 2
        Me.TitleBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Location = New System.Drawing.Point(250, 64)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(187, 284)
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'TitleBox2
        '
        Me.TitleBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TitleBox2.Location = New System.Drawing.Point(250, 34)
        Me.TitleBox2.Name = "TitleBox2"
        Me.TitleBox2.Size = New System.Drawing.Size(187, 27)
        Me.TitleBox2.TabIndex = 4
        Me.TitleBox2.TabStop = False
        '
        'VScrollBar2
        '
        Me.VScrollBar2.Location = New System.Drawing.Point(445, 64)
        Me.VScrollBar2.Name = "VScrollBar2"
        Me.VScrollBar2.Size = New System.Drawing.Size(22, 284)
        Me.VScrollBar2.TabIndex = 5
        '
        'PanelData
        '
        Me.PanelData.BackColor = System.Drawing.Color.White
        Me.PanelData.Controls.Add(Me.PictureBox2)
        Me.PanelData.Controls.Add(Me.VScrollBar2)
        Me.PanelData.Controls.Add(Me.Label3)
        Me.PanelData.Controls.Add(Me.Label2)
        Me.PanelData.Controls.Add(Me.TitleBox2)
        Me.PanelData.Controls.Add(Me.TitleBox1)
        Me.PanelData.Controls.Add(Me.VScrollBar1)
        Me.PanelData.Controls.Add(Me.PictureBox1)
        Me.PanelData.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PanelData.Location = New System.Drawing.Point(180, 101)
        Me.PanelData.Name = "PanelData"
        Me.PanelData.Size = New System.Drawing.Size(483, 362)
        Me.PanelData.TabIndex = 2
        Me.PanelData.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(253, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Label3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Label2"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'ComboPanel
        '
        Me.ComboPanel.Controls.Add(Me.ComboBox1)
        Me.ComboPanel.Location = New System.Drawing.Point(530, 69)
        Me.ComboPanel.Name = "ComboPanel"
        Me.ComboPanel.Size = New System.Drawing.Size(209, 26)
        Me.ComboPanel.TabIndex = 7
        Me.ComboPanel.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(0, 3)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(203, 20)
        Me.ComboBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(655, 642)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Label1"
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Snow
        Me.ClientSize = New System.Drawing.Size(910, 914)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelTable)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.SelMonthPanel)
        Me.Controls.Add(Me.PanelTitle)
        Me.Controls.Add(Me.PanelData)
        Me.Controls.Add(Me.PanelButtons)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.ComboPanel)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FormMain"
        Me.Text = "家計簿"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.PanelButtons.ResumeLayout(False)
        Me.PanelTitle.ResumeLayout(False)
        Me.SelMonthPanel.ResumeLayout(False)
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TitleBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TitleBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelData.ResumeLayout(False)
        Me.PanelData.PerformLayout()
        Me.ComboPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
