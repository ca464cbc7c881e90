' Names the columns of a sales order header record as string constants, most with a trailing note
' on the value kind: text, number, boolean, date/time or currency enumeration. This list is not in
' strict alphabetical order. Related names are grouped together, such as the BASE_ totals, the
' interleaved CUST_ and SUPP_ columns, and the ITEMS_ totals. The notes are not enforced, so code
' that converts a column must follow them by hand. As Const values, they are compiled into
' callers.
Namespace RecordLayout

	''' <summary>
	''' Format of the Sage 50 "SopPost" table
	''' </summary>
	Public Class SOPPostRecord

		''' <summary>
		''' The columns from here down to COURIER carry no type note, so this class does not record
		''' their value kinds.
		''' </summary>
		Public Const FIELD_ACCOUNT_REF As String = "ACCOUNT_REF"
		Public Const FIELD_ADDRESS_1 As String = "ADDRESS_1"
		Public Const FIELD_ADDRESS_2 As String = "ADDRESS_2"
		Public Const FIELD_ADDRESS_3 As String = "ADDRESS_3"
		Public Const FIELD_ADDRESS_4 As String = "ADDRESS_4"
		Public Const FIELD_ADDRESS_5 As String = "ADDRESS_5"
		Public Const FIELD_AMOUNT_PREPAID As String = "AMOUNT_PREPAID"
		Public Const FIELD_BANK_CODE As String = "BANK_CODE"
		''' <summary>
		''' BASE_ columns sit beside unprefixed columns with the same stem, such as BASE_CARR_NET
		''' and CARR_NET, but they are separate columns. Choosing the wrong one reads a different
		''' figure without any error.
		''' </summary>
		Public Const FIELD_BASE_TOT_NET As String = "BASE_TOT_NET"
		Public Const FIELD_BASE_TOT_TAX As String = "BASE_TOT_TAX"
		Public Const FIELD_BASE_CARR_NET As String = "BASE_CARR_NET"
		Public Const FIELD_BASE_CARR_TAX As String = "BASE_CARR_TAX"
		Public Const FIELD_BASE_SETT_DISC_RATE As String = "BASE_SETT_DISC_RATE"
		Public Const FIELD_BASE_AMOUNT_PAID As String = "BASE_AMOUNT_PAID"
		Public Const FIELD_CARR_DEPT_NUMBER As String = "CARR_DEPT_NUMBER"
		Public Const FIELD_CARR_NET As String = "CARR_NET"
		Public Const FIELD_CARR_NOM_CODE As String = "CARR_NOM_CODE"
		Public Const FIELD_CARR_TAX As String = "CARR_TAX"
		Public Const FIELD_CARR_TAX_CODE As String = "CARR_TAX_CODE"
		Public Const FIELD_CONSIGNMENT_REF As String = "CONSIGNMENT_REF"
		Public Const FIELD_CONTACT_NAME As String = "CONTACT_NAME"
		Public Const FIELD_COURIER As String = "COURIER"
		Public Const FIELD_CURRENCY As String = "CURRENCY" 'currency enumeration
		Public Const FIELD_CURRENCY_USED As String = "CURRENCY_USED" 'currency enumeration
		''' <summary>
		''' The CUST_ and SUPP_ columns alternate for ORDER_NUMBER and TEL_NUMBER, which gives two
		''' parallel sets of names.
		''' </summary>
		Public Const FIELD_CUST_DISC_RATE As String = "CUST_DISC_RATE" ' number
		Public Const FIELD_CUST_ORDER_NUMBER As String = "CUST_ORDER_NUMBER" 'text
		Public Const FIELD_SUPP_ORDER_NUMBER As String = "SUPP_ORDER_NUMBER" 'text
		Public Const FIELD_CUST_TEL_NUMBER As String = "CUST_TEL_NUMBER" 'text
		Public Const FIELD_SUPP_TEL_NUMBER As String = "SUPP_TEL_NUMBER" 'text
		Public Const FIELD_DEF_TAX_CODE As String = "DEF_TAX_CODE" 'text
		''' <summary>
		''' DEL_ADDRESS_1 to DEL_ADDRESS_5 form a second set of five address lines alongside
		''' ADDRESS_1 to ADDRESS_5.
		''' </summary>
		Public Const FIELD_DEL_ADDRESS_1 As String = "DEL_ADDRESS_1" 'text
		Public Const FIELD_DEL_ADDRESS_2 As String = "DEL_ADDRESS_2" 'text
		Public Const FIELD_DEL_ADDRESS_3 As String = "DEL_ADDRESS_3" 'text
		Public Const FIELD_DEL_ADDRESS_4 As String = "DEL_ADDRESS_4" 'text
		Public Const FIELD_DEL_ADDRESS_5 As String = "DEL_ADDRESS_5" 'text
		''' <summary>
		''' DELETED_FLAG and EXTERNAL_USAGE are the only columns noted as boolean.
		''' </summary>
		Public Const FIELD_DELETED_FLAG As String = "DELETED_FLAG" 'boolean
		Public Const FIELD_DELIVERY_NAME As String = "DELIVERY_NAME" 'text
		Public Const FIELD_DESPATCH_DATE As String = "DESPATCH_DATE" 'date/time
		Public Const FIELD_DISCOUNT_TYPE As String = "DISCOUNT_TYPE" 'number
		Public Const FIELD_EURO_GROSS As String = "EURO_GROSS" 'number
		Public Const FIELD_EURO_RATE As String = "EURO_RATE" 'number
		Public Const FIELD_EXTERNAL_USAGE As String = "EXTERNAL_USAGE" 'boolean
		Public Const FIELD_FIRST_ITEM As String = "FIRST_ITEM" 'text
		Public Const FIELD_FOREIGN_GROSS As String = "FOREIGN_GROSS" 'number
		Public Const FIELD_FOREIGN_RATE As String = "FOREIGN_RATE" 'number
		''' <summary>
		''' GLOBAL_TAX_CODE is noted as a number, while GLOBAL_DEPT_NUMBER and GLOBAL_NOM_CODE are
		''' noted as text, so the GLOBAL_ prefix does not predict the value kind.
		''' </summary>
		Public Const FIELD_GLOBAL_DEPT_NUMBER As String = "GLOBAL_DEPT_NUMBER" 'text
		Public Const FIELD_GLOBAL_DETAILS As String = "GLOBAL_DETAILS" 'text
		Public Const FIELD_GLOBAL_NOM_CODE As String = "GLOBAL_NOM_CODE" 'text
		Public Const FIELD_GLOBAL_TAX_CODE As String = "GLOBAL_TAX_CODE" 'number
		Public Const FIELD_INVOICE_NUMBER As String = "INVOICE_NUMBER" 'text
		Public Const FIELD_INVOICE_DATE As String = "INVOICE_DATE" 'date/time
		''' <summary>
		''' ITEMS_NET and ITEMS_TAX come before INTRASTAT_STATUS, out of alphabetical order, so
		''' position in the list is no guide when searching for a name.
		''' </summary>
		Public Const FIELD_ITEMS_NET As String = "ITEMS_NET" 'number 
		Public Const FIELD_ITEMS_TAX As String = "ITEMS_TAX" 'number
		Public Const FIELD_INTRASTAT_STATUS As String = "INTRASTAT_STATUS" 'number
		Public Const FIELD_NAME As String = "NAME" 'text
		Public Const FIELD_NOTES_1 As String = "NOTES_1" 'text
		Public Const FIELD_NOTES_2 As String = "NOTES_2" 'text
		Public Const FIELD_NOTES_3 As String = "NOTES_3" 'text
		Public Const FIELD_ORDER_DATE As String = "ORDER_DATE" 'date/time
		Public Const FIELD_ORDER_NUMBER As String = "ORDER_NUMBER" 'text
		Public Const FIELD_ORDER_TYPE As String = "ORDER_TYPE" 'text
		''' <summary>
		''' PAYMENT_REF is noted as a number, although ORDER_NUMBER and INVOICE_NUMBER are noted as
		''' text.
		''' </summary>
		Public Const FIELD_PAYMENT_REF As String = "PAYMENT_REF" 'number
		Public Const FIELD_PAYMENT_TYPE As String = "PAYMENT_TYPE" 'number
		Public Const FIELD_PRINTED_CODE As String = "PRINTED_CODE" 'number
		Public Const FIELD_QUOTE_EXPIRY As String = "QUOTE_EXPIRY" 'date/time
		Public Const FIELD_QUOTE_STATUS As String = "QUOTE_STATUS" 'number 
		Public Const FIELD_RECURRING_REFERENCE As String = "RECURRING_REFERENCE" 'number
		Public Const FIELD_SETTLEMENT_DISC_RATE As String = "SETTLEMENT_DISC_RATE" 'number
		Public Const FIELD_SETTLEMENT_DUE_DAYS As String = "SETTLEMENT_DUE_DAYS" 'number
		Public Const FIELD_STATUS As String = "STATUS" 'number
		Public Const FIELD_TAKEN_BY As String = "TAKEN_BY" 'text
		Public Const FIELD_TOTAL_BYTES As String = "TOTAL_BYTES" 'number
	End Class

End Namespace
