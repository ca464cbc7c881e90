Imports Obtaza.SageLink
Imports Obtaza.SageLink.ObjectStore.SalesOrderProcesing
Imports Obtaza.Diagnostics

Namespace Data.SalesOrderProcessing

    ''' <summary>
    ''' Validates incoming orders against the Sage customer, stock, nominal and department data,
    ''' then posts each valid order as an invoice with its lines and totals.
    ''' </summary>
    Public Class SOPOrderService
        Inherits Obtaza.SageLink.ServiceManagerBase

#Region " Members "
        'Must set this to True when we call validate...
        'When processing, it will first check if ValidateData has been called...
        'there's always fears of somebody trying to push things on without calling validate...
        Private _dataValidated As Boolean = False
        Private _validatedRecords As OrderCollection = Nothing

#End Region

#Region " Constructor "

        Public Sub New(ByVal log As XmlLogWriter)
            MyBase.New(log)
        End Sub
#End Region

#Region " Methods "
        ''' <summary>Make sure that everything is fine before actually putting in invoices.</summary>
        ''' <param name="dataRecords">Collection containing the data that needs to be updated.</param>
        ''' <returns>if Validation succceeds or not</returns>
        ''' <remarks></remarks>
        Public Function ValidateDataCollection(ByVal dataRecords As OrderCollection) As Boolean
            Try
                'Variable to shortcircuit and know that atleast one record is bad...
                Dim errorFlag As Boolean = False

                ' Each order has its own Try, so one bad order is recorded and validation carries
                ' on with the next one.
                For Each header As OrderReturnHeaderRecordBase In dataRecords
                    'Remove any pre-existing errors...
                    header.Exceptions.Clear()

                    'Caution: This code assumes faulty master data can be corrected as we go along.
                    'It will first check for references in the orders, then what ever else is automatically updatable by the system
                    'for now, it's just customer A/Cs. For Line 50 that'll be the default values from the customer record...

                    '1. Check if the customer account exists...or create it if possible...
                    Try
                        ' The returned record is not kept; this call only serves to raise an
                        ' exception for an unknown account, which the catch below records against
                        ' the order.
                        MySage.GetCustomerAccount(header.CustomerAccountNumber)

                        '2. Check if the products exist...or wether we are skipping them...
                        For Each detailRow As OrderLineItemRecord In header.LineItems
                            Select Case detailRow.ItemType
                                Case OrderLineTypeEnum.Stock, OrderLineTypeEnum.FreeText
                                    If detailRow.ItemType = OrderLineTypeEnum.Stock Then
                                        MySage.GetStockProduct(detailRow.ItemCode)
                                    Else
                                        ' AddFreeTextLine repeats this same code check when the
                                        ' line is posted.
                                        If Not SpecialProductCodes.IsValidFreeTextItemCode(detailRow.ItemCode) Then
                                            Throw New Exception("Free Text Items must have a code of S1, S2 or S3 only!")
                                        End If
                                    End If

                                    If Not String.IsNullOrEmpty(detailRow.NominalCode) Then
                                        MySage.GetNominalCode(detailRow.NominalCode)
                                    End If

                                    If Not String.IsNullOrEmpty(detailRow.Department) Then
                                        ValidateDepartmentCode(detailRow.Department)
                                    End If

                                    ' Only zero is rejected here, so negative quantities pass
                                    ' validation.
                                    If detailRow.LineQuantity = 0 Then Throw New Exception("Line quantity cannot be zero!")

                                    ' A zero price is rejected for stock and free-text lines
                                    ' alike, so incoming stock lines always carry their own price.
                                    If detailRow.UnitSellingPrice = 0 Then
                                        Throw New Exception("Unit Selling Proce cannot be zero!")
                                    End If

                                Case OrderLineTypeEnum.Comment
                                    If Not SpecialProductCodes.IsValidMessageCode(detailRow.ItemCode) Then
                                        Throw New Exception("Comment Lines Items must have a code of 'M' only!")
                                    End If

                                    If String.IsNullOrEmpty(detailRow.ItemDescription) Then
                                        Throw New Exception("Item Description Cannot be empty for Comment Lines!")
                                    End If

                                ' Charge lines always fail validation, so any order containing one
                                ' is never posted.
                                Case OrderLineTypeEnum.Charge
                                    Throw New Exception("Invoice Item Type: 'Charge' is not supported by Line 50!")

                            End Select

                        Next

                    Catch ex As Exception
                        ' Only the first failing check in an order is recorded; the remaining
                        ' lines of that order are not examined.
                        errorFlag = True
                        Dim message As String = "Order No: {0}, A/C Ref: {1}, Error: {2}"
                        message = String.Format(message, header.OrderNumber, header.CustomerAccountNumber, ex.Message)
                        ' Example message: "Order No: 1001, A/C Ref: ABC01, Error: Line quantity
                        ' cannot be zero!", with the original exception kept as the inner
                        ' exception.
                        header.Exceptions.Add(New Exception(message, ex))
                    End Try
                Next

                ' This flag only records that validation has run, not that it passed;
                ' ProcessInvoices then relies on dataRecords.HasErrors to refuse a collection
                ' holding any failed order.
                _dataValidated = True
                _validatedRecords = dataRecords
                Return Not errorFlag

            Catch ex As Exception
                ' Errors inside an order are caught and recorded above, so only failures outside
                ' that loop reach this point.
                Throw New Exception(String.Format("Data Validation failed due to an unexpected error: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>Make sure that the department code a user is trying to put it in is alright.</summary>
        ''' <param name="departmentCode">Cost Centre code for the transaction</param>
        ''' <remarks></remarks>
        Private Sub ValidateDepartmentCode(ByVal departmentCode As String)
            Try
                ' A non-numeric string makes Convert.ToInt32 throw, and a value outside 0 to 999
                ' throws explicitly; both end in the same message below. Example: "12" passes,
                ' "1000" and "AB" fail.
                Dim code As Integer = Convert.ToInt32(departmentCode)
                If code < 0 Or code > 999 Then Throw New Exception

            Catch ex As Exception

                Throw New Exception("Invalid Department Code, must be a number between 0 and 999")
            End Try

        End Sub

        ''' <summary>Start pushing in the data.</summary>
        ''' <param name="dataRecords">Data collection containing the orders that were validated</param>
        ''' <returns>Returns if everything succeeded or not</returns>
        ''' <remarks>It checks if the data was validated before. If not, it will run Validation itself.<para/>
        ''' Be very careful when writing business logic in this function. 
        ''' Remember this is an entire transaction that only commits to the database and refreshes its memory at the very end, 
        ''' if there are some changes that need to be made in the memory it will have to be committed in more parts.
        ''' Please contact Obtaza to learn more. Otherwise, after this function runs, cancel method is automatically called, 
        ''' releasing any manual locks created in your code.</remarks>
        Public Function ProcessInvoices(ByVal dataRecords As OrderCollection) As Boolean
            'First off, let's make sure that the data has been validated before trying to put it in...
            If Not _dataValidated OrElse _validatedRecords IsNot dataRecords Then
                'Run the Data Validation...
                If Not Me.ValidateDataCollection(dataRecords) Then Return False
            End If
            'Maybe no need to do this as Validation takes care of it..
            'Why is somebody stopping everything just because one record is bad?
            'in the enterprise app, this should rather be handled by sage data object, other apps, honestly can't say for sure..
            If dataRecords.HasErrors Then Return False


            Try

                ' Step through each header record and create an Invoices for each
                For Each header As OrderReturnHeaderRecordBase In dataRecords

                    ' Raised before any Sage object is created for the order, so listeners see the
                    ' header before any line totals are worked out.
                    RaiseBeforeDataProcessingEvent(New Obtaza.SageLink.BeforeDataProcessingEventArgs(header))

                    ' Initialise Invoice Objects
                    Dim oInvoicePost As SageDataObject250.InvoicePost = Nothing

                    Try
                        ' Create the Transaction Header
                        oInvoicePost = CreateInvoice(header)

                        ' Create the Transaction Lines
                        CreateInvoiceLine(oInvoicePost, header)
                        oInvoicePost.Header.Fields.Item("ITEMS_NET").Value = Convert.ToDouble(header.TotalNetValue)
                        oInvoicePost.Header.Fields.Item("ITEMS_TAX").Value = Convert.ToDouble(header.TotalTaxValue)

                        ' Now Update the Invoices
                        If Not header.HasErrors Then
                            ' Update is the only step that writes the invoice; when an order fails
                            ' before this point, nothing is posted for it.
                            oInvoicePost.Update()
                        End If

                    Catch ex As Exception
                        header.Exceptions.Add(ex)
                        WriteLog(header, ex.Message, EventLogEntryType.Error)

                    Finally

                        ' Raised from Finally, so every order that got a Before event also gets an
                        ' After event, whether it posted, failed or was skipped.
                        RaiseAfterDataProcessingEvent(New Obtaza.SageLink.AfterDataProcessingEventArgs(header))

                    End Try

                Next

                ' Orders are posted one at a time, so a False here can still mean earlier orders
                ' in the collection were updated successfully.
                Return Not dataRecords.HasErrors

            Catch ex As Exception
                WriteLog(String.Format("Critical Error: {0}", ex.Message), EventLogEntryType.Error)
                Throw ex
            End Try

        End Function

        ''' <summary>Create the xentries in the database for Invoices.</summary>
        ''' <param name="header">Lines of data that belong to one invoice record in the External System</param>
        ''' <returns>Instance of sage data object invoice</returns>
        ''' <remarks></remarks>
        Private Function CreateInvoice(ByVal header As OrderReturnHeaderRecordBase) As SageDataObject250.InvoicePost

            ' Initialise the Header Values
            header.TotalNetValue = 0
            ' The line adders accumulate into these totals with +=, so they must start at zero for
            ' each invoice or a second run over the same header would double them.
            header.TotalTaxValue = 0
            header.TotalGrossValue = 0

            ' Define a Header Record
            Dim oInvoicePost As SageDataObject250.InvoicePost = Nothing
            oInvoicePost = MySage.SageApplication.Line50.CreateObject("InvoicePost")

            'Create a Customer Record
            Dim oInvCustomer As SageDataObject250.SalesRecord = MySage.SageApplication.Line50.CreateObject("SalesRecord")
            oInvCustomer = MySage.GetCustomerAccount(header.CustomerAccountNumber)

            ' Define the type of record to be created
            oInvoicePost.Type = CType(261, SageDataObject250.InvoiceType)

            'Get the goods...
            If header.OrderNumber = String.Empty Then
                ' Used only when the incoming order has no number of its own.
                header.ReturnedInvoiceNumber = oInvoicePost.GetNextNumber() 'NB!!: This will just get next sales invoice... it has to be called BEFORE fields have been populated...
            Else
                ' A supplied order number becomes the invoice number as it stands, so it must pass
                ' the numeric check below.
                header.ReturnedInvoiceNumber = header.OrderNumber
            End If

            Dim invoiceNumber As Int64 = 0
            Try
                ' The number must parse as Int64 and lie between 1 and 9999999. Example: "12345"
                ' gives 12345, while "A100" or "10000000" fail with the message below.
                invoiceNumber = Convert.ToInt64(header.ReturnedInvoiceNumber)
                If invoiceNumber < 1 Or invoiceNumber > 9999999 Then Throw New Exception

            Catch ex As Exception
                Throw New Exception("Invalid Invoice Number, must be a number inclued between 1 and 9999999")
            End Try

            oInvoicePost.Header.Fields.Item("INVOICE_NUMBER").Value = invoiceNumber '  Now using the system number
            oInvoicePost.Header.Fields.Item("ACCOUNT_REF").Value = CStr(oInvCustomer.Fields.Item("ACCOUNT_REF").Value)
            oInvoicePost.Header.Fields.Item("NAME").Value = CStr(oInvCustomer.Fields.Item("NAME").Value)

            ' The address
            oInvoicePost.Header.Fields.Item("ADDRESS_1").Value = CStr(oInvCustomer.Fields.Item("ADDRESS_1").Value)
            oInvoicePost.Header.Fields.Item("ADDRESS_2").Value = CStr(oInvCustomer.Fields.Item("ADDRESS_2").Value)
            oInvoicePost.Header.Fields.Item("ADDRESS_3").Value = CStr(oInvCustomer.Fields.Item("ADDRESS_3").Value)
            oInvoicePost.Header.Fields.Item("ADDRESS_4").Value = CStr(oInvCustomer.Fields.Item("ADDRESS_4").Value)
            oInvoicePost.Header.Fields.Item("ADDRESS_5").Value = CStr(oInvCustomer.Fields.Item("ADDRESS_5").Value)

            ' Contact
            oInvoicePost.Header.Fields.Item("CUST_TEL_NUMBER").Value = CStr(oInvCustomer.Fields.Item("TELEPHONE").Value)
            oInvoicePost.Header.Fields.Item("CONTACT_NAME").Value = CStr(oInvCustomer.Fields.Item("CONTACT_NAME").Value)

            ' The default Tax Rate
            oInvoicePost.Header.Fields.Item("GLOBAL_TAX_CODE").Value = CInt(oInvCustomer.Fields.Item("DEF_TAX_CODE").Value)

            oInvoicePost.Header.Fields.Item("INVOICE_DATE").Value = header.OrderDate
            oInvoicePost.Header.Fields.Item("NOTES_1").Value = "Auto Generated Order"
            oInvoicePost.Header.Fields.Item("NOTES_2").Value = "(by Obtaza Solution)"
            oInvoicePost.Header.Fields.Item("CUST_ORDER_NUMBER").Value = header.CustomerDocumentNo

            oInvoicePost.Header.Fields.Item("GLOBAL_NOM_CODE").Value = ""
            oInvoicePost.Header.Fields.Item("GLOBAL_DETAILS").Value = ""

            ' Set Defaults
            oInvoicePost.Header.Fields.Item("ITEMS_NET").Value = Convert.ToDouble(header.TotalNetValue)
            oInvoicePost.Header.Fields.Item("ITEMS_TAX").Value = Convert.ToDouble(header.TotalTaxValue)

            'Set it as Order
            oInvoicePost.Header.Fields.Item("STATUS").value = CType(0, SageDataObject250.OrderStatusType)

            Return oInvoicePost
        End Function

        ''' <summary>Create the lines/rows for an invoice record</summary>
        ''' <param name="oInvoicePost">Sage data object instance that was created for header.</param>
        ''' <param name="header">data collection containing info for lines that must be saved.</param>
        ''' <remarks></remarks>
        Private Sub CreateInvoiceLine(ByVal oInvoicePost As SageDataObject250.InvoicePost, ByVal header As OrderReturnHeaderRecordBase)

            For Each detailRow As OrderLineItemRecord In header.LineItems
                Try
                    ' This dispatch follows the same item types as the Select in
                    ' ValidateDataCollection; Charge, or any other value, falls through to the
                    ' exception.
                    If detailRow.ItemType = OrderLineTypeEnum.Stock Then
                        AddStandardItemLine(oInvoicePost, header, detailRow)

                    ElseIf detailRow.ItemType = OrderLineTypeEnum.FreeText Then
                        AddFreeTextLine(oInvoicePost, header, detailRow)

                    ElseIf detailRow.ItemType = OrderLineTypeEnum.Comment Then
                        AddCommentLine(oInvoicePost, detailRow)

                    Else
                        Throw New Exception("Charge Line Items are not supported on this library's version")
                    End If

                Catch ex As Exception
                    ' The error is kept on the line itself so the caller can see which line
                    ' failed, not just which order.
                    detailRow.Exceptions.Add(ex)
                    WriteLog(header, ex.Message, EventLogEntryType.Error)
                    ' Rethrowing abandons the remaining lines of this invoice and sends control to
                    ' the catch in ProcessInvoices, which records the error on the header as well
                    ' and skips Update for that order.
                    Throw ex
                End Try
            Next
        End Sub

        ''' <summary>Add Standard (Stock) Items to the Sales Order</summary>
        ''' <param name="oInvoicePost">SageDataObject instance to link the row to</param>
        ''' <returns>instance of invoice row so you can have the client edit any fields after the standard processing</returns>
        ''' <remarks></remarks>
        Private Function AddStandardItemLine(ByVal oInvoicePost As SageDataObject250.InvoicePost, _
                                             ByVal header As OrderReturnHeaderRecordBase, _
                                             ByVal detailRow As OrderLineItemRecord) As SageDataObject250.InvoiceItem

            Dim oInvoiceDetail As SageDataObject250.InvoiceItem
            oInvoiceDetail = oInvoicePost.Items.Add()

            Dim oProduct As SageDataObject250.StockRecord = MySage.GetStockProduct(detailRow.ItemCode)

            oInvoiceDetail.Fields.Item("STOCK_CODE").Value = CStr(oProduct.Fields.Item("STOCK_CODE").Value)

            oInvoiceDetail.Fields.Item("SERVICE_FLAG").Value = 2

            ' For description, nominal code, department and tax code, a value on the order line
            ' takes precedence over the product record's default.
            If String.IsNullOrEmpty(detailRow.ItemDescription) Then
                oInvoiceDetail.Fields.Item("DESCRIPTION").Value = CStr(oProduct.Fields.Item("DESCRIPTION").Value)
            Else
                oInvoiceDetail.Fields.Item("DESCRIPTION").Value = detailRow.ItemDescription
            End If

            If String.IsNullOrEmpty(detailRow.NominalCode) Then
                oInvoiceDetail.Fields.Item("NOMINAL_CODE").Value = CStr(oProduct.Fields.Item("NOMINAL_CODE").Value)
            Else
                'Yup, this can actually change as long as the control account is compatible
                '(that the control account type matches)
                oInvoiceDetail.Fields.Item("NOMINAL_CODE").Value = detailRow.NominalCode
            End If

            If String.IsNullOrEmpty(detailRow.Department) Then
                oInvoiceDetail.Fields.Item("DEPT_NUMBER").Value = CInt(oProduct.Fields.Item("DEPT_NUMBER").Value)
            Else
                ' The department was checked as a number from 0 to 999 during validation whenever
                ' it is not empty.
                oInvoiceDetail.Fields.Item("DEPT_NUMBER").Value = CInt(detailRow.Department)
            End If

            If String.IsNullOrEmpty(detailRow.TaxCode) Then
                'Get the Tax Code from the item code
                oInvoiceDetail.Fields.Item("TAX_CODE").Value = CInt(oProduct.Fields.Item("TAX_CODE").Value)
            Else
                ' The tax code is not checked during validation, so a non-numeric value fails here
                ' with a conversion error and fails the whole order.
                oInvoiceDetail.Fields.Item("TAX_CODE").Value = CInt(detailRow.TaxCode)
            End If

            ' Get the Tax rate from the code
            oInvoiceDetail.Fields.Item("TAX_RATE").Value = MySage.GetTaxRate(oInvoiceDetail.Fields.Item("TAX_CODE").Value)

            'Set the Quantities.. Note, Allocation will be done separately
            oInvoiceDetail.Fields.Item("QTY_ORDER").Value = Convert.ToDouble(detailRow.LineQuantity)
            oInvoiceDetail.Fields.Item("QTY_ALLOCATED").Value = 0

            If detailRow.UnitSellingPrice = 0 Then
                Dim oCustomer As SageDataObject250.SalesRecord = MySage.SageApplication.Line50.CreateObject("SalesRecord")
                Dim specialPrice As Decimal = MySage.GetCustomerSpecialPrice(MySage.GetCustomerAccount(header.CustomerAccountNumber), detailRow.ItemCode)

                If specialPrice = 0 Then
                    ' Unit Price is zero... Get the selling price

                    oInvoiceDetail.Fields.Item("UNIT_PRICE").Value = CDbl(oProduct.Fields.Item("SALES_PRICE").Value)
                    ' Worked example: quantity 3 at SALES_PRICE 12.50 gives a net of 37.50, and at
                    ' TAX_RATE 20 the tax is 7.50.
                    oInvoiceDetail.Fields.Item("NET_AMOUNT").Value = CDbl(detailRow.LineQuantity * oProduct.Fields.Item("SALES_PRICE").Value)
                    oInvoiceDetail.Fields.Item("FULL_NET_AMOUNT").Value = CDbl(detailRow.LineQuantity * oProduct.Fields.Item("SALES_PRICE").Value)
                    oInvoiceDetail.Fields.Item("TAX_AMOUNT").Value = CDbl(oInvoiceDetail.Fields.Item("FULL_NET_AMOUNT").Value * oInvoiceDetail.Fields.Item("TAX_RATE").Value / 100)
                Else
                    'If a special price exists for a customer... we actually want to use it instead of the product price
                    oInvoiceDetail.Fields.Item("UNIT_PRICE").Value = Convert.ToDouble(specialPrice)
                    oInvoiceDetail.Fields.Item("NET_AMOUNT").Value = Convert.ToDouble(detailRow.LineQuantity * specialPrice)
                    oInvoiceDetail.Fields.Item("FULL_NET_AMOUNT").Value = Convert.ToDouble(detailRow.LineQuantity * specialPrice)
                    oInvoiceDetail.Fields.Item("TAX_AMOUNT").Value = CDbl(oInvoiceDetail.Fields.Item("FULL_NET_AMOUNT").Value * oInvoiceDetail.Fields.Item("TAX_RATE").Value / 100)
                End If
            Else
                oInvoiceDetail.Fields.Item("UNIT_PRICE").Value = detailRow.UnitSellingPrice
                oInvoiceDetail.Fields.Item("NET_AMOUNT").Value = Convert.ToDouble(detailRow.LineQuantity * detailRow.UnitSellingPrice)
                oInvoiceDetail.Fields.Item("FULL_NET_AMOUNT").Value = Convert.ToDouble(detailRow.LineQuantity * detailRow.UnitSellingPrice)
                oInvoiceDetail.Fields.Item("TAX_AMOUNT").Value = CDbl(oInvoiceDetail.Fields.Item("FULL_NET_AMOUNT").Value * oInvoiceDetail.Fields.Item("TAX_RATE").Value / 100)
            End If

            'Round these values up to 2 d.p.
            oInvoiceDetail.Fields.Item("NET_AMOUNT").Value = Math.Round(oInvoiceDetail.Fields.Item("NET_AMOUNT").Value, 2)
            ' Math.Round with no rounding mode rounds midpoint values to the nearest even digit.
            oInvoiceDetail.Fields.Item("FULL_NET_AMOUNT").Value = Math.Round(oInvoiceDetail.Fields.Item("FULL_NET_AMOUNT").Value, 2)
            oInvoiceDetail.Fields.Item("TAX_AMOUNT").Value = Math.Round(oInvoiceDetail.Fields.Item("TAX_AMOUNT").Value, 2)

            'Update Totals
            header.TotalNetValue += oInvoiceDetail.Fields.Item("FULL_NET_AMOUNT").Value
            header.TotalTaxValue += oInvoiceDetail.Fields.Item("TAX_AMOUNT").Value

            ' Gross is recalculated after every line, so it always equals the running net plus the
            ' running tax.
            header.TotalGrossValue = header.TotalNetValue + header.TotalTaxValue
            'Return the Item
            Return oInvoiceDetail
        End Function

        ''' <summary>Add Free Text Items to the Sales Invoice</summary>
        ''' <param name="oInvoicePost">SageDataObject instance to link the row to</param>
        ''' <returns>instance of invoice row so you can have the client edit any fields after the standard processing</returns>
        ''' <remarks></remarks>
        Private Function AddFreeTextLine(ByVal oInvoicePost As SageDataObject250.InvoicePost, _
                                         ByVal header As OrderReturnHeaderRecordBase, _
                                         ByVal detailRow As OrderLineItemRecord) As SageDataObject250.InvoiceItem

            ' The row is added before the code check; if the check fails, the exception stops the
            ' invoice and Update is never called.
            Dim oInvoiceDetail As SageDataObject250.InvoiceItem = oInvoicePost.Items.Add()

            'Yes, this has been moved here.. validate more on free text items
            If Not SpecialProductCodes.IsValidFreeTextItemCode(detailRow.ItemCode) Then
                Throw New Exception("Free Text Items must have a code of S1, S2 or S3 only!")
            End If

            oInvoiceDetail.Fields.Item("STOCK_CODE").Value = detailRow.ItemCode.ToUpper()
            oInvoiceDetail.Fields.Item("TEXT").Value = detailRow.ItemDescription
            ' The nominal code, when supplied, is written straight from the order line; a free-text
            ' line has no product record to fall back on.
            If Not String.IsNullOrEmpty(detailRow.NominalCode) Then
                oInvoiceDetail.Fields.Item("NOMINAL_CODE").Value = detailRow.NominalCode.ToUpper
            End If

            oInvoiceDetail.Fields.Item("TAX_CODE").Value = detailRow.TaxCode
            ' As for stock lines, the rate here comes from the line's tax code.
            oInvoiceDetail.Fields.Item("TAX_RATE").Value = MySage.GetTaxRate(detailRow.TaxCode)

            'This must be in tandem with the code above for ValidateDataCollection method
            oInvoiceDetail.Fields.Item("QTY_ORDER").Value = Convert.ToDouble(detailRow.LineQuantity)
            oInvoiceDetail.Fields.Item("QTY_ALLOCATED").Value = 0

            'This must be in tandem with the code above for ValidateDataCollection method
            oInvoiceDetail.Fields.Item("UNIT_PRICE").Value = detailRow.UnitSellingPrice
            ' Worked example: 2 at 15.00 gives a net of 30.00, and at TAX_RATE 20 the tax is 6.00.
            ' These amounts are not passed through the rounding used for stock lines.
            oInvoiceDetail.Fields.Item("NET_AMOUNT").Value = Convert.ToDouble(detailRow.LineQuantity * detailRow.UnitSellingPrice)
            oInvoiceDetail.Fields.Item("FULL_NET_AMOUNT").Value = Convert.ToDouble(detailRow.LineQuantity * detailRow.UnitSellingPrice)
            oInvoiceDetail.Fields.Item("TAX_AMOUNT").Value = CDbl(oInvoiceDetail.Fields.Item("FULL_NET_AMOUNT").Value * oInvoiceDetail.Fields.Item("TAX_RATE").Value / 100)

            'OPTIONAL lines....
            If Not String.IsNullOrEmpty(detailRow.CommentLine1) Then
                oInvoiceDetail.Fields.Item("COMMENT_1").Value = detailRow.CommentLine1
            End If
            If Not String.IsNullOrEmpty(detailRow.CommentLine2) Then
                oInvoiceDetail.Fields.Item("COMMENT_2").Value = detailRow.CommentLine2
            End If
            If Not String.IsNullOrEmpty(detailRow.LineInfo) Then
                oInvoiceDetail.Fields.Item("JOB_REFERENCE").Value = detailRow.LineInfo
            End If

            oInvoiceDetail.Fields.Item("UNIT_OF_SALE").Value = detailRow.LineUnitsOfSale


            'Update Totals
            header.TotalNetValue += oInvoiceDetail.Fields.Item("FULL_NET_AMOUNT").Value
            header.TotalTaxValue += oInvoiceDetail.Fields.Item("TAX_AMOUNT").Value
            header.TotalGrossValue = header.TotalNetValue + header.TotalTaxValue

            'Return the Item
            Return oInvoiceDetail
        End Function

        ''' <summary>Add Comment Line Item record</summary>
        ''' <param name="oInvoicePost">SageDataObject instance to link the row to</param>
        ''' <returns>instance of invoice row so you can have the client edit any fields after the standard processing</returns>
        ''' <remarks></remarks>
        Private Function AddCommentLine(ByVal oInvoicePost As SageDataObject250.InvoicePost, _
                                        ByVal detailRow As OrderLineItemRecord) As SageDataObject250.InvoiceItem

            Dim oInvoiceDetail As SageDataObject250.InvoiceItem

            ' Comment lines carry no quantity, price or tax and leave the header totals unchanged,
            ' which is why no header is passed in.
            oInvoiceDetail = oInvoicePost.Items.Add()

            'Yes, this has been moved here.. validate more on free text items
            If Not SpecialProductCodes.IsValidMessageCode(detailRow.ItemCode) Then
                Throw New Exception("Comment Line Items must have a code of 'M' only!")
            End If

            oInvoiceDetail.Fields.Item("STOCK_CODE").Value = detailRow.ItemCode.ToUpper()
            oInvoiceDetail.Fields.Item("TEXT").Value = detailRow.ItemDescription

            'OPTIONAL lines....
            If Not String.IsNullOrEmpty(detailRow.CommentLine1) Then
                oInvoiceDetail.Fields.Item("COMMENT_1").Value = detailRow.CommentLine1
            End If
            If Not String.IsNullOrEmpty(detailRow.CommentLine2) Then
                oInvoiceDetail.Fields.Item("COMMENT_2").Value = detailRow.CommentLine2
            End If
            If Not String.IsNullOrEmpty(detailRow.LineInfo) Then
                oInvoiceDetail.Fields.Item("JOB_REFERENCE").Value = detailRow.LineInfo
            End If

            'Return the Item
            Return oInvoiceDetail
        End Function

#End Region


    End Class


End Namespace
