Namespace RecordLayout
''' <summary>
''' Layout of the Sage 50 "Price List Master" database table
''' </summary>
Public Class PriceListRecord

	''' <summary>
	''' Price list type: J-u-st non-zero string 
	''' </summary>
    Public Const FILED_TYPE As String = "TYPE"
	''' <summary>
	''' A key of the price list record
	''' </summary>
	Public Const FILED_PRICING_REF As String = "PRICING_REF"
	''' <summary>
	''' Name for the price list
	''' </summary>
    Public Const FILED_NAME As String = "NAME"
	''' <summary>
	''' Currency associated with the price list: S, E, or F
	''' </summary>
	Public Const FILED_CURRENCY As String = "CURRENCY"
	''' <summary>
	''' HAS_STATIC_PRICES (integer): an indication of the existence of departmental pricing.
	'''If the price list has departmental pricing then bit 0 of this field is set. It can also hold
	''' other values.This field is not affected by the existence of “nil” price lines within a
	'''price list, so it should not be used for testing for their existence.
	''' </summary>
	Public Const FILED_HAS_STATIC_PROCES As String = "HAS_STATIC_PRICES"
End Class
End Namespace
