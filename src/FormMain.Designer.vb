<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileNewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileOpenMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FileCloseMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileSaveMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileSaveAsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileSaveAsCSVMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FileSetPrintConditionMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilePrintTableMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilePrintItemMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilePrintBankMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilePrintCardMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FileExitMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewAccountMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewBankMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewCardMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewSettlementMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewAssetsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewCashMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewTotalSettleMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolsSearchMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolsOrderingMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsOrderingDateMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsOrderingNumberMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsOrderingRenumberMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpShowMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpVersionMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelButtons As System.Windows.Forms.Panel
    Friend WithEvents ButtonPrint As System.Windows.Forms.Button
    Friend WithEvents ButtonCSV As System.Windows.Forms.Button
    Friend WithEvents ButtonOpen As System.Windows.Forms.Button
    Friend WithEvents ButtonAccount As System.Windows.Forms.Button
    Friend WithEvents ButtonSettleTotal As System.Windows.Forms.Button
    Friend WithEvents ButtonCash As System.Windows.Forms.Button
    Friend WithEvents ButtonAssets As System.Windows.Forms.Button
    Friend WithEvents ButtonSettle As System.Windows.Forms.Button
    Friend WithEvents ButtonCard As System.Windows.Forms.Button
    Friend WithEvents ButtonBank As System.Windows.Forms.Button
    Friend WithEvents ButtonCarryYear As System.Windows.Forms.Button
    Friend WithEvents ButtonCarryMonth As System.Windows.Forms.Button
    Friend WithEvents ButtonExit As System.Windows.Forms.Button
    Friend WithEvents PanelTitle As System.Windows.Forms.Panel
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents LabelTable As System.Windows.Forms.Label
    Friend WithEvents SelMonthPanel As System.Windows.Forms.Panel
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ToolsCalenderMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsCalenderWesternMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsCalenderJapaneseMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents TitleBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TitleBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents VScrollBar2 As System.Windows.Forms.VScrollBar
    Friend WithEvents PanelData As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Timer0 As System.Windows.Forms.Timer
    Friend WithEvents ButtonRedraw As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape3 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents ComboPanel As System.Windows.Forms.Panel
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolsUndoMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupBudgetMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupBankMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupCardMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CarryMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CarryToNextMonthMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CarryToNextYearMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonAssetsTotal As System.Windows.Forms.Button
    Friend WithEvents ViewTotalAssetsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupItemMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents View1menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents View2Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents View3Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents View4Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents View5Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents View6Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents View7Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents View8Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents View9Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents View10Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents View11Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents View12Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileRedrawMenu As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ButtonItems As System.Windows.Forms.Button

    Friend WithEvents ButtonCredit As System.Windows.Forms.Button

    Friend WithEvents ButtonDeposit As System.Windows.Forms.Button

    Friend WithEvents ButtonBudget As System.Windows.Forms.Button
    Friend WithEvents LineShape4 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents ToolsCalenderSetupMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsPrintDataMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolViewDataMenu As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ButtonDailyTable As System.Windows.Forms.Button

    Friend WithEvents ViewDailyTableMenu As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents SetupVATMenu As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ViewTableBudgetMenu As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ButtonBudgetTable As System.Windows.Forms.Button

    Friend WithEvents ViewTableDifferMenu As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ButtonDifferTable As System.Windows.Forms.Button
End Class
