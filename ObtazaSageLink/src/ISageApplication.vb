''' <summary>
''' A connection to an accounting package, as the Sage services use it.
''' </summary>
Public Interface ISageApplication
    ReadOnly Property SageUserName() As String
    ReadOnly Property CompanyPath() As String
    Property CompanyName() As String
    Property RunningInstance() As Object
    Function Disconnect() As Boolean
    Function TestConnection(ByVal logonName As String, ByVal password As String, ByVal companyName As String) As Boolean
    Sub Connect()
    Function Connect(ByVal logonName As String, ByVal password As String, ByVal companyPath As String) As Boolean
    Function Connect(ByVal logonName As String, ByVal password As String) As Boolean
    Function ChangeCompany(ByVal companyName As String) As Boolean
    Function CanConnect(ByVal userName As String, ByVal password As String) As Boolean
    Function GetCompanyList() As ArrayList
    Sub Rollback()
    Sub BeginTran(ByVal mode As TransactionModeEnum)
    Sub CommitTran(ByVal mode As TransactionModeEnum)
End Interface

Public Interface IMySage
    Function GetTaxCode(ByVal code As String) As Object
    Sub ValidateNominalSpecification(ByVal nominalSpecification As Object)
End Interface

Public Enum TransactionModeEnum
    Normal
End Enum

''' <summary>
''' The kinds of transaction a record of the nominal, purchase or sales ledger carries.
''' </summary>
Public Enum TransactionTypeEnum
    BankPayment
    BankReceipt
    InvoiceOrchargeImportedtoLedger
    CreditOrCredit_Imported_to_Ledger
    PaymentOrBalancePaymentToLedger
    ReceiptOrOverpaymentReceiptToLedger
    Invoice
    CreditNote
    OpeningBalanceInvoice
    OpeningBalanceCredit
    ReceiptPayment
    SettlementDiscount
End Enum
