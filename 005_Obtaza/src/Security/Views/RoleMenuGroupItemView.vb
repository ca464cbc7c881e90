' Extends a role-menu-group item with its menu's display text, name and tooltip. The base class
' fills its own fields and these three are then read from the same SQL data reader row, after
' which they are exposed read-only.
Imports Obtaza.Security.Data
Imports Obtaza.Data.Core
Imports System.ComponentModel
Imports System.Data.SqlClient

Namespace Security.Views
    Public Class RoleMenuGroupItemView
        Inherits RoleMenuGroupItem

#Region "Class Data Variables"

        ''' <summary>
        ''' Each starts as an empty string, so the properties return a non-null value even before
        ''' Populate has run.
        ''' </summary>
        Private _menuText As String = String.Empty
        Private _menuName As String = String.Empty
        Private _toolTipText As String = String.Empty
#End Region

#Region "Class Property Wrappers"

        Public ReadOnly Property MenuText() As String
            Get
                Return _menuText
            End Get
        End Property

        Public ReadOnly Property ToolTipText() As String
            Get
                Return _toolTipText
            End Get
        End Property

        Public ReadOnly Property MenuName() As String
            Get
                Return _menuName
            End Get
        End Property

#End Region

        ''' <summary>
        ''' The base fields are filled first; each column is then converted with CStr, which throws
        ''' on a database NULL rather than keeping the empty default.
        ''' </summary>
        Protected Overrides Sub Populate(ByVal reader As System.Data.SqlClient.SqlDataReader)
            MyBase.Populate(reader)
            _menuText = CStr(reader("MenuText"))
            _menuName = CStr(reader("MenuName"))
            _toolTipText = CStr(reader("ToolTipText"))
        End Sub

    End Class

End Namespace
