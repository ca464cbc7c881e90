' Names twelve columns of a stock transaction record as string constants that equal their
' identifiers without FIELD_. DATE, TYPE, STOCK_CODE and SALES_PRICE share their text with other
' layouts, so the class decides which record a name refers to.
Namespace RecordLayout
	''' <summary>
	''' Format of the Sage 50 "Stock Transactions" table
	''' </summary>
	Public Class StockTranansactionRecord

		Public Const FIELD_COST_PRICE As String = "COST_PRICE"
		Public Const FIELD_DATE As String = "DATE"
		Public Const FIELD_DETAILS As String = "DETAILS"
		Public Const FIELD_NEXT_ITEM As String = "NEXT_ITEM"
		Public Const FIELD_PREV_ITEM As String = "PREV_ITEM"
		Public Const FIELD_QTY_USED As String = "QTY_USED"
		Public Const FIELD_QUANTITY As String = "QUANTITY"
		Public Const FIELD_REFERENCE As String = "REFERENCE"
		Public Const FIELD_RESERVED As String = "RESERVED"
		Public Const FIELD_SALES_PRICE As String = "SALES_PRICE"
		Public Const FIELD_STOCK_CODE As String = "STOCK_CODE"
		Public Const FIELD_TYPE As String = "TYPE"
	End Class

End Namespace
