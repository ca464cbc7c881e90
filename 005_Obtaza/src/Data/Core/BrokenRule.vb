Option Explicit On
Option Strict On

Namespace Data.Core

    ''' <summary>
    ''' Records one failed rule: the record it belongs to, the exception that describes the failure,
    ''' the field it was raised for, and optionally a text description and the object that was being
    ''' checked.
    ''' </summary>
    Public Class BrokenRule

        ''' <summary>
        ''' Set only by the constructors and exposed through a read-only property, so a broken rule
        ''' stays tied to the same record for its whole life.
        ''' </summary>
        Private _recordID As Integer
        Private _ruleException As Exception
        Private _description As String
        Private _sourceField As DataField
        Private _dataSource As Object
            Public ReadOnly Property RecordID() As Integer
                Get
                    Return Me._recordID
                End Get
            End Property

            Public Property RuleException() As Exception

                Get
                    Return Me._ruleException
                End Get

                Set(ByVal value As Exception)
                    Me._ruleException = value
                End Set

            End Property

            Public Property Description() As String

                Get
                    Return Me._description
                End Get

                Set(ByVal value As String)
                    Me._description = value
                End Set

            End Property

            Public Property SourceField() As DataField

                Get
                    Return Me._sourceField
                End Get

                Set(ByVal value As DataField)
                    Me._sourceField = value
                End Set

            End Property

            Public Property DataSource() As Object

                Get
                    Return Me._dataSource
                End Get

                Set(ByVal value As Object)
                    Me._dataSource = value
                End Set

            End Property

            ''' <summary>
            ''' Leaves Description and DataSource as Nothing; callers can fill them later through
            ''' their properties.
            ''' </summary>
            Public Sub New(ByVal recordID As Integer, ByVal exception As Exception, ByVal sourceField As DataField)
                MyBase.New()
                Me._ruleException = exception
                Me._sourceField = sourceField
                Me._recordID = recordID
            End Sub

            ''' <summary>
            ''' Chains to the three-argument constructor first, so the shared assignments live in
            ''' one place and only the two extra values are set here.
            ''' </summary>
            Public Sub New(ByVal recordID As Integer, ByVal exception As Exception, ByVal sourceField As DataField, ByVal description As String, ByVal dataSource As Object)

                '********************************************************************
                ' Do necessary constructor initialization
                '********************************************************************
                Me.New(recordID, exception, sourceField)

                '********************************************************************
                ' Assign other values to this object
                '********************************************************************
                Me._description = description
                Me._dataSource = dataSource

            End Sub

            ''' <summary>
            ''' Gives a new BrokenRule built through the full constructor, but the exception, the
            ''' source field and the data source are the same object references as in this one.
            ''' Changing one of those objects through the copy therefore also shows through the
            ''' original. Only reassigning a property on the copy keeps the two apart.
            ''' </summary>
            Public Function Copy() As BrokenRule

                '********************************************************************
                ' Create a new broken rule and pass it the current values
                '********************************************************************
                Dim oBrokenRule As New BrokenRule(Me.RecordID, Me.RuleException, Me.SourceField, Me.Description, Me.DataSource)

                '********************************************************************
                ' Return the newly created broken rule
                '********************************************************************
                Return oBrokenRule

            End Function


    End Class

End Namespace
