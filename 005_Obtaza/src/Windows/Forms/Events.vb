' Defines three event-argument types for the forms layer. One wraps a QueryField, one wraps a
' Control with a writable Ignore flag, and one carries a DialogResult that defaults to OK. Each
' stores what its constructor receives and returns it through properties. Only Ignore and
' ReturnedDialogResult can change after construction, which lets handlers pass a value back to the
' code that raised the event.
#Region "Imports"
Imports Obtaza.Data.Core
#End Region

Namespace Windows.Forms

#Region "Class Definitions"

#Region "Class QueryFieldSelectedEventArgs"

    Public Class QueryFieldSelectedEventArgs
        Inherits EventArgs

#Region "Class Data Variables"

        Private _queryField As QueryField

#End Region

#Region "Class Constructor"

        Public Sub New(ByVal queryField As QueryField)
            _queryField = queryField
        End Sub

#End Region

#Region "Class Property Wrappers"

        Public ReadOnly Property SelectedField() As QueryField
            Get
                Return _queryField
            End Get
        End Property

#End Region

    End Class

#End Region

#Region "Class InvalidControlEventArgs"

    Public Class InvalidControlEventArgs

#Region "Class Data Variables"

        ''' <summary>
        ''' The reference is kept as given, so both Name and Control reflect the live control rather
        ''' than a snapshot.
        ''' </summary>
        Private _sourceControl As Control
        Private _ignore As Boolean = False

#End Region

#Region "Class Constructors"

        Public Sub New(ByVal control As Control)
            _sourceControl = control
        End Sub

#End Region

#Region "Class Property Wrappers"

        ''' <summary>
        ''' This reads through to the stored control on every call, so it throws if the args were
        ''' built with Nothing.
        ''' </summary>
        Public Overloads ReadOnly Property Name() As String
            Get
                Return _sourceControl.Name
            End Get
        End Property

        Public Overloads ReadOnly Property Control() As Control
            Get
                Return _sourceControl
            End Get
        End Property

        ''' <summary>
        ''' This starts False and is the only value here that a handler can write back.
        ''' </summary>
        Public Property Ignore() As Boolean
            Get
                Return _ignore
            End Get
            Set(ByVal Value As Boolean)
                _ignore = Value
            End Set
        End Property

#End Region

    End Class

#End Region

#Region "Class ProgressFormEventArgs"

    Public Class ProgressFormEventArgs
        Inherits System.EventArgs

#Region "Class Data Variables"

        Private _returnedDialogResult As System.Windows.Forms.DialogResult

#End Region

#Region "Class Property Wrappers"

        Public Property ReturnedDialogResult() As System.Windows.Forms.DialogResult
            Get
                Return _returnedDialogResult
            End Get
            Set(ByVal Value As System.Windows.Forms.DialogResult)
                _returnedDialogResult = Value
            End Set
        End Property

#End Region

#Region "Class Constructors"

        ''' <summary>
        ''' This delegates to the other constructor, so the args report OK unless a handler sets
        ''' ReturnedDialogResult.
        ''' </summary>
        Public Sub New()
            Me.New(System.Windows.Forms.DialogResult.OK)
        End Sub

        Public Sub New(ByVal returnedDialogResult As System.Windows.Forms.DialogResult)
            _returnedDialogResult = returnedDialogResult
        End Sub

#End Region

    End Class

#End Region

#End Region

End Namespace
