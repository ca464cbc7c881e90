' Event argument types for reporting a numbered multi-step process: the start of a step, progress
' through its records, its end, and its errors and warnings. Every type derives from
' ProcessBaseEventArgs, which fixes the step number at construction and offers a writable Cancel
' flag that a handler can set for the raiser to read after the event. Apart from Cancel and
' AllowCancel, each value is set only through a constructor.
Imports System.ComponentModel

Namespace Windows.Forms

Public MustInherit Class ProcessBaseEventArgs
    Private _stepNo As Integer
    ''' <summary>
    ''' Starts False; nothing in these classes reads it, so acting on it is left to the code that
    ''' raised the event.
    ''' </summary>
    Private _cancel As Boolean


    Public ReadOnly Property StepNo() As Integer
        Get
            Return _stepNo
        End Get
    End Property

    Public Property Cancel() As Boolean
        Get
            Return _cancel
        End Get
        Set(ByVal Value As Boolean)
            _cancel = Value
        End Set
    End Property

    Public Sub New(ByVal stepNo As Integer)
        _stepNo = stepNo
    End Sub

End Class

Public Class StepStartEventArgs
    Inherits ProcessBaseEventArgs

    ''' <summary>
    ''' Defaults to True, so the two-argument constructor produces a step that can be cancelled.
    ''' </summary>
    Private _allowCancel As Boolean = True
    Private _stepName As String

    Public Property AllowCancel() As Boolean
        Get
            Return _allowCancel
        End Get
        Set(ByVal Value As Boolean)
            _allowCancel = Value
        End Set
    End Property

    Public ReadOnly Property StepName() As String
        Get
            Return _stepName
        End Get
    End Property

    Public Sub New(ByVal stepNo As Integer, ByVal stepName As String)
        MyBase.New(stepNo)
        _stepName = stepName
    End Sub

    Public Sub New(ByVal stepNo As Integer, ByVal stepName As String, ByVal allowCancel As Boolean)
        MyBase.New(stepNo)
        _stepName = stepName
        _allowCancel = allowCancel
    End Sub

End Class

Public Class StepProgressEventArgs
    Inherits StepStartEventArgs

    Private _totalRecord As Integer
    Private _recordNo As Integer

    Public ReadOnly Property TotalRecord() As Integer
        Get
            Return _totalRecord
        End Get
    End Property

    Public ReadOnly Property RecordNo() As Integer
        Get
            Return _recordNo
        End Get
    End Property

    ''' <summary>
    ''' Copies only StepNo and StepName through the two-argument base constructor, so AllowCancel
    ''' returns to True and Cancel starts False even if stepInfo had changed them; stepInfo must not
    ''' be Nothing. For record 3 of 10, recordNo is 3 and totalRecord is 10, and nothing checks that
    ''' one does not exceed the other.
    ''' </summary>
    Public Sub New(ByVal stepInfo As StepStartEventArgs, ByVal recordNo As Integer, ByVal totalRecord As Integer)
        MyBase.New(stepInfo.StepNo, stepInfo.StepName)
        _recordNo = recordNo
        _totalRecord = totalRecord
    End Sub

End Class

Public Class StepEndEventArgs
    Inherits ProcessBaseEventArgs

    Private _success As Boolean
    ''' <summary>
    ''' Kept apart from _success, so a step can end successfully and still report that warnings
    ''' occurred.
    ''' </summary>
    Private _warnings As Boolean

    Public ReadOnly Property Success() As Boolean
        Get
            Return _success
        End Get
    End Property

    Public ReadOnly Property Warnings() As Boolean
        Get
            Return _warnings
        End Get
    End Property

    Public Sub New(ByVal stepNo As Integer, ByVal success As Boolean, ByVal warnings As Boolean)
        MyBase.New(stepNo)
        _success = success
        _warnings = warnings
    End Sub

End Class

Public Class StepErrorEventArgs
    Inherits ProcessBaseEventArgs

    Private _action As String
    Private _helpText As String


    ''' <summary>
    ''' Brackets escape the keyword so the property can be named Action.
    ''' </summary>
    Public ReadOnly Property [Action]() As String
        Get
            Return _action
        End Get
    End Property

    Public ReadOnly Property HelpText() As String
        Get
            Return _helpText
        End Get
    End Property

    Public Sub New(ByVal stepNo As Integer, ByVal [action] As String, ByVal helpText As String)
        MyBase.New(stepNo)
        _action = [action]
        _helpText = helpText
    End Sub

End Class

''' <summary>
''' Built like StepErrorEventArgs, but carries warning text in place of an action.
''' </summary>
Public Class StepWarningEventArgs
    Inherits ProcessBaseEventArgs

    Private _warning As String
    Private _helpText As String

    Public ReadOnly Property Warning() As String
        Get
            Return _warning
        End Get
    End Property

    Public ReadOnly Property HelpText() As String
        Get
            Return _helpText
        End Get
    End Property

    Public Sub New(ByVal stepNo As Integer, ByVal warning As String, ByVal helpText As String)
        MyBase.New(stepNo)
        _warning = warning
        _helpText = helpText
    End Sub

End Class

End Namespace
