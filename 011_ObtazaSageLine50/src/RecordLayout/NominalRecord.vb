' Names the columns of a nominal account record as string constants, and each value is the
' identifier without its FIELD_ prefix. Most columns come in monthly series of twelve, MTH1 to
' MTH12: BALANCE, BUDGET, CREDIT, DEBIT and five prior-year series. BALANCE, CREDIT and DEBIT also
' carry BF and FUTURE variants. The constants are listed in text order of their values, so within
' a series MTH10, MTH11 and MTH12 sit between MTH1 and MTH2. Because the values are Const, they
' are compiled into callers, and changing one requires every consuming assembly to be rebuilt.
Namespace RecordLayout

	''' <summary>
	''' The class holds only constants, and each identifier matches its value after FIELD_. New
	''' columns should follow the same rule so that finding a constant by its column name stays
	''' predictable.
	''' </summary>
	Public Class NominalRecord
		Public Const FIELD_ACCOUNT_REF As String = "ACCOUNT_REF"
		Public Const FIELD_ACCOUNT_TYPE As String = "ACCOUNT_TYPE"
		Public Const FIELD_AUDIT_REF As String = "AUDIT_REF"
		''' <summary>
		''' BALANCE has no month suffix and stands apart from the BALANCE_MTHn series. With
		''' BALANCE_BF and BALANCE_FUTURE it gives three balance columns outside the monthly slots.
		''' </summary>
		Public Const FIELD_BALANCE As String = "BALANCE"
		Public Const FIELD_BALANCE_BF As String = "BALANCE_BF"
		Public Const FIELD_BALANCE_FUTURE As String = "BALANCE_FUTURE"
		''' <summary>
		''' Month numbers run from 1 to 12 with no zero padding, so the third month is BALANCE_MTH3,
		''' not BALANCE_MTH03. The same pattern holds for BUDGET, CREDIT, DEBIT and every prior-year
		''' series.
		''' </summary>
		Public Const FIELD_BALANCE_MTH1 As String = "BALANCE_MTH1"
		''' <summary>
		''' MTH10 to MTH12 appear here, ahead of MTH2, only because the list follows the text order
		''' of the values. Month order must not be inferred from position in the list.
		''' </summary>
		Public Const FIELD_BALANCE_MTH10 As String = "BALANCE_MTH10"
		Public Const FIELD_BALANCE_MTH11 As String = "BALANCE_MTH11"
		Public Const FIELD_BALANCE_MTH12 As String = "BALANCE_MTH12"
		Public Const FIELD_BALANCE_MTH2 As String = "BALANCE_MTH2"
		Public Const FIELD_BALANCE_MTH3 As String = "BALANCE_MTH3"
		Public Const FIELD_BALANCE_MTH4 As String = "BALANCE_MTH4"
		Public Const FIELD_BALANCE_MTH5 As String = "BALANCE_MTH5"
		Public Const FIELD_BALANCE_MTH6 As String = "BALANCE_MTH6"
		Public Const FIELD_BALANCE_MTH7 As String = "BALANCE_MTH7"
		Public Const FIELD_BALANCE_MTH8 As String = "BALANCE_MTH8"
		Public Const FIELD_BALANCE_MTH9 As String = "BALANCE_MTH9"
		''' <summary>
		''' BUDGET has twelve monthly slots but, unlike BALANCE, CREDIT and DEBIT, it has no BF or
		''' FUTURE column.
		''' </summary>
		Public Const FIELD_BUDGET_MTH1 As String = "BUDGET_MTH1"
		Public Const FIELD_BUDGET_MTH10 As String = "BUDGET_MTH10"
		Public Const FIELD_BUDGET_MTH11 As String = "BUDGET_MTH11"
		Public Const FIELD_BUDGET_MTH12 As String = "BUDGET_MTH12"
		Public Const FIELD_BUDGET_MTH2 As String = "BUDGET_MTH2"
		Public Const FIELD_BUDGET_MTH3 As String = "BUDGET_MTH3"
		Public Const FIELD_BUDGET_MTH4 As String = "BUDGET_MTH4"
		Public Const FIELD_BUDGET_MTH5 As String = "BUDGET_MTH5"
		Public Const FIELD_BUDGET_MTH6 As String = "BUDGET_MTH6"
		Public Const FIELD_BUDGET_MTH7 As String = "BUDGET_MTH7"
		Public Const FIELD_BUDGET_MTH8 As String = "BUDGET_MTH8"
		Public Const FIELD_BUDGET_MTH9 As String = "BUDGET_MTH9"
		''' <summary>
		''' CREDIT and DEBIT have the same shape: a BF column, a FUTURE column and twelve monthly
		''' columns. Code that reads one series can be mirrored for the other by swapping the
		''' prefix.
		''' </summary>
		Public Const FIELD_CREDIT_BF As String = "CREDIT_BF"
		Public Const FIELD_CREDIT_FUTURE As String = "CREDIT_FUTURE"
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
		Public Const FIELD_DEBIT_BF As String = "DEBIT_BF"
		Public Const FIELD_DEBIT_FUTURE As String = "DEBIT_FUTURE"
		Public Const FIELD_DEBIT_MTH1 As String = "DEBIT_MTH1"
		Public Const FIELD_DEBIT_MTH10 As String = "DEBIT_MTH10"
		Public Const FIELD_DEBIT_MTH11 As String = "DEBIT_MTH11"
		Public Const FIELD_DEBIT_MTH12 As String = "DEBIT_MTH12"
		Public Const FIELD_DEBIT_MTH2 As String = "DEBIT_MTH2"
		Public Const FIELD_DEBIT_MTH3 As String = "DEBIT_MTH3"
		Public Const FIELD_DEBIT_MTH4 As String = "DEBIT_MTH4"
		Public Const FIELD_DEBIT_MTH5 As String = "DEBIT_MTH5"
		Public Const FIELD_DEBIT_MTH6 As String = "DEBIT_MTH6"
		Public Const FIELD_DEBIT_MTH7 As String = "DEBIT_MTH7"
		Public Const FIELD_DEBIT_MTH8 As String = "DEBIT_MTH8"
		Public Const FIELD_DEBIT_MTH9 As String = "DEBIT_MTH9"
		''' <summary>
		''' DELETED_FLAG, EXTERNAL_USAGE, NAME, ACCOUNT_REF and the three SPLIT columns reuse the
		''' same strings as the bank layout, so the class used decides which record a name belongs
		''' to, not the value.
		''' </summary>
		Public Const FIELD_DELETED_FLAG As String = "DELETED_FLAG"
		Public Const FIELD_EXTERNAL_USAGE As String = "EXTERNAL_USAGE"
		Public Const FIELD_FIRST_SPLIT As String = "FIRST_SPLIT"
		Public Const FIELD_LAST_SPLIT As String = "LAST_SPLIT"
		Public Const FIELD_NAME As String = "NAME"
		Public Const FIELD_NO_OF_SPLIT As String = "NO_OF_SPLIT"
		''' <summary>
		''' Prior-year series are numbered 2 to 5 in the name, while the first prior year has no
		''' number at all. For example, its first month is PRIOR_YR_MTH1, not PRIOR_YR1_MTH1.
		''' </summary>
		Public Const FIELD_PRIOR_YR2_MTH1 As String = "PRIOR_YR2_MTH1"
		Public Const FIELD_PRIOR_YR2_MTH10 As String = "PRIOR_YR2_MTH10"
		Public Const FIELD_PRIOR_YR2_MTH11 As String = "PRIOR_YR2_MTH11"
		Public Const FIELD_PRIOR_YR2_MTH12 As String = "PRIOR_YR2_MTH12"
		Public Const FIELD_PRIOR_YR2_MTH2 As String = "PRIOR_YR2_MTH2"
		Public Const FIELD_PRIOR_YR2_MTH3 As String = "PRIOR_YR2_MTH3"
		Public Const FIELD_PRIOR_YR2_MTH4 As String = "PRIOR_YR2_MTH4"
		Public Const FIELD_PRIOR_YR2_MTH5 As String = "PRIOR_YR2_MTH5"
		Public Const FIELD_PRIOR_YR2_MTH6 As String = "PRIOR_YR2_MTH6"
		Public Const FIELD_PRIOR_YR2_MTH7 As String = "PRIOR_YR2_MTH7"
		Public Const FIELD_PRIOR_YR2_MTH8 As String = "PRIOR_YR2_MTH8"
		Public Const FIELD_PRIOR_YR2_MTH9 As String = "PRIOR_YR2_MTH9"
		Public Const FIELD_PRIOR_YR3_MTH1 As String = "PRIOR_YR3_MTH1"
		Public Const FIELD_PRIOR_YR3_MTH10 As String = "PRIOR_YR3_MTH10"
		Public Const FIELD_PRIOR_YR3_MTH11 As String = "PRIOR_YR3_MTH11"
		Public Const FIELD_PRIOR_YR3_MTH12 As String = "PRIOR_YR3_MTH12"
		Public Const FIELD_PRIOR_YR3_MTH2 As String = "PRIOR_YR3_MTH2"
		Public Const FIELD_PRIOR_YR3_MTH3 As String = "PRIOR_YR3_MTH3"
		Public Const FIELD_PRIOR_YR3_MTH4 As String = "PRIOR_YR3_MTH4"
		Public Const FIELD_PRIOR_YR3_MTH5 As String = "PRIOR_YR3_MTH5"
		Public Const FIELD_PRIOR_YR3_MTH6 As String = "PRIOR_YR3_MTH6"
		Public Const FIELD_PRIOR_YR3_MTH7 As String = "PRIOR_YR3_MTH7"
		Public Const FIELD_PRIOR_YR3_MTH8 As String = "PRIOR_YR3_MTH8"
		Public Const FIELD_PRIOR_YR3_MTH9 As String = "PRIOR_YR3_MTH9"
		Public Const FIELD_PRIOR_YR4_MTH1 As String = "PRIOR_YR4_MTH1"
		Public Const FIELD_PRIOR_YR4_MTH10 As String = "PRIOR_YR4_MTH10"
		Public Const FIELD_PRIOR_YR4_MTH11 As String = "PRIOR_YR4_MTH11"
		Public Const FIELD_PRIOR_YR4_MTH12 As String = "PRIOR_YR4_MTH12"
		Public Const FIELD_PRIOR_YR4_MTH2 As String = "PRIOR_YR4_MTH2"
		Public Const FIELD_PRIOR_YR4_MTH3 As String = "PRIOR_YR4_MTH3"
		Public Const FIELD_PRIOR_YR4_MTH4 As String = "PRIOR_YR4_MTH4"
		Public Const FIELD_PRIOR_YR4_MTH5 As String = "PRIOR_YR4_MTH5"
		Public Const FIELD_PRIOR_YR4_MTH6 As String = "PRIOR_YR4_MTH6"
		Public Const FIELD_PRIOR_YR4_MTH7 As String = "PRIOR_YR4_MTH7"
		Public Const FIELD_PRIOR_YR4_MTH8 As String = "PRIOR_YR4_MTH8"
		Public Const FIELD_PRIOR_YR4_MTH9 As String = "PRIOR_YR4_MTH9"
		''' <summary>
		''' PRIOR_YR5 is the highest numbered series. With the unnumbered PRIOR_YR series, that
		''' gives five prior-year blocks of twelve columns, sixty in all.
		''' </summary>
		Public Const FIELD_PRIOR_YR5_MTH1 As String = "PRIOR_YR5_MTH1"
		Public Const FIELD_PRIOR_YR5_MTH10 As String = "PRIOR_YR5_MTH10"
		Public Const FIELD_PRIOR_YR5_MTH11 As String = "PRIOR_YR5_MTH11"
		Public Const FIELD_PRIOR_YR5_MTH12 As String = "PRIOR_YR5_MTH12"
		Public Const FIELD_PRIOR_YR5_MTH2 As String = "PRIOR_YR5_MTH2"
		Public Const FIELD_PRIOR_YR5_MTH3 As String = "PRIOR_YR5_MTH3"
		Public Const FIELD_PRIOR_YR5_MTH4 As String = "PRIOR_YR5_MTH4"
		Public Const FIELD_PRIOR_YR5_MTH5 As String = "PRIOR_YR5_MTH5"
		Public Const FIELD_PRIOR_YR5_MTH6 As String = "PRIOR_YR5_MTH6"
		Public Const FIELD_PRIOR_YR5_MTH7 As String = "PRIOR_YR5_MTH7"
		Public Const FIELD_PRIOR_YR5_MTH8 As String = "PRIOR_YR5_MTH8"
		Public Const FIELD_PRIOR_YR5_MTH9 As String = "PRIOR_YR5_MTH9"
		''' <summary>
		''' The unnumbered series is listed after PRIOR_YR5 rather than before PRIOR_YR2 because of
		''' how the text ordering places the digit against the underscore.
		''' </summary>
		Public Const FIELD_PRIOR_YR_MTH1 As String = "PRIOR_YR_MTH1"
		Public Const FIELD_PRIOR_YR_MTH10 As String = "PRIOR_YR_MTH10"
		Public Const FIELD_PRIOR_YR_MTH11 As String = "PRIOR_YR_MTH11"
		Public Const FIELD_PRIOR_YR_MTH12 As String = "PRIOR_YR_MTH12"
		Public Const FIELD_PRIOR_YR_MTH2 As String = "PRIOR_YR_MTH2"
		Public Const FIELD_PRIOR_YR_MTH3 As String = "PRIOR_YR_MTH3"
		Public Const FIELD_PRIOR_YR_MTH4 As String = "PRIOR_YR_MTH4"
		Public Const FIELD_PRIOR_YR_MTH5 As String = "PRIOR_YR_MTH5"
		Public Const FIELD_PRIOR_YR_MTH6 As String = "PRIOR_YR_MTH6"
		Public Const FIELD_PRIOR_YR_MTH7 As String = "PRIOR_YR_MTH7"
		Public Const FIELD_PRIOR_YR_MTH8 As String = "PRIOR_YR_MTH8"
		Public Const FIELD_PRIOR_YR_MTH9 As String = "PRIOR_YR_MTH9"
		''' <summary>
		''' QUICK_RATIO_FLAG is last in text order, so a new column added after it keeps that order
		''' only if its value sorts later.
		''' </summary>
		Public Const FIELD_QUICK_RATIO_FLAG As String = "QUICK_RATIO_FLAG"
	End Class
End Namespace
