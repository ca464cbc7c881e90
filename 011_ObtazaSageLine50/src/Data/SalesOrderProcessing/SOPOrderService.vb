Imports Obtaza.SageLink
Imports Obtaza.SageLink.Collections
Imports Obtaza.SageLink.ObjectStore
Imports Obtaza.SageLink.ObjectStore.Collections
Imports Obtaza.SageLink.ObjectStore.SalesOrderProcesing
Imports SDO = SageDataObject220
Imports Obtaza.Diagnostics
Imports Obtaza.SageLine50.Data.SalesOrderProcessing.SOPData
Namespace Data.SalesOrderProcessing
''' <summary>
''' Validates order collections and posts each order as a Sage invoice built from the customer
''' record and its lines.
''' </summary>
Public Class SOPOrderService
	Inherits ServiceManagerBase

#Region "Constructors"
	Public Sub New(ByVal log As XmlLogWriter)
		MyBase.New(log)
	End Sub
#End Region

#Region "Private Members"
	''' <summary>
	''' Set after any collection has been validated and never reset.
	''' </summary>
	Private _dataValidated As Boolean

	''' <summary>
	''' The collection most recently passed to ValidateDataCollection.
	''' </summary>
	Private _validatedRecords As OrderCollection
#End Region

#Region "Public Functions"
	''' <summary>
	''' Returns True only if every order passed. Per-order failures are stored on each header's
	''' Exceptions instead of being thrown, and any error outside that per-order handling is wrapped
	''' and rethrown.
	''' </summary>
	Public Function ValidateDataCollection(ByVal dataRecords As OrderCollection) As Boolean

		Try
			Dim hasErrors As Boolean = False
			For Each header As OrderReturnHeaderRecordBase In dataRecords

				' Remove all previous errors (if any)
				header.Exceptions.Clear()

				' Process Each Invoice and its Detail Rows
				Try
					' Any exception from the lookups or checks below ends validation of this order
					' at its first failing line, so later lines in that order go unchecked.
					MySage.GetCustomerAccount(header.CustomerAccountNumber)
					For Each row As OrderLineItemRecord In header.LineItems

						' Item types other than the four listed pass with no checks.
						Select Case row.ItemType

							Case OrderLineTypeEnum.StandardItem, OrderLineTypeEnum.FreeTextItem
								' Validate Stock Code if this is standard item
								' Validate S1, S2 Or S3 in case of Free Text Item
								If row.ItemType = OrderLineTypeEnum.StandardItem Then
									' Make sure stock item exists
									MySage.GetStockProduct(row.ItemCode)
								Else
									' Validate Items code for Free Text Item line
									If Not SpecialProductCodes.IsValidFreeTextItemCode(row.ItemCode) Then Throw New Exception("Free Text Items must have a code of S1, S2 or S3 only!")
								End If

								' Validate Nominal Code if it is not empty
								If Not String.IsNullOrEmpty(row.NominalCode) Then MySage.GetNominalCode(row.NominalCode)

								' Validate Department if it is not empty
								If Not String.IsNullOrEmpty(row.Department) Then ValidateDepartmentCode(row.Department)

								' Validate Quantity (cannot be zero)
								If row.LineQuantity = 0 Then Throw New Exception("Line quantity cannot be zero!")

								' Validate Line Unit Selling Price (cannot be zero)
								If row.UnitSellingPrice = 0 Then Throw New Exception("Unit Selling Proce cannot be zero!")

							Case OrderLineTypeEnum.CommentLine

								' Comment lines need code M and a description. Nominal,
								' department, quantity and price are not checked for them.
								If Not SpecialProductCodes.IsValidMessageCode(row.ItemCode) Then Throw New Exception("Comment Lines Items must have a code of 'M' only!")
								If String.IsNullOrEmpty(row.ItemDescription) Then Throw New Exception("Item Description Cannot be empty for Comment Lines!")

							Case OrderLineTypeEnum.ChargeLine
								' A charge line fails the whole order rather than being skipped.
								Throw New Exception("Invoice Item Type: 'Charge' is not supported by Line 50!")
						End Select
					Next
				Catch ex As Exception
					' This flag means at least one order failed, and the function returns its
					' negation. One bad order makes the call return False, but every remaining
					' order is still checked.
					hasErrors = True
					Dim msg As String = "Order No: {0}, A/C Ref: {1}, Error: {2}"
					msg = String.Format(msg, header.OrderNumber, header.CustomerAccountNumber, ex.Message)

					' Update Header Exceptions 
					header.Exceptions.Add(New Exception(msg, ex))
				End Try

			Next

			' Data is validated
			_dataValidated = True
			_validatedRecords = dataRecords

			' return result
			Return (Not hasErrors)

		Catch ex As Exception
			' Throw Exceptions
			Throw New Exception(String.Format("Data Validation failed due to an unexpected error: {0}", ex.Message))
		End Try

	End Function

	Private Sub ValidateDepartmentCode(ByVal departmentCode As String)
		Try
			' Non-numeric text or values outside Int32 throw, and every failure, including the
			' range check, is rethrown as one message. For example, "12" passes, while "1000" and
			' "A1" fail.
			Dim dCode As Integer = Convert.ToInt32(departmentCode)
			If dCode < 0 Or dCode > 999 Then Throw New Exception
		Catch ex As Exception
			Throw New Exception("Invalid Department Code, must be a number between 0 and 999")
		End Try
	End Sub

	''' <summary>
	''' Only the collection last validated on this instance skips ValidateDataCollection and relies
	''' on HasErrors alone; any other collection is validated first.
	''' </summary>
	Public Function ProcessInvoices(ByVal dataRecords As OrderCollection) As Boolean

		' Validate Data if not yet validated
		If Not (_dataValidated AndAlso dataRecords Is _validatedRecords) AndAlso Not ValidateDataCollection(dataRecords) Then Return False

		' Abort if validation has failed
		If dataRecords.HasErrors Then Return False

		Try

			' Process Invoices
			For Each header As OrderReturnHeaderRecordBase In dataRecords

				' Raise before data processing
				RaiseBeforeDataProcessingEvent(New BeforeDataProcessingEventArgs(header))

				Dim oInvoicePost As SDO.InvoicePost = Nothing

				' Update runs only when nothing above threw and the header carries no errors. A
				' failed order's post object is dropped unsaved, the loop moves on, and the
				' after-processing event still fires.
				Try

					' Create Invoice
					oInvoicePost = CreateInvoice(header)

					'Create Invoice Lines
					CreateInvoiceLine(oInvoicePost, header)

					' Set header totals from the lines just added
					oInvoicePost.Header.Fields.Item("ITEMS_NET").Value = CDbl(header.TotalNetValue)
					oInvoicePost.Header.Fields.Item("ITEMS_TAX").Value = CDbl(header.TotalTaxValue)

					' No Errors? Then update
					If Not header.HasErrors Then oInvoicePost.Update()

				Catch ex As Exception
					' Update Header Exceptions 
					header.Exceptions.Add(ex)
					' Update Log
					WriteLog(header, ex.Message, EventLogEntryType.Error)
				Finally
					' Raise after data processing event
					RaiseAfterDataProcessingEvent(New AfterDataProcessingEventArgs(header))
				End Try

			Next

			'Return Result
			Return (Not dataRecords.HasErrors)

		Catch ex As Exception
			' Update Log
			WriteLog(String.Format("Critical Error: {0}", ex.Message), EventLogEntryType.Error)
			Throw ex
		End Try

	End Function

	' Create a predefined Sales Invoice (Invoice with Lines)
	Private Function CreateInvoice(ByVal header As OrderReturnHeaderRecordBase) As SDO.InvoicePost

		'Reset Invoice Totals for each created invoice
		header.TotalNetValue = 0
		' The line builders add to these totals, so they must start at zero for each invoice.
		' Otherwise reprocessing the same header would count its lines twice.
		header.TotalTaxValue = 0
		header.TotalGrossValue = 0

		Dim oInvoicePost As SDO.InvoicePost = MySage.SageApplication.Line50.CreateObject("InvoicePost")
		Dim oCustomer As SDO.SalesRecord

		' Get a new SalesRecord object
		oCustomer = MySage.SageApplication.Line50.CreateObject("SalesRecord")
		oCustomer = MySage.GetCustomerAccount(header.CustomerAccountNumber)

		oInvoicePost.Type = CType(261, SDO.InvoiceType)
		' An empty order number takes the next number from Sage. Otherwise the order number
		' becomes the invoice number and must itself be numeric.
		If header.OrderNumber = String.Empty Then
			header.ReturnedInvoiceNumber = oInvoicePost.GetNextNumber
		Else
			header.ReturnedInvoiceNumber = header.OrderNumber
		End If

		'Check Invoice Number validity (must be a number)
		Dim invoiceNumber As Int64 = 0
		Try
			' Non-numeric text makes Convert.ToInt64 throw, so that case and the bounds give
			' the same message. For example, "10045" becomes 10045, while "SO-1" and "12345678"
			' fail.
			invoiceNumber = Convert.ToInt64(header.ReturnedInvoiceNumber)
			If invoiceNumber < 1 OrElse invoiceNumber > 9999999 Then Throw New Exception
		Catch ex As Exception
			Throw New Exception("Invalid Invoice Number, must be a number inclued between 1 and 9999999")
		End Try

		' Set Invoice Number
		oInvoicePost.Header.Fields.Item("INVOICE_NUMBER").Value = invoiceNumber

		' Invoice Header Details - Invoice Account Reference field
		oInvoicePost.Header.Fields.Item("ACCOUNT_REF").Value = CStr(oCustomer.Fields.Item("ACCOUNT_REF").Value)

		' Invoice Header Details - Invoice Account Name field
		oInvoicePost.Header.Fields.Item("NAME").Value = CStr(oCustomer.Fields.Item("NAME").Value)

		' Invoice Header Details - Invoice Address Fields
		oInvoicePost.Header.Fields.Item("ADDRESS_1").Value = CStr(oCustomer.Fields.Item("ADDRESS_1").Value)
		oInvoicePost.Header.Fields.Item("ADDRESS_2").Value = CStr(oCustomer.Fields.Item("ADDRESS_2").Value)
		oInvoicePost.Header.Fields.Item("ADDRESS_3").Value = CStr(oCustomer.Fields.Item("ADDRESS_3").Value)
		oInvoicePost.Header.Fields.Item("ADDRESS_4").Value = CStr(oCustomer.Fields.Item("ADDRESS_4").Value)
		oInvoicePost.Header.Fields.Item("ADDRESS_5").Value = CStr(oCustomer.Fields.Item("ADDRESS_5").Value)

		' Invoice Header Details - Invoice Telephone Number to call field
		oInvoicePost.Header.Fields.Item("CUST_TEL_NUMBER").Value = CStr(oCustomer.Fields.Item("TELEPHONE").Value)

		' Invoice Header Details - Customer Ordering Contact (Name of customer person that orders the invoice)
		oInvoicePost.Header.Fields.Item("CONTACT_NAME").Value = CStr(oCustomer.Fields.Item("CONTACT_NAME").Value)


		' Invoice Header Details - Global VAT Code field
		oInvoicePost.Header.Fields.Item("GLOBAL_TAX_CODE").Value = CInt(oCustomer.Fields.Item("DEF_TAX_CODE").Value)

		' Update Invoice Date on Sage
		oInvoicePost.Header.Fields.Item("INVOICE_DATE").Value = header.OrderDate

		' Update Order Note 1
		oInvoicePost.Header.Fields.Item("NOTES_1").Value = "Auto Generated Order"

		' Update Order Note 2
		oInvoicePost.Header.Fields.Item("NOTES_2").Value = "(by Obtaza Solution)"

		' Now Add Customer Order Number if it was specified within the invoice header
		oInvoicePost.Header.Fields.Item("CUST_ORDER_NUMBER").Value = header.CustomerDocumentNo

		' Set this field to blank to allow the Invoice Nominal to be computed from each detail
		oInvoicePost.Header.Fields.Item("GLOBAL_NOM_CODE").Value = ""		 ' See Special Notes below
		oInvoicePost.Header.Fields.Item("GLOBAL_DETAILS").Value = ""		 ' See Special Notes below

		' Special Notes:
		' Please refer to notes below in case you are not using auto nominal calculation

		'    -------------------------------------------------------------------------------
		'    This field is the one that populates the invoice nominal code for Invoice and
		'    Lines. If you select auto nominal calculation in Sage Line50 (Under Customer
		'    control setting) then you must set this field to blank for the nominal to be
		'    populated from the Sales Nominals AC. This option is could be changed by
		'    going to Controls - Customers under Sage Line50 Accounts Module.
		'    -------------------------------------------------------------------------------

		oInvoicePost.Header.Fields.Item("ITEMS_NET").Value = CDbl(header.TotalNetValue)
		' Both values are zero here, because the totals were just reset and no lines exist yet.
		oInvoicePost.Header.Fields.Item("ITEMS_TAX").Value = CDbl(header.TotalTaxValue)

		' Order Status
		oInvoicePost.Header.Fields.Item("STATUS").value = CType(0, SDO.OrderStatusType)

		Return oInvoicePost

	End Function

	' This function is called for each order line item
	Private Sub CreateInvoiceLine(ByVal oInvoicePost As SDO.InvoicePost, ByVal header As OrderReturnHeaderRecordBase)

		' Loop throuh detail and add it to the invoice
		For Each detailRow As OrderLineItemRecord In header.LineItems

			' The first failing line is stored on that line, logged and rethrown. Later lines of
			' the order are not added, and ProcessInvoices records and logs the same error again
			' on the header.
			Try
				If detailRow.ItemType = OrderLineTypeEnum.StandardItem Then
					AddStandardItemLine(oInvoicePost, header, detailRow)
				ElseIf detailRow.ItemType = OrderLineTypeEnum.FreeTextItem Then
					AddFreeTextLine(oInvoicePost, header, detailRow)
				ElseIf detailRow.ItemType = OrderLineTypeEnum.CommentLine Then
					AddCommentLine(oInvoicePost, detailRow)
				Else
					Throw New Exception("Charge Line Items are not supported on this library's version")
				End If

			Catch ex As Exception

				' Store Exception
				detailRow.Exceptions.Add(ex)

				' Update Log
				WriteLog(header, ex.Message, EventLogEntryType.Error)

				' Throw New Error
				Throw ex

			End Try

		Next

	End Sub

	' Create Standard Item Line
	Private Function AddStandardItemLine(ByVal oInvoicePost As SDO.InvoicePost, ByVal header As OrderReturnHeaderRecordBase, ByVal detailRow As OrderLineItemRecord) As SDO.InvoiceItem

		Dim item As SDO.InvoiceItem = oInvoicePost.Items.Add
		Dim stockProduct As SDO.StockRecord = MySage.GetStockProduct(detailRow.ItemCode)

		'Set Sku
		item.Fields.Item("STOCK_CODE").Value = CStr(stockProduct.Fields.Item("STOCK_CODE").Value)

		' Set Sevice flag
		item.Fields.Item("SERVICE_FLAG").Value = 2

		' Set description
		If String.IsNullOrEmpty(detailRow.ItemDescription) Then
			' Each blank order field below falls back to the stock record's own value.
			item.Fields.Item("DESCRIPTION").Value = CStr(stockProduct.Fields.Item("DESCRIPTION").Value)
		Else
			item.Fields.Item("DESCRIPTION").Value = detailRow.ItemDescription
		End If

		' Set Nominal
		If String.IsNullOrEmpty(detailRow.NominalCode) Then
			item.Fields.Item("NOMINAL_CODE").Value = CStr(stockProduct.Fields.Item("NOMINAL_CODE").Value)
		Else
			item.Fields.Item("NOMINAL_CODE").Value = detailRow.NominalCode
		End If

		' Set Department
		If String.IsNullOrEmpty(detailRow.Department) Then
			item.Fields.Item("DEPT_NUMBER").Value = CInt(stockProduct.Fields.Item("DEPT_NUMBER").Value)
		Else
			' Validation has already limited a non-empty department to a whole number between 0
			' and 999.
			item.Fields.Item("DEPT_NUMBER").Value = CInt(detailRow.Department)
		End If

		' Set Vat Code
		If String.IsNullOrEmpty(detailRow.TaxCode) Then
			item.Fields.Item("TAX_CODE").Value = CInt(stockProduct.Fields.Item("TAX_CODE").Value)
		Else
			item.Fields.Item("TAX_CODE").Value = CInt(detailRow.TaxCode)
		End If

		' Set VAT rate
		item.Fields.Item("TAX_RATE").Value = MySage.GetTaxRate(item.Fields.Item("TAX_CODE").Value)

		' Set Line Quantity
		item.Fields.Item("QTY_ORDER").Value = CDbl(detailRow.LineQuantity)

		' Set Qty Allocated
		item.Fields.Item("QTY_ALLOCATED").Value = 0

		' Set Unit Price And Calculate Net Amount And Tax Amount
		If detailRow.UnitSellingPrice = 0 Then
			Dim customer As SDO.SalesRecord = MySage.SageApplication.Line50.CreateObject("SalesRecord")
			customer = MySage.GetCustomerAccount(header.CustomerAccountNumber)

			' A special price of 0 is treated as no special price, and the stock sales price is
			' used instead.
			Dim customerSpecialPrice As Decimal = MySage.GetCustomerSpecialPrice(customer, detailRow.ItemCode)
			If customerSpecialPrice = 0 Then
				item.Fields.Item("UNIT_PRICE").Value = CDbl(stockProduct.Fields.Item("SALES_PRICE").Value)
				'Apply Sales Price to each unit
				item.Fields.Item("NET_AMOUNT").Value = CDbl(detailRow.LineQuantity * stockProduct.Fields.Item("SALES_PRICE").Value)
				item.Fields.Item("FULL_NET_AMOUNT").Value = CDbl(detailRow.LineQuantity * stockProduct.Fields.Item("SALES_PRICE").Value)
				item.Fields.Item("TAX_AMOUNT").Value = CDbl((item.Fields.Item("FULL_NET_AMOUNT").Value * item.Fields.Item("TAX_RATE").Value) / 100)
			Else
				item.Fields.Item("UNIT_PRICE").Value = CDbl(customerSpecialPrice)
				'Apply Sales Price to each unit
				item.Fields.Item("NET_AMOUNT").Value = CDbl(detailRow.LineQuantity * customerSpecialPrice)
				item.Fields.Item("FULL_NET_AMOUNT").Value = CDbl(detailRow.LineQuantity * customerSpecialPrice)
				item.Fields.Item("TAX_AMOUNT").Value = CDbl((item.Fields.Item("FULL_NET_AMOUNT").Value * item.Fields.Item("TAX_RATE").Value) / 100)
			End If

		Else
			item.Fields.Item("UNIT_PRICE").Value = detailRow.UnitSellingPrice
			'Apply Selling Price to each unit
			item.Fields.Item("NET_AMOUNT").Value = CDbl(detailRow.LineQuantity * detailRow.UnitSellingPrice)
			item.Fields.Item("FULL_NET_AMOUNT").Value = CDbl(detailRow.LineQuantity * detailRow.UnitSellingPrice)
			' Tax is taken from the unrounded net. For example, 3 × 9.99 = 29.97 at rate 20 gives
			' 5.994, which is stored as 5.99 after rounding.
			item.Fields.Item("TAX_AMOUNT").Value = CDbl((item.Fields.Item("FULL_NET_AMOUNT").Value * item.Fields.Item("TAX_RATE").Value) / 100)
		End If

		' Round The Amounts
		item.Fields.Item("NET_AMOUNT").Value = Math.Round(item.Fields.Item("NET_AMOUNT").Value, 2)
		' Amounts are rounded to 2 places before they reach the totals, so header totals are sums
		' of rounded line values. Math.Round rounds half to even by default.
		item.Fields.Item("FULL_NET_AMOUNT").Value = Math.Round(item.Fields.Item("FULL_NET_AMOUNT").Value, 2)
		item.Fields.Item("TAX_AMOUNT").Value = Math.Round(item.Fields.Item("TAX_AMOUNT").Value, 2)

		' Update Invoice Totals
		header.TotalNetValue += item.Fields.Item("FULL_NET_AMOUNT").Value
		header.TotalTaxValue += item.Fields.Item("TAX_AMOUNT").Value
		' Gross is recomputed from the running sums rather than accumulated, so it always equals
		' net plus tax.
		header.TotalGrossValue = header.TotalNetValue + header.TotalTaxValue

		' Return myItem
		Return item

	End Function

	' Create Free Text Line
	Private Function AddFreeTextLine(ByVal oInvoicePost As SDO.InvoicePost, ByVal header As OrderReturnHeaderRecordBase, ByVal detailRow As OrderLineItemRecord) As SDO.InvoiceItem

		Dim item As SDO.InvoiceItem = oInvoicePost.Items.Add

		' Items.Add has already run, so a bad code leaves an empty line on the post object. The
		' order is not updated because the exception reaches ProcessInvoices.
		If Not SpecialProductCodes.IsValidFreeTextItemCode(detailRow.ItemCode) Then Throw New Exception("Free Text Items must have a code of S1, S2 or S3 only!")

		' Set SKU, Only values of "S1", "S2" or "S3" are allowed for FREE TEXT items
		item.Fields.Item("STOCK_CODE").Value = detailRow.ItemCode.ToUpper

		' Set Description
		item.Fields.Item("TEXT").Value = detailRow.ItemDescription

		' Set Nominal
		item.Fields.Item("NOMINAL_CODE").Value = detailRow.NominalCode.ToUpper

		' Set Vat Code
		item.Fields.Item("TAX_CODE").Value = detailRow.TaxCode

		' Set VAT rate
		item.Fields.Item("TAX_RATE").Value = MySage.GetTaxRate(detailRow.TaxCode)

		' Set Line Quantity
		item.Fields.Item("QTY_ORDER").Value = CDbl(detailRow.LineQuantity)

		' Set Qty Allocated
		item.Fields.Item("QTY_ALLOCATED").Value = 0

		' Set Unit Selling Price and Calculate Net Amount And Tax Amount
		item.Fields.Item("UNIT_PRICE").Value = detailRow.UnitSellingPrice

		'Apply Sales Price to each unit
		item.Fields.Item("NET_AMOUNT").Value = CDbl(detailRow.LineQuantity * detailRow.UnitSellingPrice)

		item.Fields.Item("FULL_NET_AMOUNT").Value = CDbl(detailRow.LineQuantity * detailRow.UnitSellingPrice)
		' Unlike standard lines, these amounts are not rounded before being added to the header
		' totals.
		item.Fields.Item("TAX_AMOUNT").Value = CDbl((item.Fields.Item("FULL_NET_AMOUNT").Value * item.Fields.Item("TAX_RATE").Value) / 100)

		' Add Comments to Free Text Line (if applicable)
		If Not String.IsNullOrEmpty(detailRow.CommentLine1) Then item.Fields.Item("COMMENT_1").Value = detailRow.CommentLine1
		If Not String.IsNullOrEmpty(detailRow.CommentLine2) Then item.Fields.Item("COMMENT_2").Value = detailRow.CommentLine2

		' Set Job Reference (Job Code)
		If Not String.IsNullOrEmpty(detailRow.LineInfo) Then item.Fields.Item("JOB_REFERENCE").Value = detailRow.LineInfo

		' Set Item Unit of Sales
		item.Fields.Item("UNIT_OF_SALE").Value = detailRow.LineUnitsOfSale

		' Update Invoice Totals
		header.TotalNetValue += item.Fields.Item("FULL_NET_AMOUNT").Value
		header.TotalTaxValue += item.Fields.Item("TAX_AMOUNT").Value
		header.TotalGrossValue = header.TotalNetValue + header.TotalTaxValue

		' Return item
		Return item

	End Function

	' Add Comment Line
	Private Function AddCommentLine(ByVal oInvoicePost As SDO.InvoicePost, ByVal detailRow As OrderLineItemRecord) As SDO.InvoiceItem

		' Comment lines set no quantity, price or tax and leave the header totals unchanged.
		Dim item As SDO.InvoiceItem = oInvoicePost.Items.Add

		If Not SpecialProductCodes.IsValidMessageCode(detailRow.ItemCode) Then Throw New Exception("Comment Line Items must have a code of 'M' only!")

		' Set SKU
		item.Fields.Item("STOCK_CODE").Value = detailRow.ItemCode.ToUpper

		' Set Description
		item.Fields.Item("TEXT").Value = detailRow.ItemDescription

		' Set Comment Line Only
		If Not String.IsNullOrEmpty(detailRow.CommentLine1) Then item.Fields.Item("COMMENT_1").Value = detailRow.CommentLine1
		If Not String.IsNullOrEmpty(detailRow.CommentLine2) Then item.Fields.Item("COMMENT_2").Value = detailRow.CommentLine2

		' Set Job Reference (Job Code)
		If Not String.IsNullOrEmpty(detailRow.LineInfo) Then item.Fields.Item("JOB_REFERENCE").Value = detailRow.LineInfo

		' Return MyItem
		Return item

	End Function
#End Region

End Class
End Namespace
