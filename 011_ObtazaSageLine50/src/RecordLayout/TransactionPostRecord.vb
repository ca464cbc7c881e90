Namespace RecordLayout
''' <summary>
''' Field-name constants used as keys into SDO Fields collections. Each value must match the SDO
''' field name exactly, or the Fields lookup will not find the field.
''' </summary>
Public Class TransactionPostRecord
    ''' <summary>
    ''' Also used for bank record lookups in MySage.GetBank, which share this field name.
    ''' </summary>
    Public Const FIELD_ACCOUNT_REF As String = "ACCOUNT_REF"
    ''' <summary>
    ''' Every value here equals its constant's name with the FIELD_ prefix removed, so new entries
    ''' should follow that pattern. Because these are Const, each caller compiles the string into
    ''' its own code, so changing a value means rebuilding every assembly that uses it.
    ''' </summary>
    Public Const FIELD_AMOUNT_PAID As String = "AMOUNT_PAID"
    Public Const FIELD_BANK_CODE As String = "BANK_CODE"
    Public Const FIELD_BANK_FLAG As String = "BANK_FLAG"
    Public Const FIELD_CURRENCY As String = "CURRENCY"
    Public Const FIELD_CURRENCY_USED As String = "CURRENCY_USED"
    ''' <summary>
    ''' DATE and its longer relatives DATE_DUE, DATE_FORECAST and DATE_LAST_CHARGE are distinct
    ''' keys. The lookup needs the whole name, so DATE never reaches DATE_DUE.
    ''' </summary>
    Public Const FIELD_DATE As String = "DATE"
    Public Const FIELD_DATE_DUE As String = "DATE_DUE"
    Public Const FIELD_DATE_FORECAST As String = "DATE_FORECAST"
    Public Const FIELD_DATE_LAST_CHARGE As String = "DATE_LAST_CHARGE"
    Public Const FIELD_DELETED_FLAG As String = "DELETED_FLAG"
    Public Const FIELD_DETAILS As String = "DETAILS"
    Public Const FIELD_ELEC_TRANS As String = "ELEC_TRANS"
    Public Const FIELD_EURO_GROSS As String = "EURO_GROSS"
    Public Const FIELD_EURO_RATE As String = "EURO_RATE"
    Public Const FIELD_FINANCE_CHARGE As String = "FINANCE_CHARGE"
    Public Const FIELD_FIRST_SPLIT As String = "FIRST_SPLIT"
    Public Const FIELD_FORECAST_INCLUDE As String = "FORECAST_INCLUDE"
    ''' <summary>
    ''' Each FOREIGN_ key is a separate field from its unprefixed counterpart, such as AMOUNT_PAID
    ''' and NET_AMOUNT, so reading both values takes two lookups.
    ''' </summary>
    Public Const FIELD_FOREIGN_AMOUNT_PAID As String = "FOREIGN_AMOUNT_PAID"
    Public Const FIELD_FOREIGN_GROSS As String = "FOREIGN_GROSS"
    Public Const FIELD_FOREIGN_NET_AMOUNT As String = "FOREIGN_NET_AMOUNT"
    Public Const FIELD_FOREIGN_RATE As String = "FOREIGN_RATE"
    Public Const FIELD_FOREIGN_TAX_AMOUNT As String = "FOREIGN_TAX_AMOUNT"
    Public Const FIELD_INTEREST_RATE As String = "INTEREST_RATE"
    Public Const FIELD_INV_REF As String = "INV_REF"
    Public Const FIELD_JOB_REFERENCE As String = "JOB_REFERENCE"
    Public Const FIELD_LAST_SPLIT As String = "LAST_SPLIT"
    Public Const FIELD_NET_AMOUNT As String = "NET_AMOUNT"
    Public Const FIELD_NEXT_ACCOUNT As String = "NEXT_ACCOUNT"
    Public Const FIELD_NEXT_BANK As String = "NEXT_BANK"
    Public Const FIELD_NO_DISPUTED As String = "NO_DISPUTED"
    Public Const FIELD_NO_OF_SPLIT As String = "NO_OF_SPLIT"
    Public Const FIELD_PAID_FLAG As String = "PAID_FLAG"
    Public Const FIELD_POSTED_DATE As String = "POSTED_DATE"
    Public Const FIELD_POSTING_LOCATION As String = "POSTING_LOCATION"
    Public Const FIELD_PREV_ACCOUNT As String = "PREV_ACCOUNT"
    Public Const FIELD_PREV_BANK As String = "PREV_BANK"
    Public Const FIELD_PRINTED_FLAG As String = "PRINTED_FLAG"
    Public Const FIELD_RECON_DATE As String = "RECON_DATE"
    Public Const FIELD_TAX_AMOUNT As String = "TAX_AMOUNT"
    ''' <summary>
    ''' Keeping short words such as TYPE behind named constants means a misspelled constant fails at
    ''' compile time, whereas a misspelled bare literal would only fail when the lookup runs.
    ''' </summary>
    Public Const FIELD_TYPE As String = "TYPE"
    Public Const FIELD_UNIQUE_REF As String = "UNIQUE_REF"
    Public Const FIELD_USER_NAME As String = "USER_NAME"
    ''' <summary>
    ''' The constants are in alphabetical order of value, from ACCOUNT_REF to VAT_FLAG. A new one
    ''' belongs in its sorted place, where a duplicate value would sit next to its twin.
    ''' </summary>
    Public Const FIELD_VAT_FLAG As String = "VAT_FLAG"
End Class
End Namespace
