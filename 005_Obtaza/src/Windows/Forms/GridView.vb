' Wraps the data grid in a view-mode switch. The constructor turns view mode on, and every
' assignment to ViewModeOnly reapplies all the styling in Initialize. That ties read-only state,
' adding and deleting rows, and the selection mode to the one flag.
Imports System.Windows.Forms

Namespace Windows.Forms
    Public Class GridView
        Inherits System.Windows.Forms.DataGridView

        Private _viewMode As Boolean = True

        Public Sub New()
            ViewModeOnly = True
        End Sub

        Public Property ViewModeOnly() As Boolean
            Get
                Return _viewMode
            End Get
            Set(ByVal Value As Boolean)
                _viewMode = Value
                Initialize()
            End Set
        End Property

        Sub Initialize()
            Me.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
            ' A new style object is assigned on each call, so any alternating-row style set
            ' elsewhere is replaced.
            Me.AlternatingRowsDefaultCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Me.AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.AliceBlue
            Me.ColumnHeadersHeight = 30
            Me.RowHeadersWidth = 25

            Me.ReadOnly = _viewMode
            Me.AllowUserToAddRows = Not _viewMode
            Me.AllowUserToDeleteRows = Not _viewMode

            Me.BackgroundColor = System.Drawing.Color.White
            Me.BorderStyle = System.Windows.Forms.BorderStyle.None

            ' Only the columns present when the flag is set get AllCells sizing; columns added
            ' later keep their own mode.
            For Each c As DataGridViewColumn In Me.Columns
                c.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            Next

            If _viewMode Then
                Me.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Else
                Me.SelectionMode = DataGridViewSelectionMode.CellSelect
            End If
        End Sub

    End Class
End Namespace
