' Names the columns of a sales posting split record as string constants that equal their
' identifiers without the FIELD_ prefix, listed in alphabetical order of value. Several names,
' including DATE, TYPE, STATUS, NET_AMOUNT, TAX_AMOUNT, TAX_CODE, DEPT_NUMBER and DELETED_FLAG,
' occur in other layout classes with the same text. A string therefore identifies a column only
' within its class. Being constants, the values are compiled into callers.
Namespace RecordLayout

	''' <summary>
	''' Format of the Sage 50 "Sales Postings Split Data" table
	''' </summary>
	Public Class SalesPostSplitDataRecord

		Public Const FIELD_AMOUNT_PAID As String = "AMOUNT_PAID"
		Public Const FIELD_BANK_FLAG As String = "BANK_FLAG"
		Public Const FIELD_DATE As String = "DATE"
		Public Const FIELD_DELETED_FLAG As String = "DELETED_FLAG"
		Public Const FIELD_DEPT_NUMBER As String = "DEPT_NUMBER"
		Public Const FIELD_DETAILS As String = "DETAILS"
		Public Const FIELD_DISPUTE_TYPE As String = "DISPUTE_TYPE"
		Public Const FIELD_DOCTOR_LINK As String = "DOCTOR_LINK"
		Public Const FIELD_FIRST_USAGE As String = "FIRST_USAGE"
		''' <summary>
		''' Each FOREIGN_ column has an unprefixed column with the same stem in this class
		''' (AMOUNT_PAID, NET_AMOUNT and TAX_AMOUNT), and the two are stored separately.
		''' </summary>
		Public Const FIELD_FOREIGN_AMOUNT_PAID As String = "FOREIGN_AMOUNT_PAID"
		Public Const FIELD_FOREIGN_NET_AMOUNT As String = "FOREIGN_NET_AMOUNT"
		Public Const FIELD_FOREIGN_TAX_AMOUNT As String = "FOREIGN_TAX_AMOUNT"
		Public Const FIELD_FUND_NUMBER As String = "FUND_NUMBER"
		Public Const FIELD_HEADER_NUMBER As String = "HEADER_NUMBER"
		Public Const FIELD_INTERNAL_REF As String = "INTERNAL_REF"
		Public Const FIELD_LAST_USAGE As String = "LAST_USAGE"
		Public Const FIELD_NET_AMOUNT As String = "NET_AMOUNT"
		''' <summary>
		''' NEXT_NOMINAL, NEXT_SPLIT, PREV_NOMINAL and PREV_SPLIT form two NEXT and PREV pairs of
		''' column names.
		''' </summary>
		Public Const FIELD_NEXT_NOMINAL As String = "NEXT_NOMINAL"
		Public Const FIELD_NEXT_SPLIT As String = "NEXT_SPLIT"
		Public Const FIELD_NO_OF_USAGE As String = "NO_OF_USAGE"
		Public Const FIELD_NOMINAL_CODE As String = "NOMINAL_CODE"
		Public Const FIELD_PAID_FLAG As String = "PAID_FLAG"
		Public Const FIELD_POSTED_DATE As String = "POSTED_DATE"
		Public Const FIELD_PREV_NOMINAL As String = "PREV_NOMINAL"
		Public Const FIELD_PREV_SPLIT As String = "PREV_SPLIT"
		Public Const FIELD_STATUS As String = "STATUS"
		Public Const FIELD_TAX_AMOUNT As String = "TAX_AMOUNT"
		Public Const FIELD_TAX_CODE As String = "TAX_CODE"
		Public Const FIELD_TRAN_NUMBER As String = "TRAN_NUMBER"
		Public Const FIELD_TYPE As String = "TYPE"
        Public Const FIELD_UNIQUE_REF As String = "UNIQUE_REF"
        Public Const FIELD_USER_NAME As String = "USER_NAME"
		Public Const FIELD_VAT_FLAG As String = "VAT_FLAG"
		Public Const FIELD_VAT_RECONCILED_DATE As String = "VAT_RECONCILED_DATE"

	End Class

End Namespace
