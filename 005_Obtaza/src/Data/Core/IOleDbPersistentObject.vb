Imports System.Data

Namespace Data.Core
    ''' <summary>
    ''' Defines a contract for Persistent Ojects
    ''' </summary>
    ''' <remarks></remarks>
    Public Interface IOleDbPersistentObject
        ''' <summary>
        ''' Gets or sets the state of the Data Row as reflected by the Persistence Object
        ''' </summary>
        Property RowState() As DataRowState
        ''' <summary>
        ''' Updates the Databaseby 
        ''' Comparing the RowState with the Ojectvalues
        ''' And executes Insert,Update or Delete SQL
        ''' </summary>
        Sub Update()
    End Interface
End Namespace
