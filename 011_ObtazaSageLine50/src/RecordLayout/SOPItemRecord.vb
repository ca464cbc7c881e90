' Names the columns of a sales order line item as string constants, with a trailing note on each
' giving the kind of value held: text, number or date/time. The notes are the only type
' information here and nothing enforces them, so code that converts a column must match the note
' by hand. Being Const, the values are compiled into callers.
Namespace RecordLayout

	''' <summary>
	''' Format of the Sage 50 "Sop Items" table
	''' </summary>
	Public Class SOPItemRecord

		Public Const FIELD_BASE_FULL_NET As String = "BASE_FULL_NET"	'number
		Public Const FIELD_BASE_NET As String = "BASE_NET"	'number
		Public Const FIELD_BASE_TAX As String = "BASE_TAX"	'number
		Public Const FIELD_COMMENT_1 As String = "COMMENT_1"	'text
		Public Const FIELD_COMMENT_2 As String = "COMMENT_2"	'text
		Public Const FIELD_DELIVERY_DATE As String = "DELIVERY_DATE"	'date/time
		Public Const FIELD_DEPT_NUMBER As String = "DEPT_NUMBER"	'number
		Public Const FIELD_DESCRIPTION As String = "DESCRIPTION"	'text
		Public Const FIELD_DISCOUNT_AMOUNT As String = "DISCOUNT_AMOUNT"	'number
		Public Const FIELD_DISCOUNT_RATE As String = "DISCOUNT_RATE"	'number
		Public Const FIELD_DUE_DATE As String = "DUE_DATE"	'date/time
		Public Const FIELD_EXT_ORDER_LINE_REF As String = "EXT_ORDER_LINE_REF"	'text
		Public Const FIELD_EXT_ORDER_REF As String = "EXT_ORDER_REF"	'text
		Public Const FIELD_FULL_NET_AMOUNT As String = "FULL_NET_AMOUNT"	'number
		Public Const FIELD_INVOICE_NUMBER As String = "INVOICE_NUMBER"	'text
		Public Const FIELD_ITEM_NUMBER As String = "ITEM_NUMBER"	'text
		Public Const FIELD_JOB_REFERENCE As String = "JOB_REFERENCE"	'text
		Public Const FIELD_NET_AMOUNT As String = "NET_AMOUNT"	'number
		''' <summary>
		''' NEXT_ITEM and PREV_ITEM are noted as text, not number, so numeric values must not be
		''' assumed when comparing them.
		''' </summary>
		Public Const FIELD_NEXT_ITEM As String = "NEXT_ITEM"	'text
		''' <summary>
		''' NOMINAL_CODE is noted as a number here, while TAX_CODE and STOCK_CODE are noted as text,
		''' so a column's name does not tell its value kind.
		''' </summary>
		Public Const FIELD_NOMINAL_CODE As String = "NOMINAL_CODE"	'number
		Public Const FIELD_OFFSET As String = "OFFSET"	'number
		Public Const FIELD_PREV_ITEM As String = "PREV_ITEM"	'text
		Public Const FIELD_QTY_ALLOCATED As String = "QTY_ALLOCATED"	'number
		Public Const FIELD_QTY_DELIVERED As String = "QTY_DELIVERED"	'number
		Public Const FIELD_QTY_DESPATCH As String = "QTY_DESPATCH"	'number
		Public Const FIELD_QTY_INTRASTAT_CONFIRMED As String = "QTY_INTRASTAT_CONFIRMED"	'number
		Public Const FIELD_QTY_ORDER As String = "QTY_ORDER"	'number
		Public Const FIELD_SERVICE_FILE As String = "SERVICE_FILE"	'text
		''' <summary>
		''' SERVICE_FILE_SIZE is noted as text despite the word size in its name, so its value is
		''' handled as a string.
		''' </summary>
		Public Const FIELD_SERVICE_FILE_SIZE As String = "SERVICE_FILE_SIZE"	'text
		Public Const FIELD_SERVICE_FLAG As String = "SERVICE_FLAG"	'text
		Public Const FIELD_SERVICE_ITEM_LINES As String = "SERVICE_ITEM_LINES"	'number
		Public Const FIELD_STOCK_CODE As String = "STOCK_CODE"	'text
		Public Const FIELD_TAX_AMOUNT As String = "TAX_AMOUNT"	'number
		Public Const FIELD_TAX_CODE As String = "TAX_CODE"	'text
		Public Const FIELD_TAX_FLAG As String = "TAX_FLAG"	'number
		Public Const FIELD_TAX_RATE As String = "TAX_RATE"	'number
		Public Const FIELD_TEXT As String = "TEXT"	'text
		Public Const FIELD_UNIT_OF_SALE As String = "UNIT_OF_SALE"	'text
		Public Const FIELD_UNIT_PRICE As String = "UNIT_PRICE"	'number

	End Class

End Namespace
