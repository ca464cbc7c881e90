Imports Obtaza.SageLink.ObjectStore
Imports Obtaza.SageLink.ObjectStore.NominalLedger
Imports Obtaza.SageLink.ObjectStore.SalesLedger
Imports Obtaza.SageLink.ObjectStore.Stock

Public Class MySage
    Implements Obtaza.SageLink.IMySage
#Region "Shared Variables - Sage Application"
    ''' <summary>
    ''' Backing field shared by every caller in the process; all lookups in this class create their
    ''' Sage objects through whatever instance it holds.
    ''' </summary>
    Private Shared _sageApplication As SageApplication

    ''' <summary>
    ''' Sage Application Connection object.
    ''' </summary>
    ''' <value>SageApplication</value>
    ''' <returns>Obtaza.SageLine50.SageApplication</returns>
    ''' <remarks></remarks>
    Public Shared Property SageApplication() As SageApplication
        Get
            ' Lazy creation: the first Get builds a new SageApplication when none was assigned,
            ' and later Gets return that same instance until the setter replaces it.
            If (_sageApplication Is Nothing) Then _sageApplication = New SageApplication()
            Return _sageApplication
        End Get
        Set(ByVal value As SageApplication)
            _sageApplication = value
        End Set
    End Property
#End Region

#Region "Shared Methods - Sage Objects"
    ''' <summary>
    ''' Gets a Sage Bank object used as the source bank for the payments.
    ''' </summary>
    Public Shared Function GetBank(ByVal bankRef As String) As SageDataObject250.BankRecord
        Dim bank As SageDataObject250.BankRecord = CType(SageApplication.RunningInstance.CreateObject("BankRecord"), SageDataObject250.BankRecord)
        ' Key values are upper-cased before Find, so "abc" searches for "ABC"; the error message
        ' still shows the caller's original text.
        bank.Fields("ACCOUNT_REF").Value = bankRef.ToUpper
        If (bank.Find) Then
            ' The record comes back positioned on the matching bank, so callers read its fields
            ' directly.
            Return bank
        Else
            Throw New Exception(String.Format("Bank Account Reference '{0}' Not found!", bankRef))
        End If
    End Function

    ''' <summary>
    ''' Gets Sage Invoices
    ''' </summary>
    Public Shared Function GetInvoices() As SageDataObject250.InvoiceRecord
        Dim oInvoice As SageDataObject250.InvoiceRecord = CType(SageApplication.RunningInstance.CreateObject("InvoiceRecord"), SageDataObject250.InvoiceRecord)
        ' No key field is set and the result of Find is ignored, so the object is returned
        ' whatever Find reports.
        oInvoice.Find()
        Return oInvoice
    End Function

    ''' <summary>
    ''' Gets a Sage Customer object using the account number.
    ''' </summary>
    Public Shared Function GetCustomerAccount(ByVal accountNumber As String) As SageDataObject250.SalesRecord
        Dim sales As SageDataObject250.SalesRecord = CType(SageApplication.RunningInstance.CreateObject("SalesRecord"), SageDataObject250.SalesRecord)
        ' Same key-then-Find pattern as GetBank, applied to the sales ledger.
        sales.Fields("ACCOUNT_REF").Value = accountNumber.ToUpper
        If (sales.Find) Then
            Return sales
        Else
            Throw New Exception(String.Format("Customer Account Reference '{0}' Not found!", accountNumber))
        End If
    End Function

    ''' <summary>
    ''' Gets a Sage Supplier object using the account number.
    ''' </summary>
    Public Shared Function GetSupplierAccount(ByVal accountNumber As String) As SageDataObject250.PurchaseRecord
        Dim oPurchase As SageDataObject250.PurchaseRecord = CType(SageApplication.RunningInstance.CreateObject("PurchaseRecord"), SageDataObject250.PurchaseRecord)
        ' Same key-then-Find pattern, applied to the purchase ledger.
        oPurchase.Fields("ACCOUNT_REF").Value = accountNumber.ToUpper
        If (oPurchase.Find) Then
            Return oPurchase
        Else
            Throw New Exception(String.Format("Supplier Account Reference '{0}' Not found!", accountNumber))
        End If
    End Function

    ''' <summary>
    ''' Returns the customer's unit price for the item only when the customer has a price list
    ''' reference; otherwise, and on any exception, it returns Nothing, which for a Decimal is 0.
    ''' </summary>
    Public Shared Function GetCustomerSpecialPrice(ByVal oCustomer As SageDataObject250.SalesRecord, ByVal itemCode As String) As Decimal
        Try
            If (CStr(oCustomer.Fields("PRICE_LIST_REF").Value) <> String.Empty) Then
                Dim pricing As SageDataObject250.Pricing = CType(SageApplication.Line50.CreateObject("Pricing"), SageDataObject250.Pricing)
                ' The pricing object comes from Line50 rather than RunningInstance and is queried
                ' with the customer's stored account reference.
                Return pricing.CustomerUnitPrice(CStr(oCustomer.Fields("ACCOUNT_REF").Value), itemCode)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gets a Sage Customer Delivery Address object using the address id.
    ''' </summary>
    Public Shared Function GetDeliveryAddress(ByVal accRef As String, ByVal delAddressRef As Integer) As SageDataObject250.SalesDeliveryRecord
        Dim deliveryAddress As SageDataObject250.SalesDeliveryRecord = CType(SageApplication.RunningInstance.CreateObject("SalesDeliveryRecord"), SageDataObject250.SalesDeliveryRecord)
        ' Linear scan: the cursor starts at the first delivery record and steps once per record
        ' counted, so the cost grows with the whole table, not just this customer's addresses.
        deliveryAddress.MoveFirst()
        For x As Integer = 0 To deliveryAddress.Count - 1
            ' Both conditions are evaluated every time because And does not short-circuit; the
            ' returned object stays positioned on the match.
            If deliveryAddress.Fields("ACCOUNT_REF").Value = accRef.ToUpper() And deliveryAddress.Fields("ADDRESS_REF").Value = delAddressRef Then Return deliveryAddress
            deliveryAddress.MoveNext()
        Next
        ' Reached only after every record has been checked with no match.
        Throw New Exception(String.Format("Delivery address Not found for A/C Ref: '{0}' - Delivery Address Ref: '{1}'", accRef, delAddressRef))
    End Function

    ''' <summary>
    ''' Gets a Sage Stock product object using the stock code.
    ''' </summary>
    Public Shared Function GetStockProduct(ByVal productCode As String) As SageDataObject250.StockRecord
        Dim stock As SageDataObject250.StockRecord = CType(SageApplication.RunningInstance.CreateObject("StockRecord"), SageDataObject250.StockRecord)
        ' Stock codes are upper-cased the same way as account references before Find.
        stock.Fields("STOCK_CODE").Value = productCode.ToUpper
        If (stock.Find) Then
            Return stock
        Else
            Throw New Exception(String.Format("Product not found for code: '{0}'", productCode))
        End If
    End Function

    ''' <summary>
    ''' Get the tax rate using the code provided.
    ''' </summary>
    ''' <param name="taxCode"></param>
    ''' <returns>Decimal</returns>
    ''' <remarks></remarks>
    Public Shared Function GetTaxRate(ByVal taxCode As String) As Decimal
        Try
            ' Every "T" is removed, so "T1" becomes "1"; lower-case "t" is not removed and then
            ' fails the numeric test.
            taxCode = taxCode.Replace("T", String.Empty)
            If (Not (IsNumeric(taxCode))) Then Throw New Exception("Invalid Tax Code")
            ' Accepts 0 to 99, the same range GetTaxCodes walks; "T100" is rejected here.
            If (CInt(taxCode) < 0 Or CInt(taxCode) > 99) Then Throw New Exception("Invalid Tax Code")
            Dim cData As SageDataObject250.ControlData = CType(SageApplication.RunningInstance.CreateObject("ControlData"), SageDataObject250.ControlData)
            ' Tax settings live in control record 1, which is also the record GetTaxCodes reads.
            cData.Read(1)
            ' The field name is built from the parsed number, so "T01" looks up "T1_RATE".
            Return cData.Fields(String.Format("T{0}_RATE", CInt(taxCode))).Value
        Catch ex As Exception
            ' Rethrows the caught exception to the caller.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the currency iso code - the field is an integer and is not needed on the header.
    ''' </summary>
    Public Shared Function GetCurrencyISOCode(ByVal currencyCode As Integer) As String
        Dim currencyData As SageDataObject250.CurrencyData = CType(SageApplication.RunningInstance.CreateObject("CurrencyData"), SageDataObject250.CurrencyData)
        If (currencyCode = 0) Then
            ' Code 0 reads record 1 and ignores Read's result, so it cannot throw the invalid-code
            ' message.
            currencyData.Read(1)
            Return currencyData.Fields("CODE").Value
        Else
            ' Record numbers are offset by one from the code: code 2 reads record 3, and a failed
            ' Read raises the invalid-code exception.
            If (currencyData.Read(currencyCode + 1)) Then
                Return currencyData.Fields("CODE").Value
            Else
                Throw New Exception(String.Format("Invalid Currency Code: {0}", currencyCode))
            End If
        End If
    End Function

    Public Shared Function GetSOPOrder(ByVal orderNumber As Integer) As SageDataObject250.SopRecord
        Dim order As SageDataObject250.SopRecord = CType(SageApplication.RunningInstance.CreateObject("SopRecord"), SageDataObject250.SopRecord)
        ' Order numbers are numeric, so no upper-casing applies here.
        order.Fields("ORDER_NUMBER").Value = orderNumber
        If (order.Find) Then
            Return order
        Else
            Throw New Exception(String.Format("Invalid Order Number {0}", orderNumber))
        End If
    End Function

    Public Shared Function GetNominalCode(ByVal nominalCode As String) As SageDataObject250.NominalRecord
        Dim nominal As SageDataObject250.NominalRecord = CType(SageApplication.RunningInstance.CreateObject("NominalRecord"), SageDataObject250.NominalRecord)
        ' Nominal references are upper-cased and found in the same way as customer accounts.
        nominal.Fields("ACCOUNT_REF").Value = nominalCode.ToUpper
        If (nominal.Find) Then
            Return nominal
        Else
            Throw New Exception(String.Format("Invalid Nominal Code: {0}", nominalCode))
        End If
    End Function

    Public Shared Function GetDepartment(ByVal depRef As String) As SageDataObject250.DepartmentData
        ' Convert.ToInt32 throws on non-numeric text and turns Nothing into 0, which is then
        ' searched like any other number.
        Return GetDepartment(Convert.ToInt32(depRef))
    End Function

    Public Shared Function GetDepartment(ByVal depID As Integer) As SageDataObject250.DepartmentData
        Dim department As SageDataObject250.DepartmentData = CType(SageApplication.RunningInstance.CreateObject("DepartmentData"), SageDataObject250.DepartmentData)
        ' Searches by the NUMBER field, not by record position, and returns the object positioned
        ' on the first match.
        If (department.FindFirst("NUMBER", depID)) Then
            Return department
        Else
            Throw New Exception(String.Format("Invalid Department Code: {0}", depID))
        End If
    End Function

    Public Shared Function GetNominalCodes() As List(Of NominalCodeRecord)
        Dim coll As New List(Of NominalCodeRecord)
        Dim nominal As SageDataObject250.NominalRecord = CType(SageApplication.RunningInstance.CreateObject("NominalRecord"), SageDataObject250.NominalRecord)
        ' On an empty table MoveFirst fails and the empty list is returned; otherwise the do-loop
        ' copies the current record before each MoveNext, so the first record is included.
        If (nominal.MoveFirst()) Then
            Do
                Dim entity As New NominalCodeRecord
                With entity
                    .Reference = nominal.Fields("ACCOUNT_REF").Value
                    .Name = nominal.Fields("NAME").Value
                End With
                coll.Add(entity)
            Loop While nominal.MoveNext()
        End If
        Return coll
    End Function

    Public Shared Function GetDepartmentCodes() As List(Of DepartmentCodeRecord)
        Dim coll As New List(Of DepartmentCodeRecord)
        Dim depts As SageDataObject250.DepartmentData = CType(SageApplication.RunningInstance.CreateObject("DepartmentData"), SageDataObject250.DepartmentData)
        Dim x As Integer = 1
        ' Reads records 1, 2, 3 and so on, and stops at the first index Read cannot load; a gap in
        ' numbering therefore ends the list early.
        Do While depts.Read(x)
            Dim entity As New DepartmentCodeRecord
            With entity
                .Number = depts.Fields("NUMBER").Value
                .Reference = depts.Fields("DEPT_REF").Value
                .Name = depts.Fields("NAME").Value
            End With
            coll.Add(entity)
            x += 1
        Loop
        Return coll
    End Function

    Public Shared Function GetTaxCodes() As List(Of TaxCodeRecord)
        Dim taxCodes As List(Of TaxCodeRecord) = New List(Of TaxCodeRecord)
        Dim cData As SageDataObject250.ControlData = CType(SageApplication.RunningInstance.CreateObject("ControlData"), SageDataObject250.ControlData)
        ' If control record 1 cannot be read, an empty list is returned.
        If (cData.Read(1)) Then
            For i As Integer = 0 To 99
                ' Only codes whose INUSE flag is set are returned; codes are unpadded, T0 to T99,
                ' which GetTaxRate accepts back.
                If (cData.Fields(String.Format("T{0}_INUSE", i)).Value) Then
                    Dim tax As New TaxCodeRecord
                    tax.Code = String.Format("T{0}", i)
                    tax.Rate = cData.Fields(String.Format("T{0}_RATE", i)).Value
                    tax.Description = cData.Fields(String.Format("T{0}_DESCRIPTION", i)).Value
                    taxCodes.Add(tax)
                End If
            Next
        End If
        Return taxCodes
    End Function

    ''' <summary>
    ''' Gets thre nominal control account reference for the VAT types.
    ''' </summary>
    ''' <param name="type">The type parameter indicates if the control is for PURCHASE or SALES.</param>
    ''' <returns>System.String</returns>
    ''' <remarks>Returns the nominal icontrol account reference.</remarks>
    Public Shared Function GetNominalControlAccount(ByVal type As SageDataObject250.ControlAccounts) As String
        ' Uses Line50 to create its objects, as GetCustomerSpecialPrice does, unlike the
        ' RunningInstance lookups above.
        Dim ctlData As SageDataObject250.ControlData = CType(SageApplication.Line50.CreateObject("ControlData"), SageDataObject250.ControlData)
        ctlData.Read(1)
        Dim nomData As SageDataObject250.NominalRecord = CType(SageApplication.Line50.CreateObject("NominalRecord"), SageDataObject250.NominalRecord)
        ' The control field selected by the enum value holds a number that is passed to Move to
        ' position the nominal record.
        nomData.Move(ctlData.Fields(type).Value)
        ' Field index 1 of the positioned nominal record is returned as text as the control
        ' account reference.
        Return nomData.Fields(1).Value.ToString
    End Function
#End Region

End Class
