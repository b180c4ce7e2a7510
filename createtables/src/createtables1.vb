Option Strict Off
Option Explicit On
''' <summary>
''' The run's log file and error settings, under the module name the shared ODBC code reads them by.
''' errormode 1 writes errors to the log only; any other value also shows each one in a box.
''' </summary>
Module createtables1
    Public fnum2 As Short
    Public errcnt As Short
    Public logfile As String
    Public errormode As Short
    ''' <summary>
    ''' These start as empty strings, so concatenating them adds nothing until they are set.
    ''' </summary>
    Public paren As String = ""
    Public paren2 As String = ""
End Module
