' Names the three department record columns as string constants that match their identifiers.
Namespace RecordLayout
	
	Public Class DepartmentRecord

		Public Const FIELD_DEPT_REF As String = "DEPT_REF"
		Public Const FIELD_NAME As String = "NAME"
		Public Const FIELD_NUMBER As String = "NUMBER"

	End Class
	
End Namespace
