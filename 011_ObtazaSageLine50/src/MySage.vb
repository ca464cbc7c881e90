Imports Obtaza.SageLine50.RecordLayout
Imports SDO = SageDataObject220

''' <summary>
''' Shared lookups for Sage records and code lists. Each call uses the single shared SageApplication
''' below, so it must be connected before any lookup runs.
''' </summary>
Public Class MySage
    Implements SageLink.IMySage

    ''' <summary>
    ''' Shared by every caller in the process, so connecting or disconnecting affects every lookup.
    ''' </summary>
    Private Shared _sageApplication As SageApplication
    ''' <summary>
    ''' Gets or Sets the ISageApplication Object that can be referenced from all the object to obtain
    ''' a Connected SageApplication
    ''' </summary>
    ''' <value>The SageApplication Object</value>
    ''' <returns>A Connected SageApplication Object</returns>
    ''' <remarks></remarks>
    Public Shared Property SageApplication() As SageApplication
        Get
            ' Created on first use but not connected; RunningInstance stays Nothing until Connect
            ' runs, so lookups made before then fail.
            If _sageApplication Is Nothing Then _sageApplication = New SageApplication
            Return _sageApplication
        End Get
        Set(ByVal value As SageApplication)
            _sageApplication = value
        End Set
    End Property

    Public Shared Function GetBank(ByVal bankRef As String) As SDO.BankRecord

        Dim oBank As SDO.BankRecord = SageApplication.RunningInstance.CreateObject("BankRecord")
        ' Bank, customer, supplier and nominal lookups all key on the same ACCOUNT_REF field name.
        ' The reference is upper-cased before the search, and a Nothing reference throws before
        ' any search.
        oBank.Fields.Item(TransactionPostRecord.FIELD_ACCOUNT_REF).Value = bankRef.ToUpper

        If oBank.Find Then Return oBank

        Throw New System.Exception(String.Format("Bank Account Reference '{0}' Not found!", bankRef))
    End Function

    ''' <summary>
    ''' Returns an Invoice object valid to create a new Invioce
    ''' </summary>
    ''' <returns>SDO.InvoiceRecord</returns>
    ''' <remarks></remarks>
    Public Shared Function GetInvoices() As SDO.InvoiceRecord

        Dim oInvoices As SDO.InvoiceRecord = SageApplication.RunningInstance.CreateObject("InvoiceRecord")
        ' The result of Find is not checked, so the record comes back whether or not anything was
        ' found.
        oInvoices.Find()
        Return oInvoices

    End Function

    ''' <summary>
    ''' Returns a SalesRecord object associate to the account number passed as parameter
    ''' Throws an Exception if account number is not found!
    ''' </summary>
    ''' <param name="accountNumber">Account Number to be retrived</param>
    ''' <returns>A populated SDO.SalesRecord Object</returns>
    ''' <remarks>Throws an Exception if the account is not found</remarks>
    Public Shared Function GetCustomerAccount(ByVal accountNumber As String) As SDO.SalesRecord

        Dim oCust As SDO.SalesRecord = SageApplication.RunningInstance.CreateObject("SalesRecord")
        oCust.Fields.Item("ACCOUNT_REF").Value = accountNumber.ToUpper

        If oCust.Find Then Return oCust

        Throw New System.Exception(String.Format("Customer Account Reference '{0}' Not found!", accountNumber))

    End Function

    ''' <summary>
    ''' Returns a PurchaseRecord Object associate to the account number passed as parameter
    ''' Throws an Exception if account number is not found
    ''' </summary>
    ''' <param name="accountNumber">Account Number to be retrived</param>
    ''' <returns>A populated SDO.PurchaseRecord Object</returns>
    ''' <remarks>Throws an Exception if the account is not found</remarks>
    Public Shared Function GetSupplierAccount(ByVal accountNumber As String) As SDO.PurchaseRecord

        Dim oSupp As SDO.PurchaseRecord = SageApplication.RunningInstance.CreateObject("PurchaseRecord")
        oSupp.Fields.Item("ACCOUNT_REF").Value = accountNumber.ToUpper

        If oSupp.Find Then Return oSupp

        Throw New System.Exception(String.Format("Supplier Account Reference '{0}' Not found!", accountNumber))

    End Function

    ''' <summary>
    ''' Returns a UnitPrice for item passed into the parameters for the customer account passed into the parameters
    ''' </summary>
    ''' <param name="oCustomer">Customer Account</param>
    ''' <param name="itemCode">Item Code</param>
    ''' <returns>Decimal</returns>
    ''' <remarks>Sage does retruns a unit price even if a customer doesn't have a specified price list</remarks>
    Public Shared Function GetCustomerSpecialPrice(ByVal oCustomer As SDO.SalesRecord, ByVal itemCode As String) As Decimal
        ' Any failure gives 0, including a missing price list field or an unconnected application
        ' (Line50 throws inside this Try). A 0 therefore cannot be told apart from a real zero
        ' price.
        Try
            Dim customerPriceList As String = oCustomer.Fields.Item("PRICE_LIST_REF").Value
            If customerPriceList <> String.Empty Then

                ' Only customers with a price list reach the pricing object; all others get 0
                ' without a lookup.
                Dim oPricing As SDO.Pricing = SageApplication.Line50.CreateObject("Pricing")
                Return oPricing.CustomerUnitPrice(oCustomer.Fields.Item("ACCOUNT_REF").Value, itemCode)
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns a Delivery Address object
    ''' </summary>
    ''' <param name="accRef">Account Number</param>
    ''' <param name="delAddressRef">Delivery Address Reference</param>
    ''' <returns>SDO.SalesDeliveryRecord</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDeliveryAddress(ByVal accRef As String, ByVal delAddressRef As Integer) As SDO.SalesDeliveryRecord
        Dim oDelAddress As SDO.SalesDeliveryRecord = SageApplication.RunningInstance.CreateObject("SalesDeliveryRecord")
        ' Linear scan of every delivery address in the company, Count steps in all. The record is
        ' returned while positioned on the match.
        oDelAddress.MoveFirst()

        For i As Integer = 0 To oDelAddress.Count - 1
            If oDelAddress.Fields.Item("ACCOUNT_REF").Value = accRef.ToUpper And _
                oDelAddress.Fields.Item("ADDRESS_REF").Value = delAddressRef Then
                Return oDelAddress
            End If
            oDelAddress.MoveNext()
        Next

        Throw New System.Exception(String.Format("Delivery address Not found for A/C Ref: '{0}' - Delivery Address Ref: '{1}'", accRef, delAddressRef))
    End Function


    Public Shared Function GetStockProduct(ByVal productCode As String) As SDO.StockRecord
        Dim oStock As SDO.StockRecord = SageApplication.RunningInstance.CreateObject("StockRecord")

        oStock.Fields.Item("STOCK_CODE").Value = productCode.ToUpper

        If oStock.Find Then Return oStock
        Throw New System.Exception(String.Format("Product not found for code: '{0}'", productCode))
    End Function

    ''' <summary>
    ''' Returns a decimal value containing the tax rate for the tax code passed
    ''' Code can be in the format TXX as XX numeric value from 00 to 99
    ''' </summary>
    ''' <param name="taxCode">Tax code and Tax Rate to be returned</param>
    ''' <returns>Decimal value containing the tax rate</returns>
    ''' <remarks></remarks>
    Public Shared Function GetTaxRate(ByVal taxCode As String) As Decimal
        Try
            ' Every "T" is stripped, not only a leading one, so "T1" and "1" are both accepted.
            ' The remaining digits go into the field name exactly as given.
            taxCode = taxCode.Replace("T", String.Empty)

            If Not IsNumeric(taxCode) Then Throw New System.Exception("Invalid Tax Code")

            ' Only codes 0 to 99 pass, the same range that GetTaxCodes walks.
            If CInt(taxCode) < 0 Or CInt(taxCode) > 99 Then Throw New System.Exception("Invalid Tax Code")

            Dim oControlData As SDO.ControlData = SageApplication.RunningInstance.CreateObject("ControlData")

            'Tax rates are stored into the control record (record number 1)
            oControlData.Read(1)

            ' For example, "T1" and "T01" both read field T1_RATE of control record 1.
            Return CDec(oControlData.Fields.Item(String.Format("T{0}_RATE", CInt(taxCode))).Value)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the ISO Currency Code associated to the internal Currency Code
    ''' </summary>
    ''' <param name="currencyCode">Internal sage currency code (0-#) note that Line50 internal number starts from 1 we are returning record 0 for home currency option</param>
    ''' <returns>string</returns>
    ''' <remarks>If the currency code is 0, it returns the home currency ISO code</remarks>
    Public Shared Function GetCurrencyISOCode(ByVal currencyCode As Integer) As String
        ' Caller code 0 means home currency, stored in record 1. Any other code n reads record n +
        ' 1, so code 3 reads record 4.
        Dim oCurrency As SDO.CurrencyData = SageApplication.RunningInstance.CreateObject("CurrencyData")
        'Home currency returns record 1
        If currencyCode = 0 Then
            oCurrency.Read(1)
            Return oCurrency.Fields.Item("CODE").Value
        Else
            If oCurrency.Read(currencyCode + 1) Then
                Return oCurrency.Fields.Item("CODE").Value
            Else
                Throw New System.Exception(String.Format("Invalid Currency Code: {0}", currencyCode))
            End If
        End If
    End Function
    
    Public Shared Function GetSOPOrder(ByVal orderNumber As Integer) As SDO.SOPRecord
        Dim oSopRecord As SDO.SOPRecord = SageApplication.RunningInstance.CreateObject("SopRecord")
        oSopRecord.Fields.Item("ORDER_NUMBER").Value = orderNumber

        If oSopRecord.Find Then Return oSopRecord

        Throw New Exception(String.Format("Invalid Order Number {0}", orderNumber))
    End Function

    Public Shared Function GetNominalCode(ByVal nominalCode As String) As SDO.NominalRecord
        Dim oNominalRecord As SDO.NominalRecord = SageApplication.RunningInstance.CreateObject("NominalRecord")
        oNominalRecord.Fields.Item("ACCOUNT_REF").Value = nominalCode.ToUpper()

        If oNominalRecord.Find Then Return oNominalRecord

        Throw New Exception(String.Format("Invalid Nominal Code: {0}", nominalCode))
    End Function

    Public Shared Function GetDepartment(ByVal depRef As String) As SDO.DepartmentData
        ' Convert.ToInt32 throws FormatException for non-numeric text and turns Nothing into 0.
        Return GetDepartment(Convert.ToInt32(depRef))
    End Function

    Public Shared Function GetDepartment(ByVal depID As Integer) As SDO.DepartmentData
        Dim oDepartment As SDO.DepartmentData = SageApplication.RunningInstance.CreateObject("DepartmentData")
        If oDepartment.FindFirst("NUMBER", depID) Then
            Return oDepartment
        End If
        Throw New Exception(String.Format("Invalid Department Code: {0}", depID))
    End Function

    Public Shared Function GetNominalCodes() As List(Of SageLink.ObjectStore.NominalLedger.NominalCodeRecord)
        Dim nominalCodes As New List(Of SageLink.ObjectStore.NominalLedger.NominalCodeRecord)
        Dim oNominalCode As SDO.NominalRecord = SageApplication.RunningInstance.CreateObject("NominalRecord")
        ' Returns an empty list when the ledger has no records.
        If oNominalCode.MoveFirst() Then
            Dim mySageNominalCode As SageLink.ObjectStore.NominalLedger.NominalCodeRecord
            Do
                mySageNominalCode = New SageLink.ObjectStore.NominalLedger.NominalCodeRecord
                mySageNominalCode.Reference = oNominalCode.Fields.Item("ACCOUNT_REF").Value
                mySageNominalCode.Name = oNominalCode.Fields.Item("NAME").Value
                nominalCodes.Add(mySageNominalCode)
            Loop While oNominalCode.MoveNext()
        End If
        Return nominalCodes
    End Function

    Public Shared Function GetDepartmentCodes() As List(Of SageLink.ObjectStore.NominalLedger.DepartmentCodeRecord)
        Dim departmentCodes As New List(Of SageLink.ObjectStore.NominalLedger.DepartmentCodeRecord)
        Dim oDepartment As SDO.DepartmentData = SageApplication.RunningInstance.CreateObject("DepartmentData")
        Dim mySageDepartmentCode As SageLink.ObjectStore.NominalLedger.DepartmentCodeRecord
        Dim i As Integer = 1
        ' Reads records 1, 2, 3 and so on, stopping at the first record that cannot be read.
        ' Records after a gap are not listed.
        Do While oDepartment.Read(i)
            mySageDepartmentCode = New SageLink.ObjectStore.NominalLedger.DepartmentCodeRecord
            mySageDepartmentCode.Number = oDepartment.Fields.Item("NUMBER").Value
            mySageDepartmentCode.Reference = oDepartment.Fields.Item("DEPT_REF").Value
            mySageDepartmentCode.Name = oDepartment.Fields.Item("NAME").Value
            departmentCodes.Add(mySageDepartmentCode)
            i += 1
        Loop
        Return departmentCodes
    End Function

    Public Shared Function GetTaxCodes() As List(Of SageLink.ObjectStore.NominalLedger.TaxCodeRecord)
        Dim taxCodes As New List(Of SageLink.ObjectStore.NominalLedger.TaxCodeRecord)
        Dim controlRecord As SDO.ControlData = SageApplication.RunningInstance.CreateObject("ControlData")

        ' Returns an empty list if control record 1 cannot be read.
        If controlRecord.Read(1) Then
            Dim mySageTaxCode As SageLink.ObjectStore.NominalLedger.TaxCodeRecord

            ' Only codes flagged in use are listed. Codes are built without zero padding, so 1
            ' gives "T1", not "T01".
            For i As Integer = 0 To 99
                If controlRecord.Fields.Item(String.Format("T{0}_INUSE", i)).Value Then
                    mySageTaxCode = New SageLink.ObjectStore.NominalLedger.TaxCodeRecord
                    mySageTaxCode.Code = String.Format("T{0}", i)
                    mySageTaxCode.Rate = controlRecord.Fields.Item(String.Format("T{0}_RATE", i)).Value
                    mySageTaxCode.Description = controlRecord.Fields.Item(String.Format("T{0}_DESCRIPTION", i)).Value
                    taxCodes.Add(mySageTaxCode)
                End If
            Next
        End If

        Return taxCodes
    End Function

    Public Shared Function GetNominalControlAccount(ByVal type As SDO.ControlAccounts) As String
        Dim oControlData As SDO.ControlData = SageApplication.Line50.CreateObject("ControlData")
        Dim oNominalRecord As SDO.NominalRecord = SageApplication.Line50.CreateObject("NominalRecord")
        oControlData.Read(1)
        ' The control field chosen by type holds a nominal record number. Move positions on that
        ' record, and field index 1 of it is returned as text.
        oNominalRecord.Move(oControlData.Fields.Item(type).Value)
        Return oNominalRecord.Fields.Item(1).Value.ToString
    End Function

    Public Class Constants
        Public Class TaxCode
            ''' <summary>Sage tax code T9: transactions outside the scope of VAT.</summary>
            Public Const NotApplicable As Short = 9
        End Class
    End Class

    Public Function GetTaxCode(ByVal code As String) As Object Implements SageLink.IMySage.GetTaxCode
        Return Nothing
    End Function

    Public Sub ValidateNominalSpecification(ByVal nominalSpecification As Object) Implements SageLink.IMySage.ValidateNominalSpecification
    End Sub
End Class
