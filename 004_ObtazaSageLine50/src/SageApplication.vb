Imports Obtaza.SageLink
Imports Obtaza.SageLink.Exceptions
Imports Obtaza.Common

Public Class SageApplication
    Implements ISageApplication

#Region " Fields "
    '' Sage WorkSpace
    Private _workspace As SageDataObject250.WorkSpace
    ''' <summary>
    ''' Engine that owns the current workspace; it is recreated by every Connect and dropped by
    ''' Disconnect, unlike _sdoEngine.
    ''' </summary>
    Private _sageEngine As SageDataObject250.SDOEngine
    '' Sage User Name and Password
    Private _sageUserPassword As String
    Private _sageUserName As String
    '' Company Path and Company Name
    Private _companyPath As String
    Private _companyName As String
    '' SDO Engine
    Private _sdoEngine As SageDataObject250.SDOEngine
#End Region

#Region " Properties "
    '' Sage User Name
    Public ReadOnly Property SageUserName() As String
        Get
            ' Usable only after a successful Connect, because the field starts as Nothing and Trim
            ' would then throw.
            Return Me._sageUserName.Trim.ToUpper
        End Get
    End Property
    '' Company Path
    Public ReadOnly Property CompanyPath() As String
        Get
            Return Me._companyPath
        End Get
    End Property
    '' Company Name
    Public Property CompanyName() As String Implements ISageApplication.CompanyName
        Get
            Return Me._companyName.Trim
        End Get
        Set(ByVal value As String)
            Me._companyName = value.Trim
        End Set
    End Property
#End Region

#Region " Methods "

    '' Disconnect from Sage
    Public Function Disconnect() As Boolean Implements ISageApplication.Disconnect
        ' Does work only while a workspace exists, so repeated calls are harmless.
        If Not Me._workspace Is Nothing Then
            Me._workspace.Disconnect()
            Me._workspace = Nothing
            If Not Me._sageEngine Is Nothing Then
                ' Clearing the engine's workspaces lets the next Connect add a fresh machine-named
                ' workspace.
                Me._sageEngine.Workspaces.Clear()
            End If
            Me._sageEngine = Nothing
        End If
        ' Always True, so callers cannot detect failure from the result.
        Return True
    End Function

    '' Test Connection
    Public Function TestConnection(ByVal logonName As String, ByVal password As String, ByVal companyName As String) As Boolean Implements ISageApplication.TestConnection
        ' Any failure, whether Connect throws or returns False, surfaces as InvalidLoginException.
        ' On success the connection is closed again, leaving nothing open.
        Try
            If Me.Connect(logonName, password, companyName) Then
                Me.Disconnect()
                Return True
            End If
            Throw New InvalidLoginException(companyName, logonName)
        Catch ex As Exception
            Throw New InvalidLoginException(companyName, logonName)
        End Try
    End Function

    '' Connect with last used credentials
    Public Sub Connect() Implements ISageApplication.Connect
        ' Relies on credentials saved by the last successful three-argument Connect; _companyPath,
        ' not a company name, is replayed.
        If String.IsNullOrEmpty(Me._sageUserName) Then
            Throw New System.Exception("No Logiin has been previously provided, please login with a user name and a password at least once!")
        End If
        Me.Connect(Me._sageUserName, Me._sageUserPassword, Me._companyPath)
    End Sub

    '' Connect
    Public Function Connect(ByVal logonName As String, ByVal password As String, ByVal companyPath As String) As Boolean Implements ISageApplication.Connect
        Try
            ' Only one connection is held, so any existing one is closed first.
            If Not Me._workspace Is Nothing Then
                Me.Disconnect()
            End If

            Me._sageEngine = New SageDataObject250.SDOEngine()
            Me._workspace = Me._sageEngine.Workspaces.Add(Environment.MachineName)

            Me._workspace.UI = False

            Me._workspace.Connect(companyPath, logonName, password, Environment.MachineName)
            ' Stored only after the workspace connect succeeds, so a failed attempt keeps the
            ' previous credentials.
            Me._sageUserName = logonName
            Me._companyPath = companyPath
            Me._sageUserPassword = password
            Return True
        Catch ex As Exception
            ' Tears down the half-built engine and workspace before the exception propagates.
            Me.Disconnect()
            Throw ex
        End Try
    End Function
#End Region

#Region " Sage Specifics "
    '' Running Instance (WorkSpace)
    Public Property RunningInstance() As Object Implements ISageApplication.RunningInstance
        Get
            ' Shares the same field as Line50; the setter accepts any object.
            Return Me._workspace
        End Get
        Set(ByVal value As Object)
            Me._workspace = value
        End Set
    End Property

    '' Line50 Running Instance (WorkSpace)
    Public ReadOnly Property Line50() As SageDataObject250.WorkSpace
        Get
            If Me.RunningInstance Is Nothing Then
                Throw New Exception("Sage Application Not Initialized!")
            End If
            ' A value set through RunningInstance that is not a WorkSpace makes this cast throw.
            Return DirectCast(Me.RunningInstance, SageDataObject250.WorkSpace)
        End Get
    End Property

    '' Line50 SDO Engine
    Public ReadOnly Property Line50SDOEngine() As SageDataObject250.SDOEngine
        Get
            ' Created on first use and kept across Disconnect; SageCompanyForm uses it to
            ' enumerate companies before any login.
            If Me._sdoEngine Is Nothing Then
                Me._sdoEngine = New SageDataObject250.SDOEngine
            End If
            Return Me._sdoEngine
        End Get
    End Property
#End Region

#Region " Not Supported Features "
    ' Following Featured are not currently supported

    '' Change Company
    Public Function ChangeCompany(ByVal companyName As String) As Boolean Implements ISageApplication.ChangeCompany
        ' This and the following members only throw, so interface callers must not rely on them.
        Throw New Exceptions.FeatureNotSupportedException("CHANGE COMPANY")
    End Function

    '' Can connect
    Public Function CanConnect(ByVal userName As String, ByVal password As String) As Boolean Implements ISageApplication.CanConnect
        Throw New Exceptions.FeatureNotSupportedException("CAN CONNECT")
    End Function

    '' GetCompanyList
    Public Function GetCompanyList() As System.Collections.ArrayList Implements ISageApplication.GetCompanyList
        Throw New Exceptions.FeatureNotSupportedException("COMPANY LIST")
    End Function

    '' Connect
    Public Function Connect(ByVal logonName As String, ByVal password As String) As Boolean Implements ISageApplication.Connect
        Throw New Exceptions.FeatureNotSupportedException("LOGON WITHOUT COMPANYPATH")
    End Function

    '' Rollback
    Public Sub Rollback() Implements ISageApplication.Rollback
        Throw New Exceptions.FeatureNotSupportedException("NO TRANSACTION IS SUPPORTED ON LINE 50")
    End Sub

    '' BeginTran
    Public Sub BeginTran(ByVal mode As TransactionModeEnum) Implements ISageApplication.BeginTran
        Throw New Exceptions.FeatureNotSupportedException("NO TRANSACTION IS SUPPORTED ON LINE 50")
    End Sub

    '' CommitTran
    Public Sub CommitTran(ByVal mode As TransactionModeEnum) Implements ISageApplication.CommitTran
        Throw New Exceptions.FeatureNotSupportedException("NO TRANSACTION IS SUPPORTED ON LINE 50")
    End Sub
#End Region

End Class
