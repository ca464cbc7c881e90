' Names the columns of a stock item record as string constants that equal their identifiers
' without FIELD_, in alphabetical order of value. STOCK_CODE, TAX_CODE, DESCRIPTION, DEPT_NUMBER,
' NOMINAL_CODE, QTY_ALLOCATED and SALES_PRICE recur in other layout classes with the same text, so
' matching a column by its string must also take the class into account. Being Const, the values
' are compiled into callers.
Namespace RecordLayout
	''' <summary>
	''' Format of the Sage 50 "Stock Master" table
	''' </summary>
	Public Class StockRecord

		Public Const FIELD_AVERAGE_COST_PRICE As String = "AVERAGE_COST_PRICE"
		Public Const FIELD_COMMODITY_CODE As String = "COMMODITY_CODE"
		Public Const FIELD_DELETED_FLAG As String = "DELETED_FLAG"
		Public Const FIELD_DEPT_NUMBER As String = "DEPT_NUMBER"
		Public Const FIELD_DESCRIPTION As String = "DESCRIPTION"
		Public Const FIELD_IGNORE_STK_LVL_FLAG As String = "IGNORE_STK_LVL_FLAG"
		Public Const FIELD_ITEM_TYPE As String = "ITEM_TYPE"
		Public Const FIELD_LAST_PURCHASE_DATE As String = "LAST_PURCHASE_DATE"
		Public Const FIELD_LAST_PURCHASE_PRICE As String = "LAST_PURCHASE_PRICE"
		Public Const FIELD_LAST_SALE_DATE As String = "LAST_SALE_DATE"
		Public Const FIELD_LAST_TRAN As String = "LAST_TRAN"
		Public Const FIELD_LAST_UPDATED As String = "LAST_UPDATED"
		Public Const FIELD_LOCATION As String = "LOCATION"
		''' <summary>
		''' NOMINAL_CODE and PURCHASE_NOMINAL_CODE are distinct columns, and only the first shares
		''' its name with the sales order item and split layouts.
		''' </summary>
		Public Const FIELD_NOMINAL_CODE As String = "NOMINAL_CODE"
		Public Const FIELD_PURCHASE_NOMINAL_CODE As String = "PURCHASE_NOMINAL_CODE"
		Public Const FIELD_PURCHASE_REF As String = "PURCHASE_REF"
		Public Const FIELD_QTY_ALLOCATED As String = "QTY_ALLOCATED"
		''' <summary>
		''' The six QTY_ columns are separate quantities, each stored in its own column.
		''' </summary>
		Public Const FIELD_QTY_IN_STOCK As String = "QTY_IN_STOCK"
		Public Const FIELD_QTY_LAST_ORDER As String = "QTY_LAST_ORDER"
		Public Const FIELD_QTY_LAST_STOCK_TAKE As String = "QTY_LAST_STOCK_TAKE"
		Public Const FIELD_QTY_ON_ORDER As String = "QTY_ON_ORDER"
		Public Const FIELD_QTY_REORDER As String = "QTY_REORDER"
		Public Const FIELD_SALES_PRICE As String = "SALES_PRICE"
		Public Const FIELD_STOCK_CAT As String = "STOCK_CAT"
		Public Const FIELD_STOCK_CODE As String = "STOCK_CODE"
		Public Const FIELD_STOCK_TAKE_DATE As String = "STOCK_TAKE_DATE"
		Public Const FIELD_SUPPLIER_PART_NUMBER As String = "SUPPLIER_PART_NUMBER"
		Public Const FIELD_TAX_CODE As String = "TAX_CODE"
		Public Const FIELD_UNIT_OF_SALE As String = "UNIT_OF_SALE"
		Public Const FIELD_UNIT_WEIGHT As String = "UNIT_WEIGHT"

	End Class

End Namespace
