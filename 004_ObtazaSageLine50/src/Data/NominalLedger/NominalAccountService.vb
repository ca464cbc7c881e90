Imports Obtaza.SageLink.ObjectStore.NominalLedger
Imports Obtaza.Diagnostics
Imports SageDataObject250.TransType


Namespace Data.NominalLedger

''' <summary>
''' Implements a wrapper service for the Sage Nominal Account
''' Operations such as opening balance and imports.
''' </summary>
''' <remarks></remarks>
Public Class NominalAccountService
    Inherits Obtaza.SageLink.ServiceManagerBase

    ''' <summary>
    ''' Both flags default to False.
    ''' </summary>
    Private _createCCAndDepartment As Boolean
    Private _ignoreDuplicateAccount As Boolean

    ''' <summary>
    ''' When initialized to true this flag will force the service
    ''' to attempt to create any new cost centre or department
    ''' codes that may be required. if this is set to true then
    ''' an error will only arise if the creation of the new object
    ''' fails!
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CreateCostCentreAndDepartment() As Boolean
        Get
            Return _createCCAndDepartment
        End Get
        Set(ByVal value As Boolean)
            _createCCAndDepartment = value
        End Set
    End Property

    ''' <summary>
    ''' If set to true then import will not raise an error
    ''' if an account already exists!
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IgnoreDuplicateAccount() As Boolean
        Get
            Return _ignoreDuplicateAccount
        End Get
        Set(ByVal value As Boolean)
            _ignoreDuplicateAccount = value
        End Set
    End Property

    ''' <summary>
    ''' The log writer is passed to the base service, which owns it.
    ''' </summary>
    Public Sub New(ByVal log As XmlLogWriter)
        MyBase.New(log)
    End Sub

    Public Function ImportAccounts(ByVal dataRecords As SageLink.Collections.DataRecordCollection) As Boolean

    End Function
 
End Class

End Namespace
