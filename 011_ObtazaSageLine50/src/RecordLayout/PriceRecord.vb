Namespace RecordLayout
''' <summary>
''' Layout of the Sage 50 "Prices" database table
''' </summary>
Public Class PriceRecord

	''' <summary>
	''' A key of the price list record
	''' </summary>
    Public Const FILED_TYPE As String = "TYPE"
	''' <summary>
	''' A key of the price list record.  Same as PriceListRecord.FILED_PRICING_REF
	''' </summary>
    Public Const FILED_PRICING_REF As String = "PRICING_REF"
	''' <summary>
	''' Stock code for the stock record that the price applies to
	''' </summary>
    Public Const FILED_STOCK_CODE As String = "STOCK_CODE"
	''' <summary>
	''' Calculation method (integer)
	''' </summary>
	Public Const FILED_CALC_METHOD As String = "CALC_METHOD"
	''' <summary>
	''' Calculation value (double)
	''' </summary>
	Public Const FILED_CALC_VALUE As String = "CALC_VALUE"
	''' <summary>
	''' Price (double)
	''' </summary>
	Public Const FILED_STORED_PRICE As String = "STORED_PRICE"
	''' <summary>
	''' These values (integers) are used for the defining rounding rules (if any) associated with
	''' the given price list
	''' </summary>
	Public Const FILED_ROUNDER_METHOD As String = "ROUNDER_METHOD"
	''' <summary>
	''' These values (integers) are used for the defining rounding rules (if any) associated with
	''' the given price list
	''' </summary>
	Public Const FILED_ROUNDER_DIRECTION As String = "ROUNDER_DIRECTION"
	''' <summary>
	''' These values (integers) are used for the defining rounding rules (if any) associated with
	''' the given price list
	''' </summary>
	Public Const FILED_ROUNDER_MULTIPLE_OF As String = "ROUNDER_MULTIPLE_OF"
	''' <summary>
	''' These values (integers) are used for the defining rounding rules (if any) associated with
	''' the given price list
	''' </summary>
	Public Const FILED_ROUNDER_ADJUSTMENT As String = "ROUNDER_ADJUSTMENT"

End Class
End Namespace
