''' <summary>
''' Shared, writable string fields holding license keys for the grid, smart UI, editors, chart,
''' validation and docking window components.
''' </summary>
Public Class XceedLicencer
    Public Shared GridLicense As String = "<GRID-LICENSE-KEY>"
    Public Shared SmartUILicense As String = "<SMARTUI-LICENSE-KEY>"
    Public Shared EditorsLicense As String = "<EDITORS-LICENSE-KEY>"
    Public Shared ChartLicense As String = "<CHART-LICENSE-KEY>"
    Public Shared ValidationLicense As String = "<VALIDATION-LICENSE-KEY>"
    Public Shared DockingWindowLicense As String = "<DOCKINGWINDOW-LICENSE-KEY>"
End Class
