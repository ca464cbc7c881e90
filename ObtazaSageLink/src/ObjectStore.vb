Namespace ObjectStore
    ''' <summary>
    ''' Base of every record the services take: the errors and warnings found while validating or posting it.
    ''' </summary>
    Public MustInherit Class DataRecord
        Public ReadOnly Property Exceptions As New List(Of Exception)
        Public ReadOnly Property Warnings As New List(Of Obtaza.SageLink.Warnings.Warning)
        Public Overridable Function HasErrors() As Boolean
            Return Exceptions.Count > 0
        End Function
    End Class

    ''' <summary>
    ''' One analysis line of a purchase or sales invoice or credit.
    ''' </summary>
    Public Class NominalAnalysisRecord
        Public Property NominalAccount As String = ""
        Public Property Department As String = ""
        Public Property CostCentre As String = ""
        Public Property TaxCode As String = ""
        Public Property ReferenceNumber As String = ""
        Public Property Narrative As String = ""
        Public Property GoodsValue As Decimal
        Public Property TaxValue As Decimal
    End Class
End Namespace

Namespace Collections
    Public Class DataRecordCollection
        Inherits List(Of ObjectStore.DataRecord)
        Public Function HasErrors() As Boolean
            Return Exists(Function(r) r.HasErrors())
        End Function
    End Class
End Namespace

Namespace ObjectStore.Cashbook
    Public Class BankTransferRecord
        Inherits DataRecord
        Public Property PaymentBankReference As String = ""
        Public Property ReceiptBankReference As String = ""
        Public Property SecondReference As String = ""
        Public Property TransactionReference As String = ""
        Public Property TransferValue As Decimal
        Public Property TransferDate As Date
    End Class
End Namespace

Namespace ObjectStore.NominalLedger
    Public Class TransactionRecord
        Inherits DataRecord
        Public Property BankReference As String = ""
        Public Property ChequeNumber As String = ""
        Public Property SecondReference As String = ""
        Public Property TransactionType As TransactionTypeEnum
        Public Property TransactionDate As Date
        Public ReadOnly Property NominalAnalysis As New List(Of NominalPaymentReceiptAnalysisRecord)
        Public Property ReturnedURN As Long
    End Class

    Public Class NominalPaymentReceiptAnalysisRecord
        Public Property NominalAccount As String = ""
        Public Property CostCentre As String = ""
        Public Property Narrative As String = ""
        Public Property GrossValue As Decimal
    End Class

    Public Class NominalJournalBatchRecord
        Inherits DataRecord
        Public Property NominalAccount As String = ""
        Public Property CostCentre As String = ""
        Public Property GoodsValue As Decimal
    End Class

    Public Class NominalJournalBatchDetails
        Public Property BatchDate As Date
        Public Property BatchReference As String = ""
        Public Property BatchNarrative As String = ""
    End Class

    ''' <summary>
    ''' A nominal account: listed by the code lookups and imported by the nominal account service.
    ''' </summary>
    Public Class NominalCodeRecord
        Inherits DataRecord
        Public Property Reference As String = ""
        Public Property Name As String = ""
    End Class

    Public Class DepartmentCodeRecord
        Public Property Number As Integer
        Public Property Reference As String = ""
        Public Property Name As String = ""
    End Class

    Public Class TaxCodeRecord
        Public Property Code As String = ""
        Public Property Rate As Decimal
        Public Property Description As String = ""
    End Class
End Namespace

Namespace ObjectStore.PurchaseLedger
    Public Class AllocationRecord
        Inherits DataRecord
        Public Property DebitURN As Long
        Public Property CreditURN As Long
        Public Property AllocationAmount As Decimal
        Public Property AllocationDate As Date
    End Class

    Public Class SupplierAccountRecord
        Inherits DataRecord
        Public Property SupplierAccountNumber As String = ""
        Public Property SupplierAccountName As String = ""
        Public Property AddressLine1 As String = ""
        Public Property AddressLine2 As String = ""
        Public Property AddressLine3 As String = ""
        Public Property AddressLine4 As String = ""
        Public Property PostalCode As String = ""
        Public Property ContactName As String = ""
        Public Property ContactPhoneNo As String = ""
        Public Property ContactFax As String = ""
        Public Property VatCode As String = ""
        Public Property DefaultNominalAccount As String = ""
        Public Property CountryCode As String = ""
        Public Property CreditLimit As Decimal
        ''' <summary>Sage currency number (0 = home currency).</summary>
        Public Property CurrencyCode As Integer
    End Class

    Public Class TransactionRecord
        Inherits DataRecord
        Public Property SupplierAccountNumber As String = ""
        Public Property NominalCode As String = ""
        Public Property Department As String = ""
        Public Property TaxCode As String = ""
        Public Property BankReference As String = ""
        Public Property TransactionReference As String = ""
        Public Property SecondReference As String = ""
        Public Property TransactionType As TransactionTypeEnum
        Public Property TransactionDate As Date
        Public Property GoodsValue As Decimal
        Public ReadOnly Property NominalAnalysis As New List(Of NominalAnalysisRecord)
        Public Property ReturnedURN As Long
    End Class
End Namespace

Namespace ObjectStore.SalesLedger
    Public Class TransactionRecord
        Inherits DataRecord
        Public Property CustomerAccountNumber As String = ""
        Public Property NominalCode As String = ""
        Public Property Department As String = ""
        Public Property CostCentre As String = ""
        Public Property TaxCode As String = ""
        Public Property BankReference As String = ""
        Public Property TransactionReference As String = ""
        Public Property SecondReference As String = ""
        Public Property TransactionType As TransactionTypeEnum
        Public Property TransactionDate As Date
        Public Property GoodsValue As Decimal
        Public Property TaxValue As Decimal
        ''' <summary>Number of the record in its import.</summary>
        Public Property RecordNumber As Integer
        Public ReadOnly Property NominalAnalysis As New List(Of NominalAnalysisRecord)
        Public Property ReturnedURN As Long
    End Class

    Public Class CustomerAccountRecord
        Inherits DataRecord
        Public Property CustomerAccountNumber As String = ""
        Public Property CustomerAccountName As String = ""
        Public Property AddressLine1 As String = ""
        Public Property AddressLine2 As String = ""
        Public Property AddressLine3 As String = ""
        Public Property AddressLine4 As String = ""
        Public Property PostalCode As String = ""
        Public Property ContactName As String = ""
        Public Property ContactPhoneNo As String = ""
        Public Property ContactFax As String = ""
        Public Property VatCode As String = ""
        Public Property DefaultNominalAccount As String = ""
        Public Property CountryCode As String = ""
        Public Property CreditLimit As Decimal
        ''' <summary>Sage currency number (0 = home currency).</summary>
        Public Property CurrencyCode As Integer
    End Class
End Namespace

Namespace ObjectStore.SalesOrderProcesing
    Public Enum OrderLineTypeEnum
        StandardItem
        FreeTextItem
        CommentLine
        ChargeLine
    End Enum

    Public Class OrderCollection
        Inherits Collections.DataRecordCollection
    End Class

    ''' <summary>
    ''' An order to be invoiced; it has errors when it or any of its lines has.
    ''' </summary>
    Public Class OrderReturnHeaderRecordBase
        Inherits DataRecord
        Public Property CustomerAccountNumber As String = ""
        Public Property OrderNumber As String = ""
        Public Property CustomerDocumentNo As String = ""
        Public Property OrderDate As Date
        Public Property ReturnedInvoiceNumber As String = ""
        Public Property TotalNetValue As Decimal
        Public Property TotalTaxValue As Decimal
        Public Property TotalGrossValue As Decimal
        Public ReadOnly Property LineItems As New List(Of OrderLineItemRecord)
        Public Overrides Function HasErrors() As Boolean
            Return MyBase.HasErrors() OrElse LineItems.Exists(Function(l) l.HasErrors())
        End Function
    End Class

    Public Class OrderLineItemRecord
        Inherits DataRecord
        Public Property ItemType As OrderLineTypeEnum
        Public Property ItemCode As String = ""
        Public Property ItemDescription As String = ""
        Public Property NominalCode As String = ""
        Public Property Department As String = ""
        Public Property TaxCode As String = ""
        Public Property CommentLine1 As String = ""
        Public Property CommentLine2 As String = ""
        Public Property LineInfo As String = ""
        Public Property LineUnitsOfSale As String = ""
        Public Property LineQuantity As Decimal
        Public Property UnitSellingPrice As Decimal
    End Class
End Namespace
