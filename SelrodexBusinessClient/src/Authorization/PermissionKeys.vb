' Collects permission key strings as compile-time constants, so callers share one spelling of each
' key instead of repeating string literals.
Namespace Authorization
Public Module PermissionKeys
    Public Const CommanderOperate As String = "commander.operate"
    Public Const ClientsPick As String = "clients.pick"
    Public Const TimersRun As String = "timers.run"
    Public Const SuiteAccess As String = "suite.access"
    ''' <summary>
    ''' The constant's name differs from its key text: SuiteCreate holds "suite.creation_tools".
    ''' </summary>
    Public Const SuiteCreate As String = "suite.creation_tools"

    ''' <summary>
    ''' Every tab key uses the "commander.tab." prefix followed by the tab's name.
    ''' </summary>
    Public Const TabDataLog As String = "commander.tab.datalog"
    Public Const TabMacros As String = "commander.tab.macros"
    Public Const TabOffsets As String = "commander.tab.offsets"
    Public Const TabProfiles As String = "commander.tab.profiles"
    Public Const TabMeasurements As String = "commander.tab.measurements"
    Public Const TabAxes As String = "commander.tab.axes"
    Public Const TabPeripherals As String = "commander.tab.peripherals"
    Public Const TabArcs As String = "commander.tab.arcs"
    Public Const TabOperation As String = "commander.tab.operation"
    Public Const TabConnection As String = "commander.tab.connection"
End Module
End Namespace
