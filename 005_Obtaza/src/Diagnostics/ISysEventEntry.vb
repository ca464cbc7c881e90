Namespace Diagnostics
'**********************************************************************************************************************
' Class: ISysEventEntry
'
' Description: SysEventEntry interface for the SysEventEntry class.
'
' Notes:
' * All the properties defined here must be implemented in their related datalayer class.
' * The datalayer class "SysEventEntry" may implement all other properties.
'**********************************************************************************************************************

''' <summary>
''' DateTime is a value type, so neither time can be null; assigning Nothing gives
''' DateTime.MinValue.
''' </summary>
Public Interface ISysEventEntry
	Property SysEventID() As Integer
	Property Message() As String
	Property SourceAssembly() As String
	Property AssemblyVersion() As String
	Property PrimaryUserAction() As String
	Property SecondaryUserAction() As String
	Property StartTime() As DateTime
	Property EndTime() As DateTime
	Property EventDetailXML() As String
	Property IsLoggedToTable() As Boolean
	Function Delete() As Boolean
End Interface
End Namespace
