'New module to contain special Sage Line 50 product code functions

Public Class SpecialProductCodes

    Public Const M_Message As String = "M"

    Public Const S1_WithTax As String = "S1"
    Public Const S2_NoTax As String = "S2"
    Public Const S3_ServiceWithTax As String = "S3"

    ''' <summary>
    ''' Returns True only for S1, S2 or S3. Any other value, including Nothing, reaches End Function
    ''' and returns the Boolean default, False.
    ''' </summary>
    Public Shared Function IsValidFreeTextItemCode(ByVal value As String) As Boolean
        If value = S1_WithTax _
        Or value = S2_NoTax _
        Or value = S3_ServiceWithTax Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Same pattern: only "M" yields True, and everything else falls through to False.
    ''' </summary>
    Public Shared Function IsValidMessageCode(ByVal value As String) As Boolean
        If value = SpecialProductCodes.M_Message Then Return True
    End Function

End Class
