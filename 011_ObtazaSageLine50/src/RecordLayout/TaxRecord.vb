' Names the three tax record columns as string constants: TAX_CODE, TAX_RATE and DESCRIPTION.
Namespace RecordLayout
	
	Public Class TaxRecord

		Public Const FIELD_TAX_CODE As String = "TAX_CODE"
		Public Const FIELD_TAX_RATE As String = "TAX_RATE"
		Public Const FIELD_DESCRIPTION As String = "DESCRIPTION"

	End Class

End Namespace
