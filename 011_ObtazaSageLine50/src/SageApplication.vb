Imports Obtaza.SageLink
Imports SDO = SageDataObject220

''' <summary>
''' Holds one SDO engine and workspace per instance. Credentials are kept after a successful login
''' so that the parameterless Connect can log in again.
''' </summary>
Public Class SageApplication
    Implements SageLink.ISageApplication

    'ACCOUNT_REF char    Masterfile Record: Nominal Account Reference  X  X    20 
    'BANK_FLAG   logical    Masterfile Record: Bank Account Flag  X        
    'COMPANY_NAME    char    Masterfile Record: Company Name  X    50     
    'CURRENCY    word    Masterfile Record: Currency Used in Account  X      
    'CURRENCY_USED   word    Masterfile Record: Currency Used in Account  X      
    'DATE    date    Transaction Record: Date of Transaction  X X     X   
    'DATE_ENTERED    date    Masterfile Record: Date entered  X  X      
    'DATE_LAST_IMPORT   date    Masterfile Record: Date of Last Import  X  X    X   
    'DELETED_FLAG    logical    All Record Types: Deleted Flag  X X X X X X X 
    'DEPARTMENT   char    Masterfile Record: Nominal Department  X  X    5   
    'DEPARTMENT_USED   char    Masterfile Record: Nominal Department  X  X    5   
    'DETAILS    char    Transaction Record: Transaction Detail  X X   25      
    'GLOBAL_IVA_CAT    char    Masterfile Record: Global Inter Vat Status  X        
    'LINE_1    char    Transaction Record: Transaction Detail  X X       
    'LINE_2    char    Transaction Record: Transaction Detail  X X       
    'LINE_3    char    Transaction Record: Transaction Detail  X X       
    'LINE_4    char    Transaction Record: Transaction Detail  X X       
    'LINE_5    char    Transaction Record: Transaction Detail  X X       
    'NAME    char    Masterfile Record: Account Name  X  X    20     
    'PAID_FLAG    logical    Transaction Record: Paid Flag  X X X X    X   
    'SORT_PER_1    char    Masterfile Record: Sort Period 1  X        
    'SORT_PER_2    char    Masterfile Record: Sort Period 2  X        
    'SORT_PER_3    char    Masterfile Record: Sort Period 3  X        
    'SORT_PER_4    char    Masterfile Record: Sort Period 4  X        
    'SORT_PER_5    char    Masterfile Record: Sort Period 5  X        
    'SORT_VALUE_1    word    Masterfile Record: Sort Value 1  X        
    'SORT_VALUE_2    word    Masterfile Record: Sort Value 2  X        
    'SORT_VALUE_3    word    Masterfile Record: Sort Value 3  X        
    'SORT_VALUE_4    word    Masterfile Record: Sort Value 4  X        
    'SORT_VALUE_5    word    Masterfile Record: Sort Value 5  X        
    'TYPE    byte    Masterfile Record: Nominal Account Type  X        
    'VAT_FLAG    logical    Masterfile Record: Account Vat Function  X        
    'VAT_GROSS    double    Transaction Record: VAT Code Flag  X X    X   X 
    'VAT_NET    double    Transaction Record: VAT Nett Status  X X    X   X 
    'USER_NAME    char    Transaction Record: User Name  X X X X X X X 

#Region " Public Properties "
    Private _workspace As SDO.WorkSpace
    Private _sageEngine As SDO.SDOEngine
    Private _sageUserPassword As String
    Private _sageUserName As String
    Private _companyPath As String
    Private _companyName As String
    Private _sdoEngine As SDO.SDOEngine

    Public ReadOnly Property SageUserName() As String Implements SageLink.ISageApplication.SageUserName
        Get
            ' Returned trimmed and upper-cased; the stored value keeps the form passed to Connect.
            Return _sageUserName.Trim().ToUpper()
        End Get
    End Property

    Public ReadOnly Property CompanyPath() As String Implements SageLink.ISageApplication.CompanyPath
        Get
            Return _companyPath
        End Get
    End Property

    Public Property CompanyName() As String Implements SageLink.ISageApplication.CompanyName
        Get
            Return _companyName.Trim
        End Get
        Set(ByVal value As String)
            _companyName = value.Trim()
        End Set
    End Property
#End Region

#Region " Public Methods "
    Public Function Disconnect() As Boolean Implements SageLink.ISageApplication.Disconnect
        ' Does nothing when not connected. The workspace is disconnected before the engine's
        ' workspaces are cleared. Stored credentials are kept, so Connect() can reconnect later.
        If Not _workspace Is Nothing Then
            _workspace.Disconnect()
            _workspace = Nothing
            ' RunningInstance may have set the workspace without an engine.
            If _sageEngine IsNot Nothing Then _sageEngine.Workspaces.Clear()
            _sageEngine = Nothing
            Return True
        End If
        ' Returns True when a connection was closed; Nothing converts to False when there was none.
        Return Nothing
    End Function

    Public Function TestConnection(ByVal logonName As String, ByVal password As String, ByVal companyName As String) As Boolean Implements SageLink.ISageApplication.TestConnection
        Try
            ' Leaves the instance disconnected on success. Every failure, including any exception
            ' thrown by Connect, surfaces as InvalidLoginException.
            If Connect(logonName, password, companyName) Then
                Disconnect()
                Return True
            Else
                Throw New Exceptions.InvalidLoginException(companyName, logonName)
            End If
        Catch ex As Exception
            Throw New Exceptions.InvalidLoginException(companyName, logonName)
        End Try
    End Function

    ''' <summary>
    ''' Connects to the Line50 using the user name, password and Company Path previously supplied!
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Connect() Implements SageLink.ISageApplication.Connect
        ' Requires one earlier successful Connect with credentials, because the name is only
        ' stored after login succeeds.
        If String.IsNullOrEmpty(_sageUserName) Then
            Throw New Exception("No Logiin has been previously provided, please login with a user name and a password at least once!")
        Else
            Connect(_sageUserName, _sageUserPassword, _companyPath)
        End If
    End Sub

    Public Function Connect(ByVal logonName As String, ByVal password As String, ByVal companyPath As String) As Boolean Implements SageLink.ISageApplication.Connect
        Try
            ' Any existing connection is closed first, so one instance never holds two workspaces.
            If Not _workspace Is Nothing Then Me.Disconnect()
            _sageEngine = New SDO.SDOEngine
            _workspace = _sageEngine.Workspaces.Add(Environment.MachineName)
            ' Switched off before Connect so the login runs without the Sage user interface.
            _workspace.UI = False
            _workspace.Connect(companyPath, logonName, password, Environment.MachineName)
            ' Stored only after the workspace Connect returns, so a failed login never replaces
            ' the last good credentials.
            _sageUserName = logonName
            _companyPath = companyPath
            _sageUserPassword = password

            Return True

        Catch ex As Exception
            ' Tears down the engine and workspace built above before the exception is rethrown.
            Me.Disconnect()
            Throw ex
        End Try
    End Function

    Public Property RunningInstance() As Object Implements SageLink.ISageApplication.RunningInstance
        Get
            Return _workspace
        End Get
        Set(ByVal value As Object)
            _workspace = value
        End Set
    End Property

    Public ReadOnly Property Line50() As SDO.WorkSpace
        Get
            ' Gives a clear error when not connected, whereas RunningInstance just returns
            ' Nothing.
            If RunningInstance Is Nothing Then Throw New Exception("Sage Application Not Initialized!")
            Return RunningInstance
        End Get
    End Property


    Public ReadOnly Property Line50SDOEngine() As SDO.SDOEngine
        Get
            If _sdoEngine Is Nothing Then _sdoEngine = New SDO.SDOEngine
            Return _sdoEngine
        End Get
    End Property

    Public Function ChangeCompany(ByVal companyName As String) As Boolean Implements SageLink.ISageApplication.ChangeCompany
        Throw New Exceptions.FeatureNotSupportedException("CHANGE COMPANY")
    End Function

    Public Function CanConnect(ByVal userName As String, ByVal password As String) As Boolean Implements SageLink.ISageApplication.CanConnect
        Throw New Exceptions.FeatureNotSupportedException("CAN CONNECT")
    End Function

    Public Function GetCompanyList() As System.Collections.ArrayList Implements SageLink.ISageApplication.GetCompanyList
        Throw New Exceptions.FeatureNotSupportedException("COMPANY LIST")
    End Function

    Public Function Connect(ByVal logonName As String, ByVal password As String) As Boolean Implements SageLink.ISageApplication.Connect
        Throw New Exceptions.FeatureNotSupportedException("LOGON WITHOUT COMPANYPATH")
    End Function

    ''' <summary>
    ''' No transaction support: BeginTran, CommitTran and Rollback always throw, so work done
    ''' through this class cannot be rolled back by it.
    ''' </summary>
    Public Sub Rollback() Implements SageLink.ISageApplication.Rollback
        Throw New Exceptions.FeatureNotSupportedException("NO TRANSACTION IS SUPPORTED ON LINE 50")
    End Sub

    Public Sub BeginTran(ByVal mode As SageLink.TransactionModeEnum) Implements SageLink.ISageApplication.BeginTran
        Throw New Exceptions.FeatureNotSupportedException("NO TRANSACTION IS SUPPORTED ON LINE 50")
    End Sub

    Public Sub CommitTran(ByVal mode As SageLink.TransactionModeEnum) Implements SageLink.ISageApplication.CommitTran
        Throw New Exceptions.FeatureNotSupportedException("NO TRANSACTION IS SUPPORTED ON LINE 50")
    End Sub
#End Region

End Class
