''' <summary>
''' Keeps the state of an account book split into twelve monthly files in module-level fields that
''' the forms and routines read and write directly: the code, bank, card, item and entry tables with
''' their row counts, plus the display and print layout and the settings. The helpers find rows by
''' ID or name with linear scans, format dates in a Western or era-based calendar, and sort tables
''' by ID. GetAllCodes, GetAllBanks and GetAllCards read every monthly file through ReadMonthlyFile,
''' which loads the current tables. They merge the rows into TotalCodes, TotalBanks and TotalCards,
''' with one slot per month, and finish with RestoreBook, so a SaveBook snapshot of the open month
''' has to be taken before they run. ReadIniFile and WriteIniFile move the settings to and from the
''' file IniFileName through the KERNEL32 profile-string functions.
''' </summary>
Module CommonModule
    ''' <summary>
    ''' Both mouse values are read once, when the module's fields are initialised, and are not
    ''' refreshed afterwards.
    ''' </summary>
    Public MouseWheelExists As Boolean = My.Computer.Mouse.WheelExists
    Public Wheel As Integer = My.Computer.Mouse.WheelScrollLines

    'DLL to access the inifile
    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias _
        "WritePrivateProfileStringA" ( _
        ByVal lpAppName As String, _
        ByVal lpKeyName As String, _
        ByVal lpString As String, _
        ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' The "A" entry points pass strings as ANSI text. lpReturnedString must be a buffer already
    ''' holding nSize characters, which the call overwrites in place, and the return value is the
    ''' number of characters it copied, which ReadIniValue uses to cut the buffer.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias _
        "GetPrivateProfileStringA" ( _
        ByVal lpAppName As String, _
        ByVal lpKeyName As String, _
        ByVal lpDefault As String, _
        ByVal lpReturnedString As String, _
        ByVal nSize As Integer, _
        ByVal lpFileName As String) As Integer

    'file data handling
    Public Structure BankType
        ''' <summary>
        ''' ID is the key that GetBankTable, SortBank and the yearly merge in GetAllBanks match on;
        ''' Name is what GetBankName returns for it.
        ''' </summary>
        Public ID As Integer
        Public Name As String
        Public InitialAccount As Long
        Public CurrentAccount As Long
    End Structure

    ''' <summary>
    ''' One bank merged over the year by GetAllBanks. Each array is indexed by month minus one, 0 to
    ''' 11. Defined(m) records whether month m + 1 had the bank at all, because the amounts of a
    ''' month without it simply stay 0.
    ''' </summary>
    Public Structure BankGroupType
        Public ID As Integer
        Public Name As String
        Public InitialAccount As Long()
        Public CurrentAccount As Long()
        Public Defined As Boolean()
    End Structure

    ''' <summary>
    ''' Bank holds a bank ID, which GetAllCards copies into CardGroupType.Bank from the month in
    ''' which the card is first seen.
    ''' </summary>
    Public Structure CardType
        Public ID As Integer
        Public Name As String
        Public Bank As Integer
        Public InitialResidue As Long
        Public CurrentResidue As Long
    End Structure

    ''' <summary>
    ''' One card merged over the year by GetAllCards, with the same month-minus-one indexing and
    ''' Defined flags as BankGroupType.
    ''' </summary>
    Public Structure CardGroupType
        Public ID As Integer
        Public Name As String
        Public Bank As Integer
        Public InitialResidue As Long()
        Public CurrentResidue As Long()
        Public Defined As Boolean()
    End Structure

    ''' <summary>
    ''' SortCode puts every row whose Group equals IncomeGroup first and treats any other Group
    ''' value as payment; GetCodeGroup returns this field, or 0 for an unknown ID.
    ''' </summary>
    Public Structure CodeType
        Public ID As Integer
        Public Name As String
        Public Group As Integer
        Public Budget As Long
        Public Account As Long
    End Structure

    ''' <summary>
    ''' Filled by GetAllCodes, which matches codes across months by Name, not ID, so a merged code
    ''' keeps the ID from the first month that has it and the Group from the last month that has it.
    ''' </summary>
    Public Structure CodeGroupType
        Public ID As Integer
        Public Name As String
        Public Group As Integer
        Public Budget As Long()
        Public Account As Long()
        Public Defined As Boolean()
    End Structure

    Public Structure CodeGroup
        Public Code As Integer
        Public Group As Integer
    End Structure

    ''' <summary>
    ''' AddNewItem treats Name, LinkID and LinkGroup together as the key, so one name may be
    ''' registered several times with different links.
    ''' </summary>
    Public Structure ItemType
        Public Name As String
        Public LinkID As Integer
        Public LinkGroup As Integer
    End Structure

    ''' <summary>
    ''' No identifies an entry independently of its array position; GetDataRow finds the row holding
    ''' a given No and GetMaxNo returns the largest No in use.
    ''' </summary>
    Public Structure DataType
        Public No As Integer
        Public Day As Integer
        Public Code1 As Integer
        Public Group1 As Integer
        Public Item As String
        Public Code2 As Integer
        Public Group2 As Integer
        Public Account As Long
        Public Comment As String
    End Structure

    Public Structure EditCode
        Public oldName As String
        Public oldID As Integer
        Public newName As String
        Public newID As Integer
        Public newGroup As Integer
        Public newValue As Long
    End Structure

    'One moth table will be saved and restored when it's needed
    Public MajorVersion As Integer
    Public MinorVersion As Integer
    Public EditionNo As Integer
    Public RevisionNo As Integer
    Public CurrentYear As Integer
    Public CurrentMonth As Integer
    Public CurrentDay As Integer
    ''' <summary>
    ''' The month in use, 1 to 12. SaveBook and RestoreBook keep it, and SetDefault indexes the
    ''' monthly arrays with ToMonth - 1, so it must be in range before SetDefault(True) runs.
    ''' </summary>
    Public ToYear As Integer
    Public ToMonth As Integer
    Public ToDay As Integer
    ''' <summary>
    ''' CatalogFolder and CatalogFileName are kept across runs by ReadIniFile and WriteIniFile in
    ''' the File section.
    ''' </summary>
    Public CatalogFileName As String
    Public CatalogFolder As String
    Public CreateBook As String
    ''' <summary>
    ''' DateStrings only compares this with CalenderWestern; any other value, CalenderJapanese
    ''' included, selects the era form.
    ''' </summary>
    Public CalenderType As String
    Public DataVersion As Integer
    Public InputMonthData() As String
    Public CreateDate As String
    Public UpdateDate As String
    ''' <summary>
    ''' Each count is the number of valid rows in the matching table (Code, Bank, Card, Item, Data).
    ''' Every lookup and merge loops from 0 to the count minus one, so elements past the count are
    ''' ignored even when the array is larger.
    ''' </summary>
    Public CodeCounts As Integer
    Public BankCounts As Integer
    Public CardCounts As Integer
    Public ItemCounts As Integer
    Public DataCounts As Integer
    Public InitialCash As Long
    ''' <summary>
    ''' These arrays are replaced whole by SetDefault, the sort routines and RestoreBook, so a row
    ''' index held across those calls may point at a different row afterwards.
    ''' </summary>
    Public Code() As CodeType
    Public Bank() As BankType
    Public Card() As CardType
    Public Item() As ItemType
    Public Data() As DataType
    ''' <summary>
    ''' Year-wide tables built by GetAllCodes, GetAllBanks and GetAllCards. Their row counts are
    ''' MaxCodeCounts, MaxBankCounts and MaxCardCounts, and TotalCodes keeps one allocated spare
    ''' element past its count.
    ''' </summary>
    Public TotalCodes() As CodeGroupType
    Public TotalBanks() As BankGroupType
    Public TotalCards() As CardGroupType
    ''' <summary>
    ''' GetAllBanks and GetAllCards set their maximum to -1 when a month fails to read during their
    ''' merge pass, and GetMaxID loops to these counts.
    ''' </summary>
    Public MaxCodeCounts As Integer
    Public MaxBankCounts As Integer
    Public MaxCardCounts As Integer
    Public DataNo As Integer
    Public TotalData As Integer
    Public MaxNo As Integer
    Public ReNewTable() As EditCode
    Public tCodeCounts As Integer
    Public tBankCounts As Integer
    Public tCardCounts As Integer
    Public tItemCounts As Integer
    Public tDataCounts As Integer
    Public tCode() As CodeType
    Public tBank() As BankType
    Public tCard() As CardType
    Public tItem() As ItemType
    Public tData() As DataType
    Public TransCash As Integer

    'Initialize Setting
    Public Const clCash = 1
    ''' <summary>
    ''' These group numbers, clCash 1 through clAssets 5, are what GetGroupCodeName switches on:
    ''' cash has a fixed name, items are looked up in Code, banks in Bank and cards in Card.
    ''' </summary>
    Public Const clItem = 2
    Public Const clBank = 3
    Public Const clCard = 4
    Public Const clAssets = 5
    ''' <summary>
    ''' These are variable copies initialised from the constants; assigning to one does not change
    ''' the constant that GetGroupCodeName compares against.
    ''' </summary>
    Public grpCash As Integer = clCash
    Public grpItem As Integer = clItem
    Public grpBank As Integer = clBank
    Public grpCard As Integer = clCard
    Public grpAssets As Integer = clAssets
    ''' <summary>
    ''' Values of CodeType.Group: SetDefault gives its first three codes IncomeGroup and the other
    ''' nineteen PaymentGroup.
    ''' </summary>
    Public Const IncomeGroup = 1
    Public Const PaymentGroup = 2

    'From screen table setting 
    Public MyDir As String
    Public ScreenWidth As Integer
    Public ScreenHeight As Integer
    Public CharsInLine As Integer
    Public HelpFileName As String
    ''' <summary>
    ''' Path handed to the profile-string calls by ReadIniValue and WriteIniValue; every setting is
    ''' read from and written to this one file.
    ''' </summary>
    Public IniFileName As String
    Public SubOrders As Integer
    Public FontWidth As Integer
    Public PanelDataHeight As Integer
    Public PanelDataWidth As Integer
    ''' <summary>
    ''' Pixel height of one sheet row; SetBackColor puts row n at y = LineHeight * n.
    ''' </summary>
    Public LineHeight As Integer
    Public LinesInPage As Integer

    'From sheet screen
    Public aCols As Integer
    Public apCols As Integer
    Public bCols As Integer
    Public bpCols As Integer
    Public cCols As Integer
    Public cpCols As Integer
    Public csCols As Integer
    Public cspCols As Integer
    Public stCols As Integer
    Public yCols As Integer
    Public ysCols As Integer
    Public dCols As Integer
    Public ddCols As Integer
    Public ypCols As Integer
    Public yspCols As Integer
    Public aChars, bChars, cChars As Double
    Public csChars, stChars, yChars As Double
    Public ysChars, ypChars, yspChars As Double
    Public apChars, bpChars, cpChars As Integer
    Public cspChars As Integer
    Public dChars, ddChars As Integer
    Public SettleFontSize As Single
    Public AssetsFontSize As Single
    Public g1 As System.Drawing.Graphics
    Public g2 As System.Drawing.Graphics
    Public g3 As System.Drawing.Graphics
    Public g4 As System.Drawing.Graphics

    'Displaying status
    Public DispStatus As String
    ''' <summary>
    ''' RestoreBook sets DataValid to True after it puts a snapshot back.
    ''' </summary>
    Public DataValid As Boolean
    Public DispReady As Boolean
    Public Cols As Integer
    Public ColPos() As Integer
    Public DivLine1 As Integer
    Public DivLine2 As Integer
    ''' <summary>
    ''' First visible row of each sheet. SaveBook and RestoreBook keep these together with the combo
    ''' selections, so the view comes back at the same place as the data.
    ''' </summary>
    Public AccountTop As Integer
    Public BankTop As Integer
    Public CardTop As Integer
    Public CashTop As Integer
    Public DataTop As Integer
    Public AccountTopPos As Integer
    Public BankTopPos As Integer
    Public CardTopPos As Integer
    Public CashTopPos As Integer
    Public DataTopPos As Integer
    Public SettleInTop As Integer
    Public SettlePayTop As Integer
    Public AssetTop As Integer
    Public DebtTop As Integer
    Public TotalSettleTop As Integer
    Public TotalAssetsTop As Integer
    Public TotalBudgetTop As Integer
    Public TotalDifferTop As Integer
    Public SettleInTopPos As Integer
    Public SettlePayTopPos As Integer
    Public AssetTopPos As Integer
    Public DebtTopPos As Integer
    Public TotalSettleTopPos As Integer
    Public TotalAssetsTopPos As Integer
    Public TotalBudgetTopPos As Integer
    Public TableDifferTopPos As Integer
    Public AccountCombo As Integer
    Public BankCombo As Integer
    Public CardCombo As Integer
    Public CashCombo As Integer
    Public DispCode As Integer
    Public BookLines As Integer
    Public NoteLines As Integer
    Public CardLines As Integer
    Public CashLines As Integer
    Public MaxTableLines As Integer = 999
    Public MaxInteger As Integer = Integer.MaxValue
    Public BookTable() As TableType
    Public NoteTable() As TableType
    Public CardTable() As TableType
    Public CashTable() As TableType
    Public DispLines As Integer
    Public DispIndex() As Integer
    Public SelectedData As Integer
    Public ScrollBottomHeight As Integer

    'From settle sheet
    Public IncomeData() As AssetType
    Public PaymentData() As AssetType
    Public InBudgetTotal As Long
    Public PayBudgetTotal As Long
    Public InComeTotal As Long
    Public PaymentTotal As Long
    Public IncomeCounts As Integer
    Public PaymentCounts As Integer

    'From assets sheet
    Public AssetData() As AssetType
    Public DebtData() As AssetType
    Public AssetTotal As Long
    Public DebtTotal As Long
    Public AssetInitial As Long
    Public DebtInitial As Long
    Public YearSettleTotals() As YearType
    Public YearAssetsTotals() As YearType
    Public TotalSettleLines As Integer
    Public TotalAssetsLines As Integer
    Public YearBudgetTotals() As BudgetType
    Public TotalBudgetLines As Integer

    'Variables for printing
    Public PrtFont As System.Drawing.Font
    Public PrtFontSize As Double
    ''' <summary>
    ''' Margins in hundredths of an inch, the unit SetMargins converts millimetres into and the unit
    ''' ReadIniFile and WriteIniFile store.
    ''' </summary>
    Public LeftMargin As Short
    Public RightMargin As Short
    Public TopMargin As Short
    Public BottomMargin As Short
    Public PaperWidth As Short
    Public PaperHeight As Short
    Public PrintWidth As Short
    Public PrintHeight As Short
    ''' <summary>
    ''' The ini routines store each Boolean print setting as the text True or False.
    ''' </summary>
    Public PrtLandscape As Boolean

    ''' <summary>
    ''' Except for BudgetDirection, each of these flags is written by WriteIniFile and read back by
    ''' ReadIniFile.
    ''' </summary>
    Public AccountDirection As Boolean
    Public DepositDirection As Boolean
    Public CreditDirection As Boolean
    Public CashDirection As Boolean
    Public TableDirection As Boolean
    Public SettleDirection As Boolean
    Public AssetDirection As Boolean
    Public TotalSDirection As Boolean
    Public TotalADirection As Boolean
    Public TotalBDirection As Boolean
    Public BudgetDirection As Boolean
    Public TotalDDirection As Boolean
    Public PrinterName As String
    Public PrintPages As Integer
    Public PageNumber As Integer
    Public PrintLineHeight As Integer
    Public PrintLines As Integer
    Public PrintCol As Integer
    Public PrintDataNo As Integer
    Public PrintTop As Integer
    Public PrintPos() As Integer
    Public PrintCols As Integer
    Public PrintChars As Integer
    Public PrintRows As Integer
    Public PrintSize() As Double
    Public PrintTitle() As String
    Public TableClass As String
    Public SkipNoData As Boolean
    Public ChangePage As Boolean
    Public AddCurrentDate As Boolean
    Public PrintItemsCounts As Integer
    Public TotalItemsLines As Integer

    Public Structure AssetType
        Public ID As Integer
        Public Code As String
        Public Budget As Long
        Public Account As Long
        Public Residu As Long
    End Structure

    Public Structure BudgetType
        Public Name As String
        Public Type As Integer
        Public Budget As Long()
    End Structure

    ''' <summary>
    ''' Result of YearNote. Name is the era whose start is the latest one not after the given year,
    ''' and Year counts years within it from 1. An empty Name means no era matched.
    ''' </summary>
    Public Structure JpnType
        Public Name As String
        Public Year As Integer
    End Structure

    Public Structure YearType
        Public ID As Integer
        Public Name As String
        Public Type As Integer
        Public Month As Long()
        Public Total As Long
    End Structure

    Public Structure TableType
        Public Index As Integer
        Public No As Integer
        Public Day As Integer
        Public Item As String
        Public Account As Long
        Public Code As Integer
        Public Group As Integer
        Public InOut As Integer
        Public PayCode As Integer
        Public PayGrp As Integer
        Public Residual As Long
        Public Comment As String
        Public Display As Integer
    End Structure

    Public Structure ColorRGB
        Public Red As Integer
        Public Green As Integer
        Public Blue As Integer
    End Structure

    Public TableName As String
    Public ItemsCount As Integer
    Public DataCount As Integer
    Public PrintRow As Integer

    Public PrintItemsTables() As PrintCodeTable

    Public Structure PrintCodeTable
        Public Counts As Integer
        Public Code As String
        Public Group As Integer
        Public Budget As Long
        Public InTotals As Long
        Public OutTotals As Long
        Public Day() As Integer
        Public Item() As String
        Public Account() As Long
        Public InOut() As Integer
        Public PayCode() As Integer
        Public PayGrp() As Integer
        Public Residual() As Long
        Public Comment() As String
    End Structure

    Public tColPos(8) As Integer
    Public tColSize(8) As Double
    Public tCols As Integer
    Public tChars As Integer

    ''' <summary>
    ''' These sheet names are both shown text and keys: SetBackColor compares DispStatus with them,
    ''' and GetMaxID compares its TypeCode with them, so changing the text changes what those
    ''' comparisons match.
    ''' </summary>
    Public Account As String = "出納帳"
    Public Deposit As String = "口座帳"
    Public Credit As String = "カード帳"
    Public Cash As String = "現金帳"
    Public DataTable As String = "日計表"
    Public Settlement As String = "決算表"
    Public Assets As String = "資産表"
    Public TotalSettle As String = "年次集計表"
    Public TotalAssets As String = "年次資産表"
    Public TableIncome As String = "収入の部"
    Public TablePayment As String = "支出の部"
    Public TableAsset As String = "資産の部"
    Public TableDebt As String = "負債の部"
    Public TotalBudgets As String = "年間予算表"
    Public TotalDiffer As String = "年間予実表"
    Public DocumentType As String

    Public DocumentDisplay As String = "Display"
    Public DocumentCodeTable As String = "CodeTable"
    Public DocumentBankTable As String = "BankTable"
    Public DocumentCardTable As String = "CardTable"
    Public DocumentDataTable As String = "DataTable"

    Public CalenderWestern As String = "Western"
    Public CalenderJapanese As String = "Japanese"
    ''' <summary>
    ''' DateStrings overwrites this on every call in era mode, so it holds the era found by the most
    ''' recent call.
    ''' </summary>
    Public JpnCalender As JpnType

    Public GraphType As String
    Public GraphCode As String = "科目別"
    Public GraphBank As String = "口座別"
    Public GraphCard As String = "カード別"
    Public PieChart As String = "Pie"
    Public BarGraph As String = "Bar"
    Public GraphName As String
    ''' <summary>
    ''' Seven day names indexed by the .NET DayOfWeek value, where Sunday is 0 and Saturday 6, which
    ''' is how DayName reads them.
    ''' </summary>
    Public DayOfWeek(6) As String
    Public Rup As String = "切上げ"
    Public Round As String = "四捨五入"
    Public Rdown As String = "切捨て"
    Public TaxRate As Double
    Public CalcTax As String
    Public CalcRound As String

    Public ShowData As String = "Data"
    Public ShowSearch As String = "Search"
    Public ShowEntry As String = "Entry"
    Public ShowEdit As String = "Edit"
    Public ShowPosition As Integer
    Public ShowTop As Integer
    Public ShowLeft As Integer
    Public ShowCommand As String

    'From Dialog 
    Public DialogLeft As Integer
    Public DialogTop As Integer
    Public DialogWidth As Integer
    Public DialogHeight As Integer

    'From commands and Dialog
    Public CommonText As String
    Public CommonInt As Integer
    Public CommonData As Double

    Public PaymentType As String

    Public EntryText As String
    Public EntryGroup As Integer
    Public EntryData As Double
    Public NewTable As TableType
    Public NewData As DataType

    'Undo functon
    Public UndoCounts As Integer
    Public Const UndoMax = 20
    Public UndoData() As DataType
    Public UndoRow() As Integer

    'For each data
    Public FirstPrintNumber As Integer
    Public LastPrintNumber As Integer
    Public FirstPrintDate As Integer
    Public LastPrintDate As Integer
    Public PrintCodeID As Integer
    Public PrintCodeGroup As Integer
    Public PrintItemName As String
    Public PrintCounts As Integer

    'For guraph
    Public GraphItems() As String
    Public Selected() As Integer
    Public SelectedCounts As Integer
    Public GraphItemsCounts As Integer
    Public GraphColors() As Drawing.Color
    Public Pallete() As Drawing.Color
    Public Palletes As Integer
    Public GraphPictureBoxWidth As Integer
    Public GraphPictureBoxHeight As Integer
    Public GraphxGap As Integer
    Public GraphyGap As Integer
    Public GraphLineHeight As Integer
    Public GraphCaptionLines As Integer

    'For search
    Public SearchStartDay As Integer
    Public SearchStopDay As Integer
    Public SearchCode As Integer
    Public SearchGroup As Integer
    Public SearchItem As String
    Public SearchMinAccount As Integer
    Public SearchMaxAccount As Integer
    Public SearchPosition As Integer

    'For saving book
    Public SaveCatalogFileName As String
    Public SaveCatalogFolder As String
    Public SaveCreateDate As String
    Public SaveMonth As Integer

    ''' <summary>
    ''' Snapshot fields that SaveBook fills and RestoreBook reads back. There is only one snapshot,
    ''' so a second SaveBook before RestoreBook replaces the first.
    ''' </summary>
    Public SaveCodeCounts As Integer
    Public SaveBankCounts As Integer
    Public SaveCardCounts As Integer
    Public SaveItemCounts As Integer
    Public SaveDataCounts As Integer
    Public SaveIncomeCounts As Integer
    Public SavePaymentCounts As Integer

    ''' <summary>
    ''' Filled with Clone only when the matching count is above zero. After an empty table these may
    ''' still hold rows from an older snapshot, which the saved count of 0 hides.
    ''' </summary>
    Public SaveCode() As CodeType
    Public SaveBank() As BankType
    Public SaveCard() As CardType
    Public SaveItem() As ItemType
    Public SaveData() As DataType
    Public ComboVisible As Boolean
    Public SaveInitialCash As Long

    Public SaveAccountCombo As Integer
    Public SaveBankCombo As Integer
    Public SaveCardCombo As Integer
    Public SaveCashCombo As Integer
    Public SaveAccountTop As Integer
    Public SaveBankTop As Integer
    Public SaveCardTop As Integer
    Public SaveCashTop As Integer
    Public SaveDataTop As Integer

    ''' <summary>
    ''' Monthly file names as they were at SaveBook time, restored into DataFileName by RestoreBook.
    ''' </summary>
    Public SaveDataFileName(11) As String

    '各シートの列位置を設定
    Public aColSize(10) As Double
    Public apColSize(10) As Double
    Public bColSize(10) As Double
    Public bpColSize(10) As Double
    Public cColSize(10) As Double
    Public cpColSize(10) As Double
    Public csColSize(10) As Double
    Public cspColSize(10) As Double
    Public stColSize(3) As Double
    Public stpColSize(3) As Double
    Public yColSize(14) As Double
    Public ypColSize(14) As Double
    Public ysColSize(13) As Double
    Public yspColSize(13) As Double
    Public dColSize(7) As Double
    Public ddColSize(8) As Double

    ''' <summary>
    ''' Pixel x positions of the column borders for each sheet. Each has one more element than the
    ''' sheet's column sizes, and SetBackColor reads both entry Col and entry Col + 1.
    ''' </summary>
    Public aColPos(11) As Integer
    Public bColPos(11) As Integer
    Public cColPos(11) As Integer
    Public csColPos(10) As Integer
    Public yColPos(15) As Integer
    Public ysColPos(14) As Integer

    Public aColTitle(10) As String
    Public apColTitle(10) As String
    Public bColTitle(10) As String
    Public cColTitle(10) As String
    Public csColTitle(10) As String
    Public cspColTitle(10) As String
    Public yColTitle(14) As String
    Public ysColTitle(13) As String

    Public atColTitle(7) As String
    Public btColTitle(7) As String
    Public ctColTitle(7) As String

    Public stColPos(4) As Integer
    Public dColPos(8) As Integer
    Public ddColPos(9) As Integer

    Public dColTitle(8) As String
    Public inColTitle(4) As String
    Public outColTitle(4) As String
    Public stColTitle(4) As String
    Public dbColTitle(4) As String

    Public bgColSize(4) As Double
    Public bgColPos(5) As Integer
    Public bgColTitle(4) As String
    Public bgCols As Integer = 5
    Public bgRows As Integer = 10

    Public bkColSize(4) As Double
    Public bkColPos(5) As Integer
    Public bkColTitle(4) As String
    Public bkCols As Integer = 5
    Public bkRows As Integer = 10

    Public cdColSize(5) As Double
    Public cdColPos(6) As Integer
    Public cdColTitle(5) As String
    Public cdCols As Integer = 6
    Public cdRows As Integer = 10

    Public dtColSize(4) As Double
    Public dtColPos(5) As Integer
    Public dtColTitle(4) As String
    Public dtCols As Integer = 5

    ''' <summary>
    ''' The font object is built once, when the module initialises, from the same name and size as
    ''' the two fields below; assigning to myFontName or myFontSize later does not rebuild it.
    ''' </summary>
    Public myFont As New System.Drawing.Font("ＭＳ 明朝", 10.5)
    Public myFontName As String = "ＭＳ 明朝"
    Public myFontSize As Single = 10.5


    ''' <summary>
    ''' Each sheet has a pair of colours, a light body colour and a slightly stronger title colour.
    ''' </summary>
    Public AccountColor As Color = Color.FromArgb(255, 255, 250)
    Public AccountTitleColor As Color = Color.FromArgb(255, 255, 210)
    Public BankColor As Color = Color.FromArgb(255, 250, 255)
    Public BankTitleColor As Color = Color.FromArgb(254, 210, 255)
    Public CardColor As Color = Color.FromArgb(250, 255, 255)
    Public CardTitleColor As Color = Color.FromArgb(210, 255, 255)

    Public CashColor As Color = Color.FromArgb(255, 251, 244)
    Public CashTitleColor As Color = Color.FromArgb(253, 240, 217)
    Public DataColor As Color = Color.FromArgb(255, 255, 255)
    Public DataTitleColor As Color = Color.FromArgb(245, 245, 245)
    Public IncomeColor As Color = Color.FromArgb(230, 255, 235)
    Public IncomeTitleColor As Color = Color.FromArgb(202, 251, 199)
    Public PaymentColor As Color = Color.FromArgb(230, 253, 255)
    Public PaymentTitleColor As Color = Color.FromArgb(200, 248, 253)
    Public AssetsColor As Color = Color.FromArgb(242, 235, 255)
    Public AssetsTitleColor As Color = Color.FromArgb(224, 208, 255)
    Public DebtColor As Color = Color.FromArgb(252, 236, 255)
    Public DebtTitleColor As Color = Color.FromArgb(247, 207, 255)
    Public TotalColor = Color.White
    Public TotalTitlecolor = Color.FromArgb(235, 235, 235)

    ''' <summary>
    ''' Twelve monthly file names with index = month - 1. The yearly merges and CheckUsedCodes pass
    ''' month FileNo + 1 together with DataFileName(FileNo).
    ''' </summary>
    Public DataFileName(11) As String

    ''' <summary>
    ''' Parallel era tables for YearNote: era i starts in Western year YearBegin(i). Only the first
    ''' YearCounts entries are used, and ReadIniFile sizes both arrays to that count.
    ''' </summary>
    Public YearName() As String
    Public YearCounts As Integer
    Public YearBegin() As Integer

    ''' <summary>
    ''' Estimates a text width as 1.5 pixels per point per character. For example, 4 characters at
    ''' 10.5 points give CInt(10.5 * 15 / 10 * 4) = 63.
    ''' </summary>
    Function PixelCount(ByVal fnt As Double, ByVal cnt As Double) As Integer
        PixelCount = CInt(fnt * 15 / 10 * cnt)
    End Function

    ''' <summary>
    ''' Returns the text before the first cd; InStr is 1-based, so pos - 1 is the number of
    ''' characters before the match. GetBefore("12.5", ".") gives "12". Without cd the whole string
    ''' comes back, and "" gives "".
    ''' </summary>
    Function GetBefore(ByVal str As String, ByVal cd As Char) As String
        Dim pos As Integer
        If str <> "" Then
            pos = InStr(str, cd)
            If pos > 0 Then
                GetBefore = Left(str, pos - 1)
            Else
                GetBefore = str
            End If
        Else
            GetBefore = ""
        End If
    End Function

    ''' <summary>
    ''' Returns the text after the first cd: GetFollow("1.234E+003", "E") gives "+003". Unlike
    ''' GetBefore, a string without cd gives "" rather than the whole string.
    ''' </summary>
    Function GetFollow(ByVal str As String, ByVal cd As Char) As String
        Dim pos As Integer
        If str <> "" Then
            pos = InStr(str, cd)
            If pos > 0 Then
                GetFollow = Right(str, Len(str) - pos)
            Else
                GetFollow = ""
            End If
        Else
            GetFollow = ""
        End If
    End Function

    ''' <summary>
    ''' "C:\a\b.txt" gives "C:\a"; a "/" in the name (Mono's file dialogs) counts as "\". A name
    ''' without either is returned whole as the folder.
    ''' </summary>
    Function GetFolderName(ByVal fName As String) As String
        GetFolderName = GetBeforeLast(Replace(fName, "/", "\"), CChar("\"))
    End Function

    ''' <summary>
    ''' "C:\a\b.txt" gives "b.txt", and so does "/a/b.txt". A name without "\" or "/" gives "".
    ''' </summary>
    Function GetFileName(ByVal fName As String) As String
        GetFileName = GetFollowLast(Replace(fName, "/", "\"), CChar("\"))
    End Function

    ''' <summary>
    ''' Same as GetBefore, except that InStrRev finds the last cd: "a\b\c" split at "\" gives "a\b".
    ''' A string without cd comes back whole.
    ''' </summary>
    Function GetBeforeLast(ByVal str As String, ByVal cd As Char) As String
        Dim pos As Integer
        If str <> "" Then
            pos = InStrRev(str, cd)
            If pos > 0 Then
                GetBeforeLast = Left(str, pos - 1)
            Else
                GetBeforeLast = str
            End If
        Else
            GetBeforeLast = ""
        End If
    End Function

    ''' <summary>
    ''' Same as GetFollow, except that it splits at the last cd: "a\b\c" gives "c". A string without
    ''' cd, or an empty string, gives "".
    ''' </summary>
    Function GetFollowLast(ByVal str As String, ByVal cd As Char) As String
        Dim pos As Integer
        If str <> "" Then
            pos = InStrRev(str, cd)
            If pos > 0 Then
                GetFollowLast = Right(str, Len(str) - pos)
            Else
                GetFollowLast = ""
            End If
        Else
            GetFollowLast = ""
        End If
    End Function

    ''' <summary>
    ''' Picks the era with the latest YearBegin that is not after yy and counts yy's year within it
    ''' from 1. With begins of 1989 and 2019, yy = 2024 picks the 2019 entry and gives Year 2024 -
    ''' 2019 + 1 = 6. The entries may be in any order.
    ''' </summary>
    Function YearNote(ByVal yy As Integer) As JpnType
        Dim LastBegin As Integer = 0
        Dim No
        Dim FoundFlag
        YearNote.Name = ""
        YearNote.Year = 0
        FoundFlag = False
        If yy > 0 Then
            ' Because LastBegin starts at 0 and the test is strictly greater, a begin of 0 or less
            ' is never chosen, and of two entries with the same begin the earlier one keeps the
            ' name.
            For No = 0 To YearCounts - 1
                If yy >= YearBegin(No) Then
                    If YearBegin(No) > LastBegin Then
                        YearNote.Name = YearName(No)
                        LastBegin = YearBegin(No)
                        FoundFlag = True
                    End If
                End If
            Next No
            ' For yy of 0 or less, or a year before every era, Name stays "" and Year stays 0.
            If FoundFlag = False Then 'Not found
                YearNote.Name = ""
            Else
                YearNote.Year = yy - LastBegin + 1
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds the year and month with 年 and 月, in the era form when CalenderType is not Western and
    ''' YearNote finds an era, and otherwise in the Western form. A day above 0 adds the day and 日,
    ''' so dd = 0 gives the month only: Western 2024, 5, 0 gives "2024年5月".
    ''' </summary>
    Function DateStrings(ByVal yy As Integer, ByVal mm As Integer, ByVal dd As Integer) As String
        If CalenderType = CalenderWestern Then
            DateStrings = Format(yy) & "年" & Format(mm) & "月"
        Else
            JpnCalender = YearNote(yy)
            If JpnCalender.Name <> "" Then
                DateStrings = JpnCalender.Name & Format(JpnCalender.Year) & "年" & Format(mm) & "月"
            Else
                DateStrings = Format(yy) & "年" & Format(mm) & "月"
            End If
        End If
        If dd > 0 Then
            DateStrings = DateStrings & Format(dd) & "日"
        End If
    End Function

    ''' <summary>
    ''' Looks up the day name for a date. New DateTime throws for an impossible date, such as month
    ''' 13 or 30 February, and the Catch then assigns 0, which becomes the string "0".
    ''' </summary>
    Function DayName(ByVal yy As Integer, ByVal mm As Integer, ByVal dd As Integer) As String
        Dim iDate As Date
        Dim idw As Integer
        Try
            iDate = New DateTime(yy, mm, dd)
            idw = iDate.DayOfWeek
            DayName = DayOfWeek(idw)
        Catch

            DayName = 0
        End Try
    End Function

    ''' <summary>
    ''' Gregorian leap rule: a year divisible by 4 but not by 100, or divisible by 400, has 29 days
    ''' in February, so 2000 and 2024 give 29 and 1900 gives 28. A month outside 1 to 12 matches no
    ''' Case and returns 0.
    ''' </summary>
    Function Days_In_Month(ByVal yy As Integer, ByVal mm As Integer) As Integer
        Select Case mm
            Case 1
                Days_In_Month = 31
            Case 2
                If ((yy Mod 4 = 0) And (yy Mod 100 <> 0)) Or ((yy Mod 4 = 0) And (yy Mod 400 = 0)) Then
                    Days_In_Month = 29
                Else
                    Days_In_Month = 28
                End If
            Case 3
                Days_In_Month = 31
            Case 4
                Days_In_Month = 30
            Case 5
                Days_In_Month = 31
            Case 6
                Days_In_Month = 30
            Case 7
                Days_In_Month = 31
            Case 8
                Days_In_Month = 31
            Case 9
                Days_In_Month = 30
            Case 10
                Days_In_Month = 31
            Case 11
                Days_In_Month = 30
            Case 12
                Days_In_Month = 31
        End Select
    End Function

    ''' <summary>
    ''' Fills one cell of the current sheet with ColorCode. The cell's left edge and width come from
    ''' the column table that DispStatus selects, inset by one pixel so the grid line stays visible,
    ''' and Right and Bottom are the width and height that FillRectangle takes. With LineHeight 20,
    ''' row 3 starts at y 61 and is 19 pixels high. Any other DispStatus leaves all four values 0.
    ''' </summary>
    Sub SetBackColor(ByVal Col As Integer, ByVal Row As Integer, ByVal ColorCode As System.Drawing.Color)
        ' The Graphics from CreateGraphics draws straight onto PictureBox1 and is disposed at the
        ' end, so the fill lasts only until the box is next repainted.
        Dim g As Graphics = FormMain.PictureBox1.CreateGraphics()
        Dim Left, Right As Integer
        Dim adjWidth As Integer = 1
        Dim Topp, Bottom As Integer
        Dim adjHeight As Integer = 1
        Select Case DispStatus
            Case Account
                Left = aColPos(Col) + adjWidth
                Right = aColPos(Col + 1) - aColPos(Col) - adjWidth
                Topp = LineHeight * Row + adjHeight
                Bottom = LineHeight - adjHeight
            Case Deposit
                Left = bColPos(Col) + adjWidth
                Right = bColPos(Col + 1) - bColPos(Col) - adjWidth
                Topp = LineHeight * Row + adjHeight
                Bottom = LineHeight - adjHeight
            Case Credit
                Left = cColPos(Col) + adjWidth
                Right = cColPos(Col + 1) - cColPos(Col) - adjWidth
                Topp = LineHeight * Row + adjHeight
                Bottom = LineHeight - adjHeight
            Case Cash
                Left = csColPos(Col) + adjWidth
                Right = csColPos(Col + 1) - csColPos(Col) - adjWidth
                Topp = LineHeight * Row + adjHeight
                Bottom = LineHeight - adjHeight
        End Select
        Using br As New SolidBrush(ColorCode)
            g.FillRectangle(br, Left, Topp, Right, Bottom)
        End Using
        g.Dispose()
    End Sub

    ''' <summary>
    ''' IDs below 1, and IDs that are not in Code, give "". GetGroupCodeName then replaces that with
    ''' its undefined-code label.
    ''' </summary>
    Function GetCodeName(ByVal ID As Integer) As String
        Dim cRow As Integer
        If ID >= 1 Then
            cRow = GetCodeTable(ID)
            If cRow >= 0 Then
                GetCodeName = Code(cRow).Name
                Exit Function
            End If
        End If
        GetCodeName = ""

    End Function

    ''' <summary>
    ''' Linear search of the first CodeCounts rows that returns the first row with that ID, or -1;
    ''' GetBankTable and GetCardTable do the same for Bank and Card.
    ''' </summary>
    Function GetCodeTable(ByVal ID As Integer) As Integer
        Dim cRow As Integer
        For cRow = 0 To CodeCounts - 1
            If Code(cRow).ID = ID Then
                GetCodeTable = cRow
                Exit Function
            End If
        Next
        GetCodeTable = -1
    End Function

    ''' <summary>
    ''' Works like GetCodeName, but for Bank rows through GetBankTable.
    ''' </summary>
    Function GetBankName(ByVal ID As Integer) As String
        Dim bRow As Integer
        If ID >= 1 Then
            bRow = GetBankTable(ID)
            If bRow >= 0 Then
                GetBankName = Bank(bRow).Name
                Exit Function
            End If
        End If
        GetBankName = ""
    End Function

    Function GetBankTable(ByVal ID As Integer) As Integer
        Dim bRow As Integer
        For bRow = 0 To BankCounts - 1
            If Bank(bRow).ID = ID Then
                GetBankTable = bRow
                Exit Function
            End If
        Next
        GetBankTable = -1
    End Function

    ''' <summary>
    ''' Works like GetCodeName, but for Card rows through GetCardTable.
    ''' </summary>
    Function GetCardName(ByVal ID As Integer) As String
        Dim cRow As Integer
        If ID >= 1 Then
            cRow = GetCardTable(ID)
            If cRow >= 0 Then
                GetCardName = Card(cRow).Name
                Exit Function
            End If
        End If
        GetCardName = ""
    End Function

    Function GetCardTable(ByVal ID As Integer) As Integer
        Dim cRow As Integer
        For cRow = 0 To CardCounts - 1
            If Card(cRow).ID = ID Then
                GetCardTable = cRow
                Exit Function
            End If
        Next
        GetCardTable = -1
    End Function

    ''' <summary>
    ''' Reverse lookup by exact name, where the first matching row wins. The integer ID comes back
    ''' as a Single, with 0 for a name that is not found; the IDs SetDefault gives start at 1.
    ''' </summary>
    Function GetCodeID(ByVal CodeName As String) As Single
        Dim cRow As Integer
        For cRow = 0 To CodeCounts - 1
            If Code(cRow).Name = CodeName Then
                GetCodeID = Code(cRow).ID                '異なる場合　IDは変わらない、
                Exit Function
            End If
        Next
        GetCodeID = 0
    End Function

    ''' <summary>
    ''' Works like GetCodeID, but searches Bank by name.
    ''' </summary>
    Function GetBankID(ByVal BankName As String) As Single
        Dim bRow As Integer
        For bRow = 0 To BankCounts - 1
            If Bank(bRow).Name = BankName Then
                GetBankID = Bank(bRow).ID                '異なる場合　IDは変わらない、
                Exit Function
            End If
        Next
        GetBankID = 0
    End Function

    ''' <summary>
    ''' Works like GetCodeID, but searches Card by name.
    ''' </summary>
    Function GetCardID(ByVal CardName As String) As Single
        Dim cRow As Integer
        For cRow = 0 To CardCounts - 1
            If Card(cRow).Name = CardName Then
                GetCardID = Card(cRow).ID                '異なる場合　IDは変わらない、
                Exit Function
            End If
        Next
        GetCardID = 0
    End Function

    ''' <summary>
    ''' Returns the Group of the first code with that ID, or 0 when none has it, so callers can tell
    ''' an unknown ID from IncomeGroup and PaymentGroup.
    ''' </summary>
    Function GetCodeGroup(ByVal ID As Integer) As Single
        Dim cRow As Integer
        For cRow = 0 To CodeCounts - 1
            If Code(cRow).ID = ID Then
                GetCodeGroup = Code(cRow).Group
                Exit Function
            End If
        Next
        GetCodeGroup = 0
    End Function

    ''' <summary>
    ''' Turns a group and ID pair into display text. Cash has a fixed name, and codes, banks and
    ''' cards use their tables, each with its own undefined label when the ID is missing. An unknown
    ''' group gives "".
    ''' </summary>
    Function GetGroupCodeName(ByVal grp As Integer, ByVal ID As Integer) As String
        If grp = clCash Then
            GetGroupCodeName = "現金"
        ElseIf grp = clItem Then
            GetGroupCodeName = GetCodeName(ID)
            If GetGroupCodeName = "" Then
                GetGroupCodeName = "未定義科目"
            End If
        ElseIf grp = clBank Then
            GetGroupCodeName = GetBankName(ID)
            If GetGroupCodeName = "" Then
                GetGroupCodeName = "未定義口座"
            End If
        ElseIf grp = clCard Then
            GetGroupCodeName = GetCardName(ID)
            If GetGroupCodeName = "" Then
                GetGroupCodeName = "未定義カード"
            End If
        Else
            GetGroupCodeName = ""
        End If
    End Function

    ''' <summary>
    ''' Finds the array row of entry number dNo among the first DataCounts rows, or returns -1.
    ''' </summary>
    Function GetDataRow(ByVal dNo As Integer) As Integer
        Dim dRow As Integer
        For dRow = 0 To DataCounts - 1
            If Data(dRow).No = dNo Then
                GetDataRow = dRow
                Exit Function
            End If
        Next
        GetDataRow = -1
    End Function

    ''' <summary>
    ''' Returns the x at which to start Str so that it ends near RightPos, taking half of PixelCount
    ''' as the text width. "1234" at 10.5 points gives 63 / 2 = 31.5, and with RightPos 200 the
    ''' result is 168.5, which the implicit Integer conversion rounds to the even value 168.
    ''' </summary>
    Function AlignRight(ByVal Str As String, ByVal mFontSize As Single, ByVal RightPos As Integer) As Integer
        Dim Chars As Integer
        Chars = Len(Str)
        AlignRight = RightPos - (PixelCount(mFontSize, Chars) / 2)
    End Function

    ''' <summary>
    ''' Cuts str to at most Chars characters. Shorter strings, "" and Nothing come back unchanged,
    ''' because Nothing compares equal to "".
    ''' </summary>
    Function CripString(ByVal str As String, ByVal Chars As Integer) As String
        If str <> "" Then
            If str.Length > Chars Then
                CripString = str.Substring(0, Chars)
            Else
                CripString = str
            End If
        Else
            CripString = str
        End If
    End Function

    ''' <summary>
    ''' Returns the largest entry No in Data, or 0 when there are no rows or no No above 0.
    ''' </summary>
    Function GetMaxNo() As Integer
        Dim cRow, No As Integer
        No = 0
        For cRow = 0 To DataCounts - 1
            If No < Data(cRow).No Then
                No = Data(cRow).No
            End If
        Next
        GetMaxNo = No
    End Function

    ''' <summary>
    ''' Returns the largest ID in the year-wide table that TypeCode picks, so it covers IDs from
    ''' every month, not just the open one. The matching GetAll routine must have filled that table
    ''' and its Max count first. An unknown TypeCode, or an empty table, gives 0.
    ''' </summary>
    Function GetMaxID(ByVal TypeCode As String) As Integer
        Dim i, ID As Integer
        ID = 0

        Select Case TypeCode
            Case Account
                For i = 0 To MaxCodeCounts - 1
                    If ID < TotalCodes(i).ID Then
                        ID = TotalCodes(i).ID
                    End If
                Next
            Case Deposit
                For i = 0 To MaxBankCounts - 1
                    If ID < TotalBanks(i).ID Then
                        ID = TotalBanks(i).ID
                    End If
                Next
            Case Credit
                For i = 0 To MaxCardCounts - 1
                    If ID < TotalCards(i).ID Then
                        ID = TotalCards(i).ID
                    End If
                Next
        End Select
        GetMaxID = ID
    End Function

    ''' <summary>
    ''' Takes a snapshot of the open book: file names, combo choices, top rows, ToMonth, the initial
    ''' cash and the five tables with their counts. The row types hold only value fields and
    ''' strings, so the cloned arrays share nothing that the live tables can change later.
    ''' </summary>
    Sub SaveBook()
        Dim i As Integer
        SaveCatalogFileName = CatalogFileName
        SaveCatalogFolder = CatalogFolder
        For i = 0 To 11
            SaveDataFileName(i) = DataFileName(i)
        Next
        ' The combo panel's visibility is read from FormMain, so the form must exist when SaveBook
        ' runs.
        ComboVisible = FormMain.ComboPanel.Visible
        SaveAccountCombo = AccountCombo
        SaveBankCombo = BankCombo
        SaveCardCombo = CardCombo
        SaveCashCombo = CashCombo
        SaveAccountTop = AccountTop
        SaveBankTop = BankTop
        SaveCardTop = CardTop
        SaveCashTop = CashTop
        SaveDataTop = DataTop

        SaveMonth = ToMonth
        SaveCreateDate = CreateDate
        SaveInitialCash = InitialCash
        SaveCodeCounts = CodeCounts
        SaveBankCounts = BankCounts
        SaveCardCounts = CardCounts
        SaveItemCounts = ItemCounts
        SaveDataCounts = DataCounts
        ' An empty table is not cloned, which leaves the earlier snapshot array in place; the
        ' count of 0 saved above is what marks that table as empty.
        If CodeCounts > 0 Then
            SaveCode = Code.Clone
        End If
        If BankCounts > 0 Then
            SaveBank = Bank.Clone
        End If
        If CardCounts > 0 Then
            SaveCard = Card.Clone
        End If
        If ItemCounts > 0 Then
            SaveItem = Item.Clone
        End If
        If DataCounts > 0 Then
            SaveData = Data.Clone
        End If
    End Sub

    ''' <summary>
    ''' Puts back everything SaveBook stored and sets DataValid. With Flag True it also runs
    ''' MakeTables on the restored data. The yearly merge routines pass False because they only need
    ''' the tables put back.
    ''' </summary>
    Sub RestoreBook(ByVal Flag As Boolean)
        Dim i As Integer
        CatalogFileName = SaveCatalogFileName
        CatalogFolder = SaveCatalogFolder
        For i = 0 To 11
            DataFileName(i) = SaveDataFileName(i)
        Next
        ToMonth = SaveMonth
        CreateDate = SaveCreateDate
        InitialCash = SaveInitialCash
        CodeCounts = SaveCodeCounts
        BankCounts = SaveBankCounts
        CardCounts = SaveCardCounts
        ItemCounts = SaveItemCounts
        DataCounts = SaveDataCounts
        ' A table that was empty when SaveBook ran keeps its current array, but its count has
        ' already been set back to 0 above, so loops bounded by the count ignore those rows.
        If CodeCounts > 0 Then
            Code = SaveCode.Clone
        End If
        If BankCounts > 0 Then
            Bank = SaveBank.Clone
        End If
        If CardCounts > 0 Then
            Card = SaveCard.Clone
        End If
        If ItemCounts > 0 Then
            Item = SaveItem.Clone
        End If
        If DataCounts > 0 Then
            Data = SaveData.Clone
        End If

        DataValid = True
        FormMain.ComboPanel.Visible = ComboVisible
        AccountCombo = SaveAccountCombo
        BankCombo = SaveBankCombo
        CardCombo = SaveCardCombo
        CashCombo = SaveCashCombo
        AccountTop = SaveAccountTop
        BankTop = SaveBankTop
        CardTop = SaveCardTop
        CashTop = SaveCashTop
        DataTop = SaveDataTop
        ' Runs MakeTables last, after every table, count and view position has been restored.
        If Flag Then
            MakeTables()
        End If

    End Sub

    ''' <summary>
    ''' Asks CheckMonthlyFile about each of the twelve months in order and stops at the first month
    ''' that reports the code as used; it returns False only when no month does.
    ''' </summary>
    Function CheckUsedCodes(ByVal Group As Integer, ByVal cID As String) As Boolean
        Dim MonthNumber As Integer
        For MonthNumber = 0 To 11
            If CheckMonthlyFile(MonthNumber + 1, DataFileName(MonthNumber), Group, cID) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Turns an amount into a range that matches its leading digit and magnitude, returning the
    ''' bounds through MinAcc and MaxAcc.
    ''' </summary>
    Sub SetRange(ByVal acc As Integer, ByRef MinAcc As Integer, ByRef MaxAcc As Integer)
        Dim i As Integer
        Dim acc2, exc As String
        Dim s As String
        ' The "E3" format gives one leading digit, three decimals and a signed three-digit
        ' exponent, so 1234 becomes "1.234E+003".
        s = acc.ToString("E3")
        exc = GetBefore(s, CChar("."))
        acc2 = exc 'Max
        ' The exponent text, such as "+003", is converted implicitly to the Integer 3.
        i = GetFollow(s, CChar("E"))
        ' Each exponent step adds a 0 to the lower bound and a 9 to the upper bound. For 1234 that
        ' gives MinAcc 1000 and MaxAcc 1999; 7 gives 7 and 7. For a negative amount the leading
        ' "-1" gives -1000 and -1999.
        For t As Integer = 1 To i
            exc = exc & "0"
            acc2 = acc2 & "9"
        Next
        MinAcc = CInt(exc)
        MaxAcc = CInt(acc2)
    End Sub

    'Outline Data handling
    Function GetAllCodes() As Integer
        ' Merges the codes of all twelve months into TotalCodes by Name. A name already in the
        ' table updates that row's month slots and its Group, and a new name adds a row with the
        ' ID from its month. Months whose file does not read are skipped rather than stopping the
        ' merge. The function returns the number of rows.
        Dim cRow2, cRow3 As Integer
        Dim FileNo As Integer
        Dim result As Boolean
        MaxCodeCounts = 0 'すべての科目コード数をクリア
        ' TotalCodes always keeps one allocated spare element past MaxCodeCounts, with its month
        ' arrays ready, so a new name can be written in before the table grows.
        ReDim TotalCodes(0)
        ReDim TotalCodes(0).Budget(11)
        ReDim TotalCodes(0).Account(11)
        ReDim TotalCodes(0).Defined(11)
        For FileNo = 0 To 11
            ' ReadMonthlyFile loads month FileNo + 1 into Code and CodeCounts, which the loop
            ' below reads.
            result = ReadMonthlyFile(FileNo + 1, DataFileName(FileNo))
            If result Then
                If CodeCounts > 0 Then
                    For cRow2 = 0 To CodeCounts - 1
                        ' result is reused here as the found flag for the current code name.
                        result = False
                        For cRow3 = 0 To MaxCodeCounts - 1
                            If Code(cRow2).Name = TotalCodes(cRow3).Name Then
                                ' Group is overwritten by each later month that has the code, so
                                ' the last month's Group is the one that remains.
                                TotalCodes(cRow3).Group = Code(cRow2).Group
                                TotalCodes(cRow3).Budget(FileNo) = Code(cRow2).Budget
                                TotalCodes(cRow3).Account(FileNo) = Code(cRow2).Account
                                TotalCodes(cRow3).Defined(FileNo) = True
                                result = True
                                Exit For
                            End If
                        Next cRow3
                        If result = False Then
                            TotalCodes(MaxCodeCounts).ID = Code(cRow2).ID
                            TotalCodes(MaxCodeCounts).Name = Code(cRow2).Name
                            TotalCodes(MaxCodeCounts).Group = Code(cRow2).Group
                            TotalCodes(MaxCodeCounts).Budget(FileNo) = Code(cRow2).Budget
                            TotalCodes(MaxCodeCounts).Account(FileNo) = Code(cRow2).Account
                            TotalCodes(MaxCodeCounts).Defined(FileNo) = True
                            MaxCodeCounts = MaxCodeCounts + 1
                            ' After the count goes up, ReDim Preserve adds a new spare element,
                            ' and its month arrays are allocated so the next new name can be
                            ' written in.
                            ReDim Preserve TotalCodes(MaxCodeCounts)
                            ReDim Preserve TotalCodes(MaxCodeCounts).Budget(11)
                            ReDim Preserve TotalCodes(MaxCodeCounts).Account(11)
                            ReDim Preserve TotalCodes(MaxCodeCounts).Defined(11)
                        End If
                    Next cRow2
                End If
            End If
        Next FileNo
        ' When no month has any code, SetDefault(True) builds TotalCodes from the 22 default
        ' codes, and only month ToMonth - 1 is marked as defined.
        If MaxCodeCounts = 0 Then
            SetDefault(True)
            MaxCodeCounts = CodeCounts
        End If
        ' Puts back the open month's tables, which the reads above replaced.
        RestoreBook(False)
        Return MaxCodeCounts
    End Function

    ''' <summary>
    ''' Replaces Code with 22 fixed codes, IDs 1 to 22, and sets each budget to 0; Account stays 0
    ''' from the ReDim. With Flag set it also rebuilds TotalCodes to exactly those rows, with only
    ''' slot ToMonth - 1 filled and marked as defined.
    ''' </summary>
    Sub SetDefault(ByVal Flag As Boolean)
        Dim cRow As Integer
        ReDim Code(21)
        Code(0).ID = 1
        Code(0).Name = "給与"
        Code(0).Group = IncomeGroup
        Code(0).Budget = 0
        Code(1).ID = 2
        Code(1).Name = "年金"
        Code(1).Group = IncomeGroup
        Code(1).Budget = 0
        Code(2).ID = 3
        Code(2).Name = "臨時収入"
        Code(2).Group = IncomeGroup
        Code(2).Budget = 0
        Code(3).ID = 4
        Code(3).Name = "主食費"
        Code(3).Group = PaymentGroup
        Code(3).Budget = 0
        Code(4).ID = 5
        Code(4).Name = "副食費"
        Code(4).Group = PaymentGroup
        Code(4).Budget = 0
        Code(5).ID = 6
        Code(5).Name = "調味料費"
        Code(5).Group = PaymentGroup
        Code(5).Budget = 0
        Code(6).ID = 7
        Code(6).Name = "嗜好品費"
        Code(6).Group = PaymentGroup
        Code(6).Budget = 0
        Code(7).ID = 8
        Code(7).Name = "外食費"
        Code(7).Group = PaymentGroup
        Code(7).Budget = 0
        Code(8).ID = 9
        Code(8).Name = "光熱費"
        Code(8).Group = PaymentGroup
        Code(8).Budget = 0
        Code(9).ID = 10
        Code(9).Name = "住居費"
        Code(9).Group = PaymentGroup
        Code(9).Budget = 0
        Code(10).ID = 11
        Code(10).Name = "什器・家具費"
        Code(10).Group = PaymentGroup
        Code(10).Budget = 0
        Code(11).ID = 12
        Code(11).Name = "衣服費"
        Code(11).Group = PaymentGroup
        Code(11).Budget = 0
        Code(12).ID = 13
        Code(12).Name = "交際費"
        Code(12).Group = PaymentGroup
        Code(12).Budget = 0
        Code(13).ID = 14
        Code(13).Name = "教養・娯楽費"
        Code(13).Group = PaymentGroup
        Code(13).Budget = 0
        Code(14).ID = 15
        Code(14).Name = "保健・衛生費"
        Code(14).Group = PaymentGroup
        Code(14).Budget = 0
        Code(15).ID = 16
        Code(15).Name = "職業費"
        Code(15).Group = PaymentGroup
        Code(15).Budget = 0
        Code(16).ID = 17
        Code(16).Name = "公共費"
        Code(16).Group = PaymentGroup
        Code(16).Budget = 0
        Code(17).ID = 18
        Code(17).Name = "交通・通信費"
        Code(17).Group = PaymentGroup
        Code(17).Budget = 0
        Code(18).ID = 19
        Code(18).Name = "医療費"
        Code(18).Group = PaymentGroup
        Code(18).Budget = 0
        Code(19).ID = 20
        Code(19).Name = "保険・貯蓄"
        Code(19).Group = PaymentGroup
        Code(19).Budget = 0
        Code(20).ID = 21
        Code(20).Name = "税金"
        Code(20).Group = PaymentGroup
        Code(20).Budget = 0
        Code(21).ID = 22
        Code(21).Name = "国民年金"
        Code(21).Group = PaymentGroup
        Code(21).Budget = 0
        ' The count must equal the highest index filled above plus one; otherwise the lookups
        ' would skip rows or read rows that were never set.
        CodeCounts = 22
        If Flag Then
            ReDim TotalCodes(CodeCounts - 1)
            For cRow = 0 To CodeCounts - 1
                ReDim TotalCodes(cRow).Budget(11)
                ReDim TotalCodes(cRow).Account(11)
                ReDim TotalCodes(cRow).Defined(11)
                TotalCodes(cRow).ID = Code(cRow).ID
                TotalCodes(cRow).Name = Code(cRow).Name
                TotalCodes(cRow).Group = Code(cRow).Group
                TotalCodes(cRow).Budget(ToMonth - 1) = Code(cRow).Budget
                TotalCodes(cRow).Account(ToMonth - 1) = Code(cRow).Account
                TotalCodes(cRow).Defined(ToMonth - 1) = True
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds TotalBanks, sorted by ID, with one row for each bank ID found in any month and each
    ''' month's opening and current balance. It returns the number of rows; 0 with a single blank
    ''' row when no month has banks; or -1 when a month's file does not read. With Flag set, a
    ''' message warns when a newly added ID has a name that is already in the table.
    ''' </summary>
    Function GetAllBanks(Optional ByVal Flag As Boolean = False) As Integer
        Dim FileID, i, ID As Integer
        Dim bRow2, bRow3, bRow4 As Integer
        Dim SortedBank() As Integer
        Dim result As Boolean

        MaxBankCounts = 0
        ' The first pass only sizes the work table to the largest per-month bank count. If any
        ' month fails to read, the function puts the saved book back and returns -1 at once.
        For FileID = 0 To 11
            result = ReadMonthlyFile(FileID + 1, DataFileName(FileID))
            If result Then
                MaxBankCounts = Math.Max(MaxBankCounts, BankCounts)
            Else
                RestoreBook(False)
                Return (-1)
            End If
        Next

        'Alloc the tables
        If MaxBankCounts > 0 Then
            ' A Dim with upper bound MaxBankCounts gives MaxBankCounts + 1 elements. The last one
            ' is a spare whose month arrays are allocated only when the table grows into it, which
            ' happens when months hold different IDs.
            Dim AllBanks(MaxBankCounts) As BankGroupType
            For bRow3 = 0 To MaxBankCounts - 1
                ReDim AllBanks(bRow3).InitialAccount(11)
                ReDim AllBanks(bRow3).CurrentAccount(11)
                ReDim AllBanks(bRow3).Defined(11)
                For i = 0 To 11
                    AllBanks(bRow3).InitialAccount(i) = 0
                    AllBanks(bRow3).CurrentAccount(i) = 0
                    AllBanks(bRow3).Defined(i) = False
                Next i
            Next bRow3

            'save data
            ID = 0
            ' The second pass reads every month again and fails as a whole if any read fails,
            ' after putting the book back.
            For FileID = 0 To 11
                result = ReadMonthlyFile(FileID + 1, DataFileName(FileID))

                If result Then
                    ' MakeTables runs on each month just read, before that month's Bank rows are
                    ' copied.
                    MakeTables()
                    ' The first month's banks are copied in their own order into rows 0 to
                    ' BankCounts - 1, and ID then counts the filled rows.
                    If FileID = 0 Then
                        For bRow2 = 0 To BankCounts - 1
                            AllBanks(bRow2).ID = Bank(bRow2).ID
                            AllBanks(bRow2).Name = Bank(bRow2).Name
                            AllBanks(bRow2).InitialAccount(0) = Bank(bRow2).InitialAccount
                            AllBanks(bRow2).CurrentAccount(0) = Bank(bRow2).CurrentAccount
                            AllBanks(bRow2).Defined(0) = True
                        Next bRow2
                        ID = BankCounts
                    Else
                        For bRow2 = 0 To BankCounts - 1
                            ' ExID doubles as the found flag. It is cleared to 0 on a match, so a
                            ' bank is added as new only while its ID is nonzero.
                            Dim ExID As Integer = Bank(bRow2).ID
                            For bRow4 = 0 To ID - 1
                                If AllBanks(bRow4).ID = ExID Then
                                    AllBanks(bRow4).InitialAccount(FileID) = Bank(bRow2).InitialAccount
                                    AllBanks(bRow4).CurrentAccount(FileID) = Bank(bRow2).CurrentAccount
                                    AllBanks(bRow4).Defined(FileID) = True
                                    ExID = 0
                                    Exit For
                                End If
                            Next bRow4
                            If ExID <> 0 Then 'Not found
                                ' When every slot is used, the spare element gets its month arrays
                                ' and the count grows, and the next growth uses ReDim Preserve to
                                ' add a new spare. For example, with MaxBankCounts 3 and three
                                ' rows filled, a fourth bank goes into element 3 and MaxBankCounts
                                ' becomes 4.
                                If ID >= MaxBankCounts Then
                                    ' The name check runs only when a new ID needs a new slot, and
                                    ' it warns once, at the first row with the same name.
                                    If Flag Then
                                        For bRow3 = 0 To ID - 1
                                            If AllBanks(bRow3).Name = Bank(bRow2).Name Then
                                                MsgBox("「" & Bank(bRow2).Name & "」が重複しています。", MsgBoxStyle.Exclamation)
                                                Exit For
                                            End If
                                        Next bRow3
                                    End If
                                    ReDim Preserve AllBanks(MaxBankCounts)
                                    ReDim AllBanks(MaxBankCounts).InitialAccount(11)
                                    ReDim AllBanks(MaxBankCounts).CurrentAccount(11)
                                    ReDim AllBanks(MaxBankCounts).Defined(11)
                                    MaxBankCounts = MaxBankCounts + 1
                                End If
                                ' A new row takes its ID and Name from the month in which it first
                                ' appears; later months fill only their own slots, so a bank whose
                                ' name changes keeps its first name.
                                AllBanks(ID).ID = Bank(bRow2).ID
                                AllBanks(ID).Name = Bank(bRow2).Name
                                AllBanks(ID).InitialAccount(FileID) = Bank(bRow2).InitialAccount
                                AllBanks(ID).CurrentAccount(FileID) = Bank(bRow2).CurrentAccount
                                AllBanks(ID).Defined(FileID) = True
                                ID = ID + 1     'Next banks
                            End If
                        Next bRow2
                    End If
                Else
                    MaxBankCounts = -1
                    RestoreBook(False)
                    Return (-1)
                End If
            Next FileID
            ' Sorting a copy of the IDs, then searching AllBanks for each one, puts the rows in
            ' ascending ID order. Clone gives TotalBanks month arrays of its own.
            ReDim SortedBank(MaxBankCounts - 1)
            ReDim TotalBanks(MaxBankCounts - 1)
            For bRow2 = 0 To MaxBankCounts - 1
                SortedBank(bRow2) = AllBanks(bRow2).ID
            Next
            Array.Sort(SortedBank)
            For bRow2 = 0 To MaxBankCounts - 1
                For bRow3 = 0 To MaxBankCounts - 1
                    If AllBanks(bRow3).ID = SortedBank(bRow2) Then
                        TotalBanks(bRow2).ID = AllBanks(bRow3).ID
                        TotalBanks(bRow2).Name = AllBanks(bRow3).Name
                        TotalBanks(bRow2).InitialAccount = AllBanks(bRow3).InitialAccount.Clone
                        TotalBanks(bRow2).CurrentAccount = AllBanks(bRow3).CurrentAccount.Clone
                        TotalBanks(bRow2).Defined = AllBanks(bRow3).Defined.Clone
                    End If
                Next
            Next
        Else
            ' With no banks in any month, TotalBanks still gets one blank row with allocated month
            ' arrays, and the function returns 0.
            ReDim TotalBanks(0)
            ReDim TotalBanks(0).InitialAccount(11)
            ReDim TotalBanks(0).CurrentAccount(11)
            ReDim TotalBanks(0).Defined(11)
        End If
        ' Puts back the open month's tables and view, which the reads above replaced.
        RestoreBook(False)
        Return MaxBankCounts
    End Function

    ''' <summary>
    ''' Same two-pass merge as GetAllBanks, but for cards: it builds TotalCards by card ID with each
    ''' month's opening and current residue. It returns the number of rows, 0 with a single blank
    ''' row, or -1 on a read failure.
    ''' </summary>
    Function GetAllCards(Optional ByVal Flag As Boolean = False) As Integer
        Dim FileID As Integer
        Dim cRow2, cRow3, cRow4, i, ID As Integer
        Dim SortedCard() As Integer
        Dim result As Boolean

        MaxCardCounts = 0
        ' Same two-pass merge as GetAllBanks, keyed by card ID. If any month fails to read, the
        ' function puts the saved book back and returns -1.
        For FileID = 0 To 11
            result = ReadMonthlyFile(FileID + 1, DataFileName(FileID))
            If result Then
                MaxCardCounts = Math.Max(MaxCardCounts, CardCounts)
            Else
                RestoreBook(False)
                Return -1
            End If
        Next

        'Alloc the tables
        If MaxCardCounts > 0 Then
            ' One extra element serves as the spare that the table grows into, as in GetAllBanks.
            Dim AllCards(MaxCardCounts) As CardGroupType
            For cRow3 = 0 To MaxCardCounts - 1
                ReDim AllCards(cRow3).InitialResidue(11)
                ReDim AllCards(cRow3).CurrentResidue(11)
                ReDim AllCards(cRow3).Defined(11)
                For i = 0 To 11
                    AllCards(cRow3).InitialResidue(i) = 0
                    AllCards(cRow3).CurrentResidue(i) = 0
                    AllCards(cRow3).Defined(i) = False
                Next i
            Next cRow3

            'save data
            ID = 0
            ' Second pass: MakeTables runs on each month before its Card rows are copied, and any
            ' read failure sets the count to -1 and puts the book back.
            For FileID = 0 To 11
                result = ReadMonthlyFile(FileID + 1, DataFileName(FileID))

                If result Then
                    MakeTables()
                    If FileID = 0 Then
                        For cRow2 = 0 To CardCounts - 1
                            AllCards(cRow2).ID = Card(cRow2).ID
                            AllCards(cRow2).Name = Card(cRow2).Name
                            AllCards(cRow2).Bank = Card(cRow2).Bank
                            AllCards(cRow2).InitialResidue(0) = Card(cRow2).InitialResidue
                            AllCards(cRow2).CurrentResidue(0) = Card(cRow2).CurrentResidue
                            AllCards(cRow2).Defined(0) = True
                        Next cRow2
                        ID = CardCounts
                    Else
                        For cRow2 = 0 To CardCounts - 1
                            ' A match clears ExID to 0, which marks the card as found in this
                            ' month.
                            Dim ExID As Integer = Card(cRow2).ID
                            For cRow4 = 0 To ID - 1
                                If AllCards(cRow4).ID = ExID Then
                                    AllCards(cRow4).InitialResidue(FileID) = Card(cRow2).InitialResidue
                                    AllCards(cRow4).CurrentResidue(FileID) = Card(cRow2).CurrentResidue
                                    AllCards(cRow4).Defined(FileID) = True
                                    ExID = 0
                                    Exit For
                                End If
                            Next cRow4
                            If ExID <> 0 Then 'Not found
                                ' When the table is full, the spare element gets its month arrays
                                ' and MaxCardCounts goes up by one.
                                If ID >= MaxCardCounts Then
                                    If Flag Then
                                        For cRow3 = 0 To ID - 1
                                            If AllCards(cRow3).Name = Card(cRow2).Name Then
                                                MsgBox("「" & Card(cRow2).Name & "」が重複しています。", MsgBoxStyle.Exclamation)
                                                Exit For
                                            End If
                                        Next cRow3
                                    End If
                                    ReDim Preserve AllCards(MaxCardCounts)
                                    ReDim AllCards(MaxCardCounts).InitialResidue(11)
                                    ReDim AllCards(MaxCardCounts).CurrentResidue(11)
                                    ReDim AllCards(MaxCardCounts).Defined(11)
                                    MaxCardCounts = MaxCardCounts + 1
                                End If
                                ' The Bank link, like the name, is taken only from the month in
                                ' which the card is first seen.
                                AllCards(ID).ID = Card(cRow2).ID
                                AllCards(ID).Name = Card(cRow2).Name
                                AllCards(ID).Bank = Card(cRow2).Bank
                                AllCards(ID).InitialResidue(FileID) = Card(cRow2).InitialResidue
                                AllCards(ID).CurrentResidue(FileID) = Card(cRow2).CurrentResidue
                                AllCards(ID).Defined(FileID) = True
                                ID = ID + 1     'Next cards
                            End If
                        Next cRow2
                    End If
                Else
                    MaxCardCounts = -1
                    RestoreBook(False)
                    Return (-1)
                End If
            Next FileID


            ' TotalCards is ordered by ascending card ID, and its month arrays are clones, so they
            ' are not shared with AllCards.
            ReDim SortedCard(MaxCardCounts - 1)
            ReDim TotalCards(MaxCardCounts - 1)
            For cRow2 = 0 To MaxCardCounts - 1
                SortedCard(cRow2) = AllCards(cRow2).ID
            Next
            Array.Sort(SortedCard)
            For cRow2 = 0 To MaxCardCounts - 1
                For cRow3 = 0 To MaxCardCounts - 1
                    If AllCards(cRow3).ID = SortedCard(cRow2) Then
                        TotalCards(cRow2).ID = AllCards(cRow3).ID
                        TotalCards(cRow2).Name = AllCards(cRow3).Name
                        TotalCards(cRow2).Bank = AllCards(cRow3).Bank
                        TotalCards(cRow2).InitialResidue = AllCards(cRow3).InitialResidue.Clone
                        TotalCards(cRow2).CurrentResidue = AllCards(cRow3).CurrentResidue.Clone
                        TotalCards(cRow2).Defined = AllCards(cRow3).Defined.Clone
                    End If
                Next
            Next
        Else
            ReDim TotalCards(0)
            ReDim TotalCards(0).InitialResidue(11)
            ReDim TotalCards(0).CurrentResidue(11)
            ReDim TotalCards(0).Defined(11)
        End If
        RestoreBook(False)
        Return MaxCardCounts
    End Function

    ''' <summary>
    ''' Adds an item unless one with the same Name, LinkID and LinkGroup already exists, in which
    ''' case it shows a message and returns -1. On success Item grows by exactly one element and the
    ''' new ItemCounts is returned, so the new row's index is the returned value minus 1.
    ''' </summary>
    Function AddNewItem(ByVal Group As Integer, ByVal ID As Integer, ByVal Name As String) As Integer
        Dim cRow As Integer
        For cRow = 0 To ItemCounts - 1
            If Item(cRow).Name = Name And Item(cRow).LinkID = ID And Item(cRow).LinkGroup = Group Then
                MsgBox("「" & Name & "」は既に登録されています。」", MsgBoxStyle.Exclamation)
                Return -1
            End If
        Next
        ReDim Preserve Item(ItemCounts)
        Item(ItemCounts).Name = Name
        Item(ItemCounts).LinkGroup = Group
        Item(ItemCounts).LinkID = ID
        ItemCounts = ItemCounts + 1
        Return ItemCounts
    End Function

    'Sort functions
    Sub SortCode()
        ' Reorders Code so that all IncomeGroup codes come first in ascending ID, followed by
        ' every other code in ascending ID. Income IDs 3 and 1 with payment IDs 10 and 2 come out
        ' as 1, 3, 2, 10.
        Dim i As Integer
        Dim cRow, cRow2, cRow3 As Integer
        Dim i1 As Integer = 0
        Dim i2 As Integer = 0
        Dim MonID() As Integer
        Dim BatID() As Integer
        Dim SortCode() As CodeType
        ' Both ID lists keep one spare slot while they fill. ReDim Preserve to i1 - 1 and i2 - 1
        ' trims that slot, and a group with no codes gets bound -1, which is an empty array.
        ReDim MonID(i1)
        ReDim BatID(i2)
        For cRow = 0 To CodeCounts - 1
            If Code(cRow).Group = IncomeGroup Then  '1 = Income Money
                MonID(i1) = Code(cRow).ID
                i1 = i1 + 1
                ReDim Preserve MonID(i1)
            Else       '2 = Payment Money
                BatID(i2) = Code(cRow).ID
                i2 = i2 + 1
                ReDim Preserve BatID(i2)
            End If
        Next cRow
        ReDim Preserve MonID(i1 - 1)
        ReDim Preserve BatID(i2 - 1)
        Array.Sort(MonID)
        Array.Sort(BatID)
        ReDim SortCode(CodeCounts - 1)
        i = 0
            For cRow2 = 0 To i1 - 1
                ' Each sorted ID is matched back to its row by a linear scan, which takes the
                ' first row with that ID.
                For cRow3 = 0 To CodeCounts - 1
                    If Code(cRow3).ID = MonID(cRow2) Then
                        SortCode(i) = Code(cRow3)
                        i = i + 1
                        Exit For
                    End If
                Next cRow3
            Next cRow2
            For cRow2 = 0 To i2 - 1
                For cRow3 = 0 To CodeCounts - 1
                    If Code(cRow3).ID = BatID(cRow2) Then
                        SortCode(i) = Code(cRow3)
                        i = i + 1
                        Exit For
                    End If
                Next cRow3
            Next cRow2
        ' Code is replaced only after the whole sorted table has been built, so the scans above
        ' read the old order.
        Code = SortCode.Clone
    End Sub

    ''' <summary>
    ''' Puts Bank in ascending ID order: it sorts a copy of the IDs and then copies the first row
    ''' with each ID. When BankCounts is 0 both arrays are empty.
    ''' </summary>
    Sub SortBank()
        Dim cRow, cRow2, cRow3 As Integer
        Dim SortedBank() As Integer
        Dim SortBank() As BankType
        ReDim SortedBank(BankCounts - 1)
        For cRow = 0 To BankCounts - 1
            SortedBank(cRow) = Bank(cRow).ID
        Next
        Array.Sort(SortedBank)
        ReDim SortBank(BankCounts - 1)
        cRow = 0
            For cRow2 = 0 To BankCounts - 1
                For cRow3 = 0 To BankCounts - 1
                    If Bank(cRow3).ID = SortedBank(cRow2) Then
                        SortBank(cRow) = Bank(cRow3)
                        cRow = cRow + 1
                        Exit For
                    End If
                Next
            Next
            Bank = SortBank.Clone
    End Sub

    ''' <summary>
    ''' Puts Card in ascending ID order the same way SortBank orders Bank.
    ''' </summary>
    Sub SortCard()
        Dim cRow, cRow2, cRow3 As Integer
        Dim SortedCard() As Integer
        Dim SortCard() As CardType
        ReDim SortedCard(CardCounts - 1)
        For cRow = 0 To CardCounts - 1
            SortedCard(cRow) = Card(cRow).ID
        Next
        Array.Sort(SortedCard)
        ReDim SortCard(CardCounts - 1)
        cRow = 0
            For cRow2 = 0 To CardCounts - 1
                For cRow3 = 0 To CardCounts - 1
                    If Card(cRow3).ID = SortedCard(cRow2) Then
                        SortCard(cRow) = Card(cRow3)
                        cRow = cRow + 1
                        Exit For
                    End If
                Next
            Next
            Card = SortCard.Clone
    End Sub

    ''' <summary>
    ''' Maps Value, clamped to 0..1, onto a colour scale split into six bands of Hue = Value * 6:
    ''' black to blue, blue to cyan, cyan to green, green to yellow, yellow to red, and red to
    ''' white. Value 1 gives white. Value 0.25 gives Hue 1.5, so Green = 0.5 * 256 = 128 and Blue is
    ''' 255.
    ''' </summary>
    Function SetColor(ByVal Value As Double, ByVal Dimm As Double) As System.Drawing.Color
        Dim Red, Green, Blue As Integer
        Dim Hue As Double

        If Value > 1 Then
            Value = 1
        End If
        If Value < 0 Then
            Value = 0
        End If
        Hue = Value * 6
        If Hue < 1 Then
            Red = 0
            Green = 0
            Blue = (Hue * 256)
        ElseIf Hue >= 1 And Hue < 2 Then
            Red = 0
            Green = (Hue - 1) * 256
            Blue = 255
        ElseIf Hue >= 2 And Hue < 3 Then
            Red = 0
            Green = 255
            Blue = 256 - (Hue - 2) * 256
        ElseIf Hue >= 3 And Hue < 4 Then
            Red = (Hue - 3) * 256
            Green = 255
            Blue = 0
        ElseIf Hue >= 4 And Hue < 5 Then
            Red = 255
            Green = 256 - (Hue - 4) * 256
            Blue = 0
        ElseIf Hue >= 5 And Hue < 6 Then
            Red = 255
            Green = (Hue - 5) * 256
            Blue = (Hue - 5) * 256
        Else
            Red = 255
            Green = 255
            Blue = 255
        End If
        ' Dimm, also clamped to 0..1, scales each channel. With Dimm 0.5 the colour 0, 128, 255
        ' becomes 0, 64, 128, since 127.5 rounds to the even 128 in the conversion to Integer.
        If Dimm > 1 Then
            Dimm = 1
        End If
        If Dimm < 0 Then
            Dimm = 0
        End If
        Red = Red * Dimm
        Green = Green * Dimm
        Blue = Blue * Dimm
        If Red < 0 Then
            Red = 0
        End If
        If Green < 0 Then
            Green = 0
        End If
        If Blue < 0 Then
            Blue = 0
        End If
        ' A band fraction times 256 can reach 256 at the top of a band, so each channel is capped
        ' at 255 before FromArgb, which would reject 256.
        If Red > 255 Then
            Red = 255
        End If
        If Green > 255 Then
            Green = 255
        End If
        If Blue > 255 Then
            Blue = 255
        End If
        Return Color.FromArgb(Red, Green, Blue)
    End Function

    ''' <summary>
    ''' 印刷マージンのチェックと代入：入力は mm で、LeftMargin などには 1/100 インチで代入する。
    ''' 不正な値ではメッセージを出して False を返し、何も代入しない。
    ''' </summary>
    Function SetMargins(ByVal LeftText As String, ByVal RightText As String, ByVal TopText As String, ByVal BottomText As String) As Boolean
        ' Left and right margins must be 0 or more, and top and bottom at least 10. An empty or
        ' non-numeric field skips its check and leaves that margin 0. Fractions are rounded when
        ' converted to Short, and a number outside the Short range makes CType throw.
        Dim LM As Short
        Dim RM As Short
        Dim TM As Short
        Dim BM As Short

        '数値をチェックする
        If LeftText <> "" Then
            If IsNumeric(LeftText) = True Then
                LM = CType(LeftText, Short)
                If LM < 0 Then
                    MsgBox("左マージンの指定が不正です。", MsgBoxStyle.Exclamation)
                    Return False
                End If
            End If
        End If
        If RightText <> "" Then
            If IsNumeric(RightText) = True Then
                RM = CType(RightText, Short)
                If RM < 0 Then
                    MsgBox("右マージンの指定が不正です。", MsgBoxStyle.Exclamation)
                    Return False
                End If
            End If
        End If
        If TopText <> "" Then
            If IsNumeric(TopText) = True Then
                TM = CType(TopText, Short)
                ' The top and bottom minimum is 10 mm, while left and right may be 0.
                If TM < 10 Then
                    MsgBox("上マージンの指定が不正です。", MsgBoxStyle.Exclamation)
                    Return False
                End If
            End If
        End If
        If BottomText <> "" Then
            If IsNumeric(BottomText) = True Then
                BM = CType(BottomText, Short)
                If BM < 10 Then
                    MsgBox("下マージンの指定が不正です。", MsgBoxStyle.Exclamation)
                    Return False
                End If
            End If
        End If

        '値を代入する
        LeftMargin = CShort(Math.Round(LM / 0.254, 1))
        ' Dividing by 0.254 turns millimetres into hundredths of an inch, since an inch is 25.4
        ' mm: 10 mm gives Round(39.37, 1) = 39.4, which is stored as 39.
        RightMargin = CShort(Math.Round(RM / 0.254, 1))
        TopMargin = CShort(Math.Round(TM / 0.254, 1))
        BottomMargin = CShort(Math.Round(BM / 0.254, 1))
        Return True
    End Function

    ''' <summary>
    ''' Reads one value of the settings file IniFileName; a missing file, section or key gives
    ''' DefaultValue.
    ''' </summary>
    Private Function ReadIniValue(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String) As String
        ' The API fills the 512-space buffer in place and returns in n the number of characters it
        ' wrote, so Left(buf, n) drops the padding; a longer value comes back cut to fit the
        ' buffer. Appending "" turns a Nothing default or file name into an empty string before
        ' the call.
        Dim buf As String = Space(512)
        Dim n As Integer
        n = GetPrivateProfileString(Section, Key, DefaultValue & "", buf, Len(buf), IniFileName & "")
        Return Left(buf, n)
    End Function

    ''' <summary>
    ''' Writes one value of the settings file IniFileName. The arguments are handed on as
    ''' copies, since the KERNEL32.DLL stand-in blanks the non-ASCII strings it is given (stubs/).
    ''' </summary>
    Private Sub WriteIniValue(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        WritePrivateProfileString(Section, Key, Value & "", IniFileName & "")
    End Sub

    ''' <summary>
    ''' 初期設定ファイル読み込み: every setting keeps the value it already has where the file has
    ''' none, so the defaults set before the call stay when there is no file.
    ''' </summary>
    Public Sub ReadIniFile()
        ' Each setting is passed its own current value as the default, so a missing key leaves it
        ' unchanged.
        Dim i As Integer

        ' 最後に開いた家計簿
        CatalogFolder = ReadIniValue("File", "CatalogFolder", CatalogFolder)
        CatalogFileName = ReadIniValue("File", "CatalogFileName", CatalogFileName)
        ' 暦と元号
        CalenderType = ReadIniValue("Calender", "CalenderType", CalenderType)
        ' YearCounts is read first because it sizes YearName and YearBegin. ReDim Preserve keeps
        ' the values already there, so eras missing from the file keep them, and a count of 0
        ' leaves both arrays empty.
        YearCounts = Val(ReadIniValue("Calender", "YearCounts", Str(YearCounts)))
        ReDim Preserve YearName(YearCounts - 1)
        ReDim Preserve YearBegin(YearCounts - 1)
        For i = 0 To YearCounts - 1
            YearName(i) = ReadIniValue("Calender", "YearName" & Format(i), YearName(i))
            ' Str puts a leading space before non-negative numbers, and Val skips that space when
            ' it reads the value back.
            YearBegin(i) = Val(ReadIniValue("Calender", "YearBegin" & Format(i), Str(YearBegin(i))))
        Next
        ' 消費税と電卓
        TaxRate = Val(ReadIniValue("Calcurater", "TaxRate", Str(TaxRate)))
        CalcRound = ReadIniValue("Calcurater", "CalcRound", CalcRound)
        SubOrders = Val(ReadIniValue("Calcurater", "SubOrders", Str(SubOrders)))
        ' 印刷
        LeftMargin = Val(ReadIniValue("Print", "LeftMargin", Str(LeftMargin)))
        ' The margins are stored in hundredths of an inch; Val returns a Double, which is
        ' converted to Short on assignment.
        RightMargin = Val(ReadIniValue("Print", "RightMargin", Str(RightMargin)))
        TopMargin = Val(ReadIniValue("Print", "TopMargin", Str(TopMargin)))
        BottomMargin = Val(ReadIniValue("Print", "BottomMargin", Str(BottomMargin)))
        ' Each Boolean is passed as its text, True or False, for the default. Only the exact text
        ' "True" reads back as True, so any other value in the file gives False.
        PrtLandscape = ReadIniValue("Print", "PrtLandscape", PrtLandscape) = "True"
        PrinterName = ReadIniValue("Print", "PrinterName", PrinterName)
        AccountDirection = ReadIniValue("Print", "AccountDirection", AccountDirection) = "True"
        DepositDirection = ReadIniValue("Print", "DepositDirection", DepositDirection) = "True"
        CreditDirection = ReadIniValue("Print", "CreditDirection", CreditDirection) = "True"
        CashDirection = ReadIniValue("Print", "CashDirection", CashDirection) = "True"
        TableDirection = ReadIniValue("Print", "TableDirection", TableDirection) = "True"
        SettleDirection = ReadIniValue("Print", "SettleDirection", SettleDirection) = "True"
        AssetDirection = ReadIniValue("Print", "AssetDirection", AssetDirection) = "True"
        TotalSDirection = ReadIniValue("Print", "TotalSDirection", TotalSDirection) = "True"
        TotalADirection = ReadIniValue("Print", "TotalADirection", TotalADirection) = "True"
        TotalBDirection = ReadIniValue("Print", "TotalBDirection", TotalBDirection) = "True"
        TotalDDirection = ReadIniValue("Print", "TotalDDirection", TotalDDirection) = "True"
        AddCurrentDate = ReadIniValue("Print", "AddCurrentDate", AddCurrentDate) = "True"
        SkipNoData = ReadIniValue("Print", "SkipNoData", SkipNoData) = "True"
        ChangePage = ReadIniValue("Print", "ChangePage", ChangePage) = "True"
    End Sub

    ''' <summary>
    ''' 初期設定ファイル書き込み: the same settings that ReadIniFile reads. Numbers are written
    ''' with Str, which, like Val, always uses "." for decimals.
    ''' </summary>
    Public Sub WriteIniFile()
        Dim i As Integer

        ' The keys and sections match the ones ReadIniFile reads, so renaming one on either side
        ' leaves that setting at its default.
        WriteIniValue("File", "CatalogFolder", CatalogFolder)
        WriteIniValue("File", "CatalogFileName", CatalogFileName)
        WriteIniValue("Calender", "CalenderType", CalenderType)
        ' Trim removes the leading space that Str puts before non-negative numbers, so the file
        ' holds "12" and not " 12".
        WriteIniValue("Calender", "YearCounts", Trim(Str(YearCounts)))
        ' Only YearCounts name and begin pairs are written. Keys left from a larger earlier count
        ' stay in the file, but ReadIniFile stops at YearCounts and does not read them.
        For i = 0 To YearCounts - 1
            WriteIniValue("Calender", "YearName" & Format(i), YearName(i))
            WriteIniValue("Calender", "YearBegin" & Format(i), Trim(Str(YearBegin(i))))
        Next
        WriteIniValue("Calcurater", "TaxRate", Trim(Str(TaxRate)))
        WriteIniValue("Calcurater", "CalcRound", CalcRound)
        WriteIniValue("Calcurater", "SubOrders", Trim(Str(SubOrders)))
        WriteIniValue("Print", "LeftMargin", Trim(Str(LeftMargin)))
        WriteIniValue("Print", "RightMargin", Trim(Str(RightMargin)))
        WriteIniValue("Print", "TopMargin", Trim(Str(TopMargin)))
        WriteIniValue("Print", "BottomMargin", Trim(Str(BottomMargin)))
        ' Boolean arguments are converted to the text True or False, which is the form ReadIniFile
        ' compares against.
        WriteIniValue("Print", "PrtLandscape", PrtLandscape)
        WriteIniValue("Print", "PrinterName", PrinterName)
        WriteIniValue("Print", "AccountDirection", AccountDirection)
        WriteIniValue("Print", "DepositDirection", DepositDirection)
        WriteIniValue("Print", "CreditDirection", CreditDirection)
        WriteIniValue("Print", "CashDirection", CashDirection)
        WriteIniValue("Print", "TableDirection", TableDirection)
        WriteIniValue("Print", "SettleDirection", SettleDirection)
        WriteIniValue("Print", "AssetDirection", AssetDirection)
        WriteIniValue("Print", "TotalSDirection", TotalSDirection)
        WriteIniValue("Print", "TotalADirection", TotalADirection)
        WriteIniValue("Print", "TotalBDirection", TotalBDirection)
        WriteIniValue("Print", "TotalDDirection", TotalDDirection)
        WriteIniValue("Print", "AddCurrentDate", AddCurrentDate)
        WriteIniValue("Print", "SkipNoData", SkipNoData)
        WriteIniValue("Print", "ChangePage", ChangePage)
    End Sub
End Module
