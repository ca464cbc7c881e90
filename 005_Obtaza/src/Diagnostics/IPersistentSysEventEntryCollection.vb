'**********************************************************************************************************************
' Class: ISysEventEntryCollection
'
' Description: SysEventEntry interface for the SysEventEntryCollection class.
'
' Notes:
' * All the functions and properties defined here must be implemented in their related datalayer class.
' * The datalayer class "SysEventEntry" may also implement other methods.
'**********************************************************************************************************************
Imports Obtaza.Data.Core
Namespace Diagnostics
Public Interface IPersistentSysEventEntryCollection(Of T As {New, IPersistentObject})
	Function Load() As Boolean
	''' <summary>
	''' Loads by key and returns whether any row was loaded.
	''' </summary>
	Function Load(ByVal sysEventID As Integer) As Boolean
	Sub Delete(ByVal sysEventID As Integer)
End Interface
End Namespace
