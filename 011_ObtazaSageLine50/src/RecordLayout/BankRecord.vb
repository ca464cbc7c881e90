' Names the columns of a bank account record as string constants, and each value is the identifier
' with its FIELD_ prefix removed. Because they are Const, the values are compiled into calling
' code, so changing one means rebuilding every assembly that reads it. Several values, such as
' NAME, ACCOUNT_REF, DELETED_FLAG and EXTERNAL_USAGE, recur in other layout classes with the same
' text, so the string alone does not tell which record a column belongs to.
Namespace RecordLayout

	''' <summary>
	''' The class holds only constants, listed in alphabetical order of their values. A new column
	''' should keep that order so that duplicates stay easy to spot.
	''' </summary>
	Public Class BankRecord
		Public Const FIELD_ACCOUNT_NAME As String = "ACCOUNT_NAME"
		Public Const FIELD_ACCOUNT_NUMBER As String = "ACCOUNT_NUMBER"
		Public Const FIELD_ACCOUNT_REF As String = "ACCOUNT_REF"
		Public Const FIELD_ACCOUNT_TYPE As String = "ACCOUNT_TYPE"
		Public Const FIELD_ADDRESS_1 As String = "ADDRESS_1"
		Public Const FIELD_ADDRESS_2 As String = "ADDRESS_2"
		Public Const FIELD_ADDRESS_3 As String = "ADDRESS_3"
		Public Const FIELD_ADDRESS_4 As String = "ADDRESS_4"
		Public Const FIELD_ADDRESS_5 As String = "ADDRESS_5"
		Public Const FIELD_BANK_REF As String = "BANK_REF"
		Public Const FIELD_CONTACT_NAME As String = "CONTACT_NAME"
		Public Const FIELD_CURRENCY As String = "CURRENCY"
		Public Const FIELD_DELETED_FLAG As String = "DELETED_FLAG"
		Public Const FIELD_E_MAIL As String = "E_MAIL"
		Public Const FIELD_ELEC_TRANS As String = "ELEC_TRANS"
		Public Const FIELD_EXPIRY_DATE As String = "EXPIRY_DATE"
		Public Const FIELD_EXTERNAL_USAGE As String = "EXTERNAL_USAGE"
		Public Const FIELD_FAX As String = "FAX"
		Public Const FIELD_FIRST_SPLIT As String = "FIRST_SPLIT"
		Public Const FIELD_FOREIGN_BALANCE As String = "FOREIGN_BALANCE"
		Public Const FIELD_LAST_SPLIT As String = "LAST_SPLIT"
		Public Const FIELD_NAME As String = "NAME"
		Public Const FIELD_NEXT_CHQ_NO As String = "NEXT_CHQ_NO"
		Public Const FIELD_NEXT_DEP_NO As String = "NEXT_DEP_NO"
		Public Const FIELD_NEXT_WITHDRAWAL_NO As String = "NEXT_WITHDRAWAL_NO"
		Public Const FIELD_NO_OF_SPLIT As String = "NO_OF_SPLIT"
		Public Const FIELD_NO_OF_TRAN As String = "NO_OF_TRAN"
		Public Const FIELD_NO_OF_UNRECONCILED_ITEMS As String = "NO_OF_UNRECONCILED_ITEMS"
		Public Const FIELD_NO_RECONCILIATION_FLAG As String = "NO_RECONCILIATION_FLAG"
		Public Const FIELD_OVERDRAFT_LIMIT As String = "OVERDRAFT_LIMIT"
		Public Const FIELD_SORT_CODE As String = "SORT_CODE"
		Public Const FIELD_TELEPHONE As String = "TELEPHONE"
		Public Const FIELD_WWW As String = "WWW"

	End Class

End Namespace
