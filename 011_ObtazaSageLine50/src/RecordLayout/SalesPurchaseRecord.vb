' Holds string constants that name the fields of three record layouts, one class per layout: 144
' in SalesPurchaseRecord, 101 in InvoiceRecord and 44 in SalesPostHeaderRecord. Every value equals
' its constant's name with the FIELD_ prefix removed, so FIELD_BANK_IBAN is "BANK_IBAN". The
' classes hold no state and no methods, and callers read the constants through the class name
' wherever a field name is wanted. Some names appear in more than one class with the same text,
' such as ACCOUNT_REF in all three. The choice of class therefore shows which layout is meant, but
' it does not yield a different string.
Namespace RecordLayout

''' <summary>
''' Field names for the account record layout. These are Public Const members, so their values are
''' fixed at build time in any referencing code, and editing a string here reaches other assemblies
''' only after they are rebuilt.
''' </summary>
Public Class SalesPurchaseRecord

    ''' <summary>
    ''' Each string must match the field name exactly. Changing one letter makes the constant name a
    ''' different field, and nothing here checks a value against the layout.
    ''' </summary>
    Public Const FIELD_ACCOUNT_MANAGER As String = "ACCOUNT_MANAGER"
    Public Const FIELD_ACCOUNT_ON_HOLD As String = "ACCOUNT_ON_HOLD"
    Public Const FIELD_ACCOUNT_OPENED As String = "ACCOUNT_OPENED"
    Public Const FIELD_ACCOUNT_REF As String = "ACCOUNT_REF"
    Public Const FIELD_ACCOUNT_STATUS As String = "ACCOUNT_STATUS"
    Public Const FIELD_ACCOUNT_TYPE As String = "ACCOUNT_TYPE"
    ''' <summary>
    ''' ACCOUNT_TYPE and its three ACCOUNT_TYPE_ names are four separate strings. A caller who wants
    ''' a suffixed field uses that constant rather than FIELD_ACCOUNT_TYPE.
    ''' </summary>
    Public Const FIELD_ACCOUNT_TYPE_CUSTOMER As String = "ACCOUNT_TYPE_CUSTOMER"
    Public Const FIELD_ACCOUNT_TYPE_DONOR As String = "ACCOUNT_TYPE_DONOR"
    Public Const FIELD_ACCOUNT_TYPE_MEMBER As String = "ACCOUNT_TYPE_MEMBER"
    ''' <summary>
    ''' The five address names differ only in the trailing digit, so "ADDRESS_" &amp; n for n from 1
    ''' to 5 produces exactly these values, while n = 6 produces a string that no constant here
    ''' holds.
    ''' </summary>
    Public Const FIELD_ADDRESS_1 As String = "ADDRESS_1"
    Public Const FIELD_ADDRESS_2 As String = "ADDRESS_2"
    Public Const FIELD_ADDRESS_3 As String = "ADDRESS_3"
    Public Const FIELD_ADDRESS_4 As String = "ADDRESS_4"
    Public Const FIELD_ADDRESS_5 As String = "ADDRESS_5"
    ''' <summary>
    ''' Only three analysis names exist, so "ANALYSIS_" &amp; 3 is the highest that matches a
    ''' constant.
    ''' </summary>
    Public Const FIELD_ANALYSIS_1 As String = "ANALYSIS_1"
    Public Const FIELD_ANALYSIS_2 As String = "ANALYSIS_2"
    Public Const FIELD_ANALYSIS_3 As String = "ANALYSIS_3"
    ''' <summary>
    ''' FIELD_BACS and FIELD_BACS_REFERENCE are distinct strings. The same holds wherever a short
    ''' name is also the start or end of a longer one, such as FAX and DEL_FAX, or NAME and
    ''' BANK_NAME.
    ''' </summary>
    Public Const FIELD_BACS As String = "BACS"
    Public Const FIELD_BACS_REFERENCE As String = "BACS_REFERENCE"
    Public Const FIELD_BALANCE As String = "BALANCE"
    Public Const FIELD_BANK_ACCOUNT_NAME As String = "BANK_ACCOUNT_NAME"
    Public Const FIELD_BANK_ACCOUNT_NUMBER As String = "BANK_ACCOUNT_NUMBER"
    ''' <summary>
    ''' These three names end REF1 to REF3 with no underscore before the digit, unlike the ADDRESS_
    ''' series. A loop that builds them must omit the underscore: "BANK_ADDITIONAL_REF" &amp; 2
    ''' gives FIELD_BANK_ADDITIONAL_REF2.
    ''' </summary>
    Public Const FIELD_BANK_ADDITIONAL_REF1 As String = "BANK_ADDITIONAL_REF1"
    Public Const FIELD_BANK_ADDITIONAL_REF2 As String = "BANK_ADDITIONAL_REF2"
    Public Const FIELD_BANK_ADDITIONAL_REF3 As String = "BANK_ADDITIONAL_REF3"
    ''' <summary>
    ''' BANK_ADDRESS_1 to BANK_ADDRESS_5 follow the same 1-to-5 numbering as ADDRESS_ and
    ''' DEL_ADDRESS_, with a BANK_ prefix.
    ''' </summary>
    Public Const FIELD_BANK_ADDRESS_1 As String = "BANK_ADDRESS_1"
    Public Const FIELD_BANK_ADDRESS_2 As String = "BANK_ADDRESS_2"
    Public Const FIELD_BANK_ADDRESS_3 As String = "BANK_ADDRESS_3"
    Public Const FIELD_BANK_ADDRESS_4 As String = "BANK_ADDRESS_4"
    Public Const FIELD_BANK_ADDRESS_5 As String = "BANK_ADDRESS_5"
    Public Const FIELD_BANK_BICSWIFT As String = "BANK_BICSWIFT"
    Public Const FIELD_BANK_IBAN As String = "BANK_IBAN"
    Public Const FIELD_BANK_NAME As String = "BANK_NAME"
    Public Const FIELD_BANK_ROLL_NUMBER As String = "BANK_ROLL_NUMBER"
    Public Const FIELD_BANK_SORT_CODE As String = "BANK_SORT_CODE"
    ''' <summary>
    ''' BUILD_SOCIETY_REF and BUILDING_SOCIETY use different stems, BUILD_ against BUILDING_, so
    ''' neither can be formed from the other by adding a suffix.
    ''' </summary>
    Public Const FIELD_BUILD_SOCIETY_REF As String = "BUILD_SOCIETY_REF"
    Public Const FIELD_BUILDING_SOCIETY As String = "BUILDING_SOCIETY"
    Public Const FIELD_CAN_APPLY_CHARGES As String = "CAN_APPLY_CHARGES"
    Public Const FIELD_CONTACT_NAME As String = "CONTACT_NAME"
    Public Const FIELD_COUNTRY_CODE As String = "COUNTRY_CODE"
    Public Const FIELD_CREDIT_APP_RECEIVED As String = "CREDIT_APP_RECEIVED"
    Public Const FIELD_CREDIT_APPLIED_FOR As String = "CREDIT_APPLIED_FOR"
    ''' <summary>
    ''' CREDIT_BF, CREDIT_CF and the twelve CREDIT_MTH names form a set of fourteen. INVOICE_ and
    ''' PAYMENT_ below repeat the same BF, CF and MTH1 to MTH12 shape, giving three parallel sets.
    ''' </summary>
    Public Const FIELD_CREDIT_BF As String = "CREDIT_BF"
    Public Const FIELD_CREDIT_BUREAU As String = "CREDIT_BUREAU"
    Public Const FIELD_CREDIT_CARD_NO As String = "CREDIT_CARD_NO"
    Public Const FIELD_CREDIT_CF As String = "CREDIT_CF"
    Public Const FIELD_CREDIT_LIMIT As String = "CREDIT_LIMIT"
    ''' <summary>
    ''' The month names are listed in text order (MTH1, MTH10, MTH11, MTH12, MTH2 and so on), not
    ''' numeric order. "CREDIT_MTH" &amp; 10 gives "CREDIT_MTH10", which equals FIELD_CREDIT_MTH10.
    ''' The numbers run 1 to 12 with no zero padding, so "CREDIT_MTH01" matches nothing here.
    ''' </summary>
    Public Const FIELD_CREDIT_MTH1 As String = "CREDIT_MTH1"
    Public Const FIELD_CREDIT_MTH10 As String = "CREDIT_MTH10"
    Public Const FIELD_CREDIT_MTH11 As String = "CREDIT_MTH11"
    Public Const FIELD_CREDIT_MTH12 As String = "CREDIT_MTH12"
    Public Const FIELD_CREDIT_MTH2 As String = "CREDIT_MTH2"
    Public Const FIELD_CREDIT_MTH3 As String = "CREDIT_MTH3"
    Public Const FIELD_CREDIT_MTH4 As String = "CREDIT_MTH4"
    Public Const FIELD_CREDIT_MTH5 As String = "CREDIT_MTH5"
    Public Const FIELD_CREDIT_MTH6 As String = "CREDIT_MTH6"
    Public Const FIELD_CREDIT_MTH7 As String = "CREDIT_MTH7"
    Public Const FIELD_CREDIT_MTH8 As String = "CREDIT_MTH8"
    Public Const FIELD_CREDIT_MTH9 As String = "CREDIT_MTH9"
    Public Const FIELD_CREDIT_REFERENCE As String = "CREDIT_REFERENCE"
    Public Const FIELD_CURRENCY As String = "CURRENCY"
    ''' <summary>
    ''' DATE_CREDIT_APP_RECEIVED and CREDIT_APP_RECEIVED are separate names, and the DATE part comes
    ''' as a prefix, not a suffix.
    ''' </summary>
    Public Const FIELD_DATE_CREDIT_APP_RECEIVED As String = "DATE_CREDIT_APP_RECEIVED"
    Public Const FIELD_DECLARATION_VALID_FROM As String = "DECLARATION_VALID_FROM"
    Public Const FIELD_DEF_NOM_CODE As String = "DEF_NOM_CODE"
    Public Const FIELD_DEF_TAX_CODE As String = "DEF_TAX_CODE"
    ''' <summary>
    ''' The DEL_ group puts a DEL_ prefix on NAME, ADDRESS_1 to 5, CONTACT_NAME, TELEPHONE and FAX,
    ''' and each of those unprefixed names is also defined in this class.
    ''' </summary>
    Public Const FIELD_DEL_ADDRESS_1 As String = "DEL_ADDRESS_1"
    Public Const FIELD_DEL_ADDRESS_2 As String = "DEL_ADDRESS_2"
    Public Const FIELD_DEL_ADDRESS_3 As String = "DEL_ADDRESS_3"
    Public Const FIELD_DEL_ADDRESS_4 As String = "DEL_ADDRESS_4"
    Public Const FIELD_DEL_ADDRESS_5 As String = "DEL_ADDRESS_5"
    Public Const FIELD_DEL_CONTACT_NAME As String = "DEL_CONTACT_NAME"
    Public Const FIELD_DEL_FAX As String = "DEL_FAX"
    Public Const FIELD_DEL_NAME As String = "DEL_NAME"
    Public Const FIELD_DEL_TELEPHONE As String = "DEL_TELEPHONE"
    ''' <summary>
    ''' DELETED_FLAG also appears in SalesPostHeaderRecord with the same text.
    ''' </summary>
    Public Const FIELD_DELETED_FLAG As String = "DELETED_FLAG"
    Public Const FIELD_DEPT_NUMBER As String = "DEPT_NUMBER"
    Public Const FIELD_DISCOUNT_RATE As String = "DISCOUNT_RATE"
    Public Const FIELD_DISCOUNT_TYPE As String = "DISCOUNT_TYPE"
    ''' <summary>
    ''' The text is "E_MAIL" with an underscore, so "EMAIL" names nothing defined here.
    ''' </summary>
    Public Const FIELD_E_MAIL As String = "E_MAIL"
    Public Const FIELD_EC_CODE As String = "EC_CODE"
    Public Const FIELD_EXTERNAL_USAGE As String = "EXTERNAL_USAGE"
    Public Const FIELD_FAX As String = "FAX"
    ''' <summary>
    ''' FIRST_HEADER, LAST_HEADER and NO_OF_HEADER form a trio, and SalesPostHeaderRecord has the
    ''' same shape with FIRST_SPLIT, LAST_SPLIT and NO_OF_SPLIT.
    ''' </summary>
    Public Const FIELD_FIRST_HEADER As String = "FIRST_HEADER"
    Public Const FIELD_FIRST_INVOICE As String = "FIRST_INVOICE"
    Public Const FIELD_HOLD_MAIL As String = "HOLD_MAIL"
    Public Const FIELD_INACTIVE As String = "INACTIVE"
    Public Const FIELD_INVOICE_BF As String = "INVOICE_BF"
    Public Const FIELD_INVOICE_CF As String = "INVOICE_CF"
    Public Const FIELD_INVOICE_MTH1 As String = "INVOICE_MTH1"
    Public Const FIELD_INVOICE_MTH10 As String = "INVOICE_MTH10"
    Public Const FIELD_INVOICE_MTH11 As String = "INVOICE_MTH11"
    Public Const FIELD_INVOICE_MTH12 As String = "INVOICE_MTH12"
    Public Const FIELD_INVOICE_MTH2 As String = "INVOICE_MTH2"
    Public Const FIELD_INVOICE_MTH3 As String = "INVOICE_MTH3"
    Public Const FIELD_INVOICE_MTH4 As String = "INVOICE_MTH4"
    Public Const FIELD_INVOICE_MTH5 As String = "INVOICE_MTH5"
    Public Const FIELD_INVOICE_MTH6 As String = "INVOICE_MTH6"
    Public Const FIELD_INVOICE_MTH7 As String = "INVOICE_MTH7"
    Public Const FIELD_INVOICE_MTH8 As String = "INVOICE_MTH8"
    Public Const FIELD_INVOICE_MTH9 As String = "INVOICE_MTH9"
    Public Const FIELD_LAST_CREDIT_REV As String = "LAST_CREDIT_REV"
    Public Const FIELD_LAST_HEADER As String = "LAST_HEADER"
    Public Const FIELD_LAST_INV_DATE As String = "LAST_INV_DATE"
    Public Const FIELD_LAST_PAY_DATE As String = "LAST_PAY_DATE"
    Public Const FIELD_LAST_UPDATED As String = "LAST_UPDATED"
    ''' <summary>
    ''' The three MEMBER_ names and ACCOUNT_TYPE_MEMBER share the MEMBER stem, but it is a prefix
    ''' here and a suffix there.
    ''' </summary>
    Public Const FIELD_MEMBER_REMINDER_DATE As String = "MEMBER_REMINDER_DATE"
    Public Const FIELD_MEMBER_RENEWAL_DATE As String = "MEMBER_RENEWAL_DATE"
    Public Const FIELD_MEMBER_SINCE As String = "MEMBER_SINCE"
    ''' <summary>
    ''' MEMO_OFFSET and MEMO_SIZE are separate names, and this class defines no other MEMO_ name.
    ''' </summary>
    Public Const FIELD_MEMO_OFFSET As String = "MEMO_OFFSET"
    Public Const FIELD_MEMO_SIZE As String = "MEMO_SIZE"
    Public Const FIELD_MODIFY As String = "MODIFY"
    ''' <summary>
    ''' NAME is also defined in InvoiceRecord with the same text.
    ''' </summary>
    Public Const FIELD_NAME As String = "NAME"
    Public Const FIELD_NEXT_CREDIT_REV As String = "NEXT_CREDIT_REV"
    Public Const FIELD_NO_OF_HEADER As String = "NO_OF_HEADER"
    Public Const FIELD_OVERRIDE_PRODUCT_TAX As String = "OVERRIDE_PRODUCT_TAX"
    Public Const FIELD_PAYMENT_BF As String = "PAYMENT_BF"
    Public Const FIELD_PAYMENT_CF As String = "PAYMENT_CF"
    Public Const FIELD_PAYMENT_DUE_DAYS As String = "PAYMENT_DUE_DAYS"
    Public Const FIELD_PAYMENT_MTH1 As String = "PAYMENT_MTH1"
    Public Const FIELD_PAYMENT_MTH10 As String = "PAYMENT_MTH10"
    Public Const FIELD_PAYMENT_MTH11 As String = "PAYMENT_MTH11"
    Public Const FIELD_PAYMENT_MTH12 As String = "PAYMENT_MTH12"
    Public Const FIELD_PAYMENT_MTH2 As String = "PAYMENT_MTH2"
    Public Const FIELD_PAYMENT_MTH3 As String = "PAYMENT_MTH3"
    Public Const FIELD_PAYMENT_MTH4 As String = "PAYMENT_MTH4"
    Public Const FIELD_PAYMENT_MTH5 As String = "PAYMENT_MTH5"
    Public Const FIELD_PAYMENT_MTH6 As String = "PAYMENT_MTH6"
    Public Const FIELD_PAYMENT_MTH7 As String = "PAYMENT_MTH7"
    Public Const FIELD_PAYMENT_MTH8 As String = "PAYMENT_MTH8"
    Public Const FIELD_PAYMENT_MTH9 As String = "PAYMENT_MTH9"
    Public Const FIELD_PRICE_LIST_REF As String = "PRICE_LIST_REF"
    Public Const FIELD_PRIOR_YEAR As String = "PRIOR_YEAR"
    Public Const FIELD_SALES_REP As String = "SALES_REP"
    ''' <summary>
    ''' SETTLEMENT_DISC_RATE and SETTLEMENT_DUE_DAYS are repeated in InvoiceRecord with identical
    ''' text.
    ''' </summary>
    Public Const FIELD_SETTLEMENT_DISC_RATE As String = "SETTLEMENT_DISC_RATE"
    Public Const FIELD_SETTLEMENT_DUE_DAYS As String = "SETTLEMENT_DUE_DAYS"
    Public Const FIELD_TELEPHONE As String = "TELEPHONE"
    ''' <summary>
    ''' Only the second telephone name is numbered. The first is plain TELEPHONE, so "TELEPHONE_"
    ''' &amp; 1 matches nothing here.
    ''' </summary>
    Public Const FIELD_TELEPHONE_2 As String = "TELEPHONE_2"
    Public Const FIELD_TERMS As String = "TERMS"
    Public Const FIELD_TERMS_AGREED_FLAG As String = "TERMS_AGREED_FLAG"
    Public Const FIELD_TRADE_CONTACT As String = "TRADE_CONTACT"
    ''' <summary>
    ''' TURNOVER_MTD and TURNOVER_YTD differ only in the first letter of their suffix.
    ''' </summary>
    Public Const FIELD_TURNOVER_MTD As String = "TURNOVER_MTD"
    Public Const FIELD_TURNOVER_YTD As String = "TURNOVER_YTD"
    Public Const FIELD_VAT_REG_NUMBER As String = "VAT_REG_NUMBER"
    Public Const FIELD_WWW As String = "WWW"

End Class

''' <summary>
''' Field names for the invoice layout. The constants are kept in groups, so related names such as
''' the NET, TAX and GROSS triples sit together.
''' </summary>
Public Class InvoiceRecord

    ''' <summary>
    ''' INVOICE_TYPE_CODE, INVOICE_TYPE and INVOICE_OR_CREDIT are three distinct names, and each is
    ''' reached only through its own constant.
    ''' </summary>
    Public Const FIELD_INVOICE_NUMBER As String = "INVOICE_NUMBER"
    Public Const FIELD_INVOICE_TYPE_CODE As String = "INVOICE_TYPE_CODE"
    Public Const FIELD_INVOICE_TYPE As String = "INVOICE_TYPE"
    Public Const FIELD_INVOICE_OR_CREDIT As String = "INVOICE_OR_CREDIT"
    Public Const FIELD_INVOICE_DATE As String = "INVOICE_DATE"
    ''' <summary>
    ''' ACCOUNT_REF, NAME, ADDRESS_1 to 5, DEL_NAME, DEL_ADDRESS_1 to 5, CONTACT_NAME, CURRENCY and
    ''' the two SETTLEMENT_ names hold the same text as in SalesPurchaseRecord, so the constant from
    ''' either class yields the same string.
    ''' </summary>
    Public Const FIELD_ACCOUNT_REF As String = "ACCOUNT_REF"
    Public Const FIELD_NAME As String = "NAME"
    Public Const FIELD_ADDRESS_1 As String = "ADDRESS_1"
    Public Const FIELD_ADDRESS_2 As String = "ADDRESS_2"
    Public Const FIELD_ADDRESS_3 As String = "ADDRESS_3"
    Public Const FIELD_ADDRESS_4 As String = "ADDRESS_4"
    Public Const FIELD_ADDRESS_5 As String = "ADDRESS_5"
    ''' <summary>
    ''' C_ADDRESS_1 to 5 form a third address series beside ADDRESS_ and DEL_ADDRESS_, and all three
    ''' series are numbered 1 to 5.
    ''' </summary>
    Public Const FIELD_C_ADDRESS_1 As String = "C_ADDRESS_1"
    Public Const FIELD_C_ADDRESS_2 As String = "C_ADDRESS_2"
    Public Const FIELD_C_ADDRESS_3 As String = "C_ADDRESS_3"
    Public Const FIELD_C_ADDRESS_4 As String = "C_ADDRESS_4"
    Public Const FIELD_C_ADDRESS_5 As String = "C_ADDRESS_5"
    Public Const FIELD_DEL_NAME As String = "DEL_NAME"
    Public Const FIELD_DEL_ADDRESS_1 As String = "DEL_ADDRESS_1"
    Public Const FIELD_DEL_ADDRESS_2 As String = "DEL_ADDRESS_2"
    Public Const FIELD_DEL_ADDRESS_3 As String = "DEL_ADDRESS_3"
    Public Const FIELD_DEL_ADDRESS_4 As String = "DEL_ADDRESS_4"
    Public Const FIELD_DEL_ADDRESS_5 As String = "DEL_ADDRESS_5"
    ''' <summary>
    ''' ORDER_NUMBER_NUMERIC is ORDER_NUMBER with a _NUMERIC suffix, and the two are separate names.
    ''' </summary>
    Public Const FIELD_ORDER_NUMBER As String = "ORDER_NUMBER"
    Public Const FIELD_ORDER_NUMBER_NUMERIC As String = "ORDER_NUMBER_NUMERIC"
    Public Const FIELD_CONTACT_NAME As String = "CONTACT_NAME"
    Public Const FIELD_TAKEN_BY As String = "TAKEN_BY"
    Public Const FIELD_CUST_ORDER_NUMBER As String = "CUST_ORDER_NUMBER"
    Public Const FIELD_CUST_TEL_NUMBER As String = "CUST_TEL_NUMBER"
    ''' <summary>
    ''' The notes series runs only from NOTES_1 to NOTES_3.
    ''' </summary>
    Public Const FIELD_NOTES_1 As String = "NOTES_1"
    Public Const FIELD_NOTES_2 As String = "NOTES_2"
    Public Const FIELD_NOTES_3 As String = "NOTES_3"
    Public Const FIELD_CUST_DISC_RATE As String = "CUST_DISC_RATE"
    ''' <summary>
    ''' The ITEMS_, CARR_ and INVOICE_ groups each come as NET, TAX and GROSS, once with a FOREIGN_
    ''' prefix and once without, for eighteen names in all. For example, "FOREIGN_" &amp;
    ''' "CARR_GROSS" gives FIELD_FOREIGN_CARR_GROSS.
    ''' </summary>
    Public Const FIELD_FOREIGN_ITEMS_NET As String = "FOREIGN_ITEMS_NET"
    Public Const FIELD_FOREIGN_ITEMS_TAX As String = "FOREIGN_ITEMS_TAX"
    Public Const FIELD_FOREIGN_ITEMS_GROSS As String = "FOREIGN_ITEMS_GROSS"
    Public Const FIELD_ITEMS_NET As String = "ITEMS_NET"
    Public Const FIELD_ITEMS_TAX As String = "ITEMS_TAX"
    Public Const FIELD_ITEMS_GROSS As String = "ITEMS_GROSS"
    ''' <summary>
    ''' TAX_RATE_, NET_AMOUNT_ and TAX_AMOUNT_ each run 1 to 5. For n = 3 the names are
    ''' "TAX_RATE_3", "NET_AMOUNT_3" and "TAX_AMOUNT_3", and an n outside 1 to 5 matches no
    ''' constant.
    ''' </summary>
    Public Const FIELD_TAX_RATE_1 As String = "TAX_RATE_1"
    Public Const FIELD_TAX_RATE_2 As String = "TAX_RATE_2"
    Public Const FIELD_TAX_RATE_3 As String = "TAX_RATE_3"
    Public Const FIELD_TAX_RATE_4 As String = "TAX_RATE_4"
    Public Const FIELD_TAX_RATE_5 As String = "TAX_RATE_5"
    Public Const FIELD_NET_AMOUNT_1 As String = "NET_AMOUNT_1"
    Public Const FIELD_NET_AMOUNT_2 As String = "NET_AMOUNT_2"
    Public Const FIELD_NET_AMOUNT_3 As String = "NET_AMOUNT_3"
    Public Const FIELD_NET_AMOUNT_4 As String = "NET_AMOUNT_4"
    Public Const FIELD_NET_AMOUNT_5 As String = "NET_AMOUNT_5"
    Public Const FIELD_TAX_AMOUNT_1 As String = "TAX_AMOUNT_1"
    Public Const FIELD_TAX_AMOUNT_2 As String = "TAX_AMOUNT_2"
    Public Const FIELD_TAX_AMOUNT_3 As String = "TAX_AMOUNT_3"
    Public Const FIELD_TAX_AMOUNT_4 As String = "TAX_AMOUNT_4"
    Public Const FIELD_TAX_AMOUNT_5 As String = "TAX_AMOUNT_5"
    ''' <summary>
    ''' The GLOBAL_ names and the CARR_ names below share the suffixes NOM_CODE, TAX_CODE,
    ''' DEPT_NUMBER and DEPT_NAME, and only GLOBAL_ adds DETAILS.
    ''' </summary>
    Public Const FIELD_GLOBAL_NOM_CODE As String = "GLOBAL_NOM_CODE"
    Public Const FIELD_GLOBAL_DETAILS As String = "GLOBAL_DETAILS"
    Public Const FIELD_GLOBAL_TAX_CODE As String = "GLOBAL_TAX_CODE"
    Public Const FIELD_GLOBAL_DEPT_NUMBER As String = "GLOBAL_DEPT_NUMBER"
    Public Const FIELD_GLOBAL_DEPT_NAME As String = "GLOBAL_DEPT_NAME"
    Public Const FIELD_COURIER_NUMBER As String = "COURIER_NUMBER"
    Public Const FIELD_COURIER_NAME As String = "COURIER_NAME"
    Public Const FIELD_CONSIGNMENT As String = "CONSIGNMENT"
    Public Const FIELD_CARR_NOM_CODE As String = "CARR_NOM_CODE"
    Public Const FIELD_CARR_TAX_CODE As String = "CARR_TAX_CODE"
    Public Const FIELD_CARR_DEPT_NUMBER As String = "CARR_DEPT_NUMBER"
    Public Const FIELD_CARR_DEPT_NAME As String = "CARR_DEPT_NAME"
    Public Const FIELD_FOREIGN_CARR_NET As String = "FOREIGN_CARR_NET"
    Public Const FIELD_FOREIGN_CARR_TAX As String = "FOREIGN_CARR_TAX"
    Public Const FIELD_FOREIGN_CARR_GROSS As String = "FOREIGN_CARR_GROSS"
    Public Const FIELD_CARR_NET As String = "CARR_NET"
    Public Const FIELD_CARR_TAX As String = "CARR_TAX"
    Public Const FIELD_CARR_GROSS As String = "CARR_GROSS"
    Public Const FIELD_FOREIGN_INVOICE_NET As String = "FOREIGN_INVOICE_NET"
    Public Const FIELD_FOREIGN_INVOICE_TAX As String = "FOREIGN_INVOICE_TAX"
    Public Const FIELD_FOREIGN_INVOICE_GROSS As String = "FOREIGN_INVOICE_GROSS"
    Public Const FIELD_INVOICE_NET As String = "INVOICE_NET"
    Public Const FIELD_INVOICE_TAX As String = "INVOICE_TAX"
    Public Const FIELD_INVOICE_GROSS As String = "INVOICE_GROSS"
    ''' <summary>
    ''' Only BASE_TOT_TAX and BASE_TOT_NET exist, and no BASE_TOT_GROSS is defined.
    ''' </summary>
    Public Const FIELD_BASE_TOT_TAX As String = "BASE_TOT_TAX"
    Public Const FIELD_BASE_TOT_NET As String = "BASE_TOT_NET"
    Public Const FIELD_CURRENCY As String = "CURRENCY"
    ''' <summary>
    ''' CURRENCY and CURRENCY_TYPE are separate names. SalesPostHeaderRecord pairs CURRENCY with
    ''' CURRENCY_USED instead.
    ''' </summary>
    Public Const FIELD_CURRENCY_TYPE As String = "CURRENCY_TYPE"
    ''' <summary>
    ''' EURO_GROSS, EURO_RATE and FOREIGN_RATE are also in SalesPostHeaderRecord with the same text.
    ''' </summary>
    Public Const FIELD_EURO_GROSS As String = "EURO_GROSS"
    Public Const FIELD_EURO_RATE As String = "EURO_RATE"
    Public Const FIELD_FOREIGN_RATE As String = "FOREIGN_RATE"
    Public Const FIELD_SETTLEMENT_DUE_DAYS As String = "SETTLEMENT_DUE_DAYS"
    Public Const FIELD_SETTLEMENT_DISC_RATE As String = "SETTLEMENT_DISC_RATE"
    ''' <summary>
    ''' The disc amount, total and prepaid names each come in a FOREIGN_ form and a plain form.
    ''' FOREIGN_AMOUNT_PREPAID pairs with AMOUNT_PREPAID, which has no SETTLEMENT_ stem.
    ''' </summary>
    Public Const FIELD_FOREIGN_SETTLEMENT_DISC_AMOUNT As String = "FOREIGN_SETTLEMENT_DISC_AMOUNT"
    Public Const FIELD_FOREIGN_SETTLEMENT_TOTAL As String = "FOREIGN_SETTLEMENT_TOTAL"
    Public Const FIELD_FOREIGN_AMOUNT_PREPAID As String = "FOREIGN_AMOUNT_PREPAID"
    Public Const FIELD_SETTLEMENT_DISC_AMOUNT As String = "SETTLEMENT_DISC_AMOUNT"
    Public Const FIELD_SETTLEMENT_TOTAL As String = "SETTLEMENT_TOTAL"
    Public Const FIELD_AMOUNT_PREPAID As String = "AMOUNT_PREPAID"
    Public Const FIELD_PAYMENT_REF As String = "PAYMENT_REF"
    ''' <summary>
    ''' PRINTED and POSTED each have a _CODE companion, giving four distinct names.
    ''' </summary>
    Public Const FIELD_PRINTED As String = "PRINTED"
    Public Const FIELD_PRINTED_CODE As String = "PRINTED_CODE"
    Public Const FIELD_POSTED As String = "POSTED"
    Public Const FIELD_POSTED_CODE As String = "POSTED_CODE"
    Public Const FIELD_QUOTE_EXPIRY_DATE As String = "QUOTE_EXPIRY_DATE"
    Public Const FIELD_QUOTE_STATUS As String = "QUOTE_STATUS"
    Public Const FIELD_RECURRING_REF As String = "RECURRING_REF"

End Class

''' <summary>
''' Field names for the SalesPostHeaderRecord layout. ACCOUNT_REF and CURRENCY match both other
''' classes, and DELETED_FLAG matches SalesPurchaseRecord.
''' </summary>
Public Class SalesPostHeaderRecord

    Public Const FIELD_ACCOUNT_REF As String = "ACCOUNT_REF"
    ''' <summary>
    ''' AMOUNT_PAID, NET_AMOUNT and TAX_AMOUNT each have a FOREIGN_ twin. FOREIGN_GROSS has no plain
    ''' GROSS partner in this class.
    ''' </summary>
    Public Const FIELD_AMOUNT_PAID As String = "AMOUNT_PAID"
    Public Const FIELD_BANK_CODE As String = "BANK_CODE"
    Public Const FIELD_BANK_FLAG As String = "BANK_FLAG"
    Public Const FIELD_CURRENCY As String = "CURRENCY"
    Public Const FIELD_CURRENCY_USED As String = "CURRENCY_USED"
    ''' <summary>
    ''' DATE is the bare stem of DATE_DUE, DATE_FORECAST and DATE_LAST_CHARGE, while POSTED_DATE and
    ''' RECON_DATE put DATE last.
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
    ''' <summary>
    ''' NEXT_ and PREV_ each cover ACCOUNT and BANK, giving four names.
    ''' </summary>
    Public Const FIELD_NEXT_ACCOUNT As String = "NEXT_ACCOUNT"
    Public Const FIELD_NEXT_BANK As String = "NEXT_BANK"
    Public Const FIELD_NO_DISPUTED As String = "NO_DISPUTED"
    Public Const FIELD_NO_OF_SPLIT As String = "NO_OF_SPLIT"
    ''' <summary>
    ''' PAID_FLAG, PRINTED_FLAG, BANK_FLAG, VAT_FLAG and DELETED_FLAG share the _FLAG suffix.
    ''' InvoiceRecord uses PRINTED and PRINTED_CODE instead, so the text PRINTED_FLAG appears only
    ''' in this class.
    ''' </summary>
    Public Const FIELD_PAID_FLAG As String = "PAID_FLAG"
    Public Const FIELD_POSTED_DATE As String = "POSTED_DATE"
    Public Const FIELD_POSTING_LOCATION As String = "POSTING_LOCATION"
    Public Const FIELD_PREV_ACCOUNT As String = "PREV_ACCOUNT"
    Public Const FIELD_PREV_BANK As String = "PREV_BANK"
    Public Const FIELD_PRINTED_FLAG As String = "PRINTED_FLAG"
    Public Const FIELD_RECON_DATE As String = "RECON_DATE"
    Public Const FIELD_TAX_AMOUNT As String = "TAX_AMOUNT"
    Public Const FIELD_TYPE As String = "TYPE"
    Public Const FIELD_UNIQUE_REF As String = "UNIQUE_REF"
    Public Const FIELD_USER_NAME As String = "USER_NAME"
    Public Const FIELD_VAT_FLAG As String = "VAT_FLAG"
End Class

End Namespace
