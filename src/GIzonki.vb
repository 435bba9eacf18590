''' <summary>
''' Declares the record structures for daily cash, investments, money codes and card payments, plus
''' one module-wide DataSet.
''' </summary>
Public Module モジュール

#Region " タイプ定義 "

    ''' <summary>
    ''' Every amount is an Integer, so fractional currency values cannot be held.
    ''' </summary>
    Public Structure DayCost
        Dim DayPosition As Integer    '日にち'
        Dim LastCash As Integer       '繰り越し'
        Dim InCash As Integer         '収入'
        Dim OutCash As Integer        '支出'
        Dim VAT As Integer            '消費税'
        Dim StockCash As Integer      '収入管理'
    End Structure

    Public Structure Investment
        Dim InvestName As String      '名前'
        Dim HaveCash As Integer       '金額'
    End Structure

    ''' <summary>
    ''' Being Private, Item is usable only inside this module.
    ''' </summary>
    Private Structure Item
        Dim ItemName As String   '項目名'
    End Structure

    Public Structure MoneyCode
        Dim CodeIndex As Integer  '項目番号'
        Dim CodePos As Integer    '位置'
        Dim CodeName As String    '項目名'
    End Structure

    Public Structure MoneyCard
        Dim CardFixDate As Integer  '日付'
        Dim CardPayName As String   '支払い方法'
    End Structure

#End Region

#Region "顧客データー"

    ''' <summary>
    ''' Starts as Nothing and must be assigned before use; all code shares this one field.
    ''' </summary>
    Public CustmerData As System.Data.DataSet

#End Region

End Module
