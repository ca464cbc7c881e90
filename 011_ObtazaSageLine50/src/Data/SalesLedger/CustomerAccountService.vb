Imports Obtaza.SageLink.ValidationRules
Imports Obtaza.SageLink.Collections
Imports Obtaza.SageLink.Caching

Namespace Data.SalesLedger

    ''' <summary>
    ''' Holds the import flags for customer accounts. All three start as False, because no
    ''' constructor or initializer assigns them.
    ''' </summary>
    Public Class CustomerAccountService
        Inherits Obtaza.SageLink.ServiceManagerBase

        ''' <summary>Will cause any duplicate to be ignored Instead of throwning a ItemAlreadyExistsException.</summary>
        Private _ignoreDuplicateAccount As Boolean

        ''' <summary>Will cause any duplicate to be ok& Instead of throwning a ItemAlreadyExistsException.</summary>
        Private _editAccountIfExists As Boolean

        ''' <summary>The Customer account Number will be Coming from the UDFx within Sage 50</summary>
        Private _userAccountReferenceAsShortName As Boolean

#Region "Properties"
        ''' <summary>
        ''' No check links this flag to EditAccountIfExists, so both may be True at once.
        ''' </summary>
        Public Property IgnoreDuplicateAccount() As Boolean
            Get
                Return _ignoreDuplicateAccount
            End Get
            Set(ByVal value As Boolean)
                _ignoreDuplicateAccount = value
            End Set
        End Property

        Public Property EditAccountIfExists() As Boolean
            Get
                Return _editAccountIfExists
            End Get
            Set(ByVal value As Boolean)
                _editAccountIfExists = value
            End Set
        End Property


        ''' <summary>
        ''' Backed by _userAccountReferenceAsShortName; keep the field and property paired if either
        ''' is renamed.
        ''' </summary>
        Public Property UseAccountReferenceAsShortName() As Boolean
            Get
                Return _userAccountReferenceAsShortName
            End Get
            Set(ByVal value As Boolean)
                _userAccountReferenceAsShortName = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' The log writer goes straight to the base constructor; this class keeps no reference to
        ''' it.
        ''' </summary>
        Public Sub New(ByVal log As Obtaza.Diagnostics.XmlLogWriter)
            MyBase.New(log)
        End Sub

        Public Sub ImportAccounts(ByVal dataRecords As DataRecordCollection)
        End Sub

    End Class

End Namespace
