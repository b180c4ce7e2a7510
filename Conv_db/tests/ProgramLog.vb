Option Strict Off
Option Explicit On
Imports System.Reflection

''' <summary>
''' The program's log file number fnum2, as Start_it opens it. The VB runtime keeps file numbers
''' apart per calling assembly, so a FileOpen in a test is not seen by the program's PrintLine:
''' the file is opened, and closed again to be read, in the program's own table.
''' </summary>
Friend Module ProgramLog
	Private ReadOnly Program As Assembly = GetType(Form1).Assembly

	Sub OpenProgramLog(ByVal path As String)
		CloseProgramFiles()
		createtables1.fnum2 = 1
		GetType(FileSystem).GetMethod("vbIOOpenFile", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, New Object() {Program, 1, path, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1})
	End Sub

	''' <summary>Closes every file the program has open (its log among them).</summary>
	Sub CloseProgramFiles()
		GetType(FileSystem).GetMethod("CloseAllFiles", BindingFlags.NonPublic Or BindingFlags.Static, Nothing, New Type() {GetType(Assembly)}, Nothing).Invoke(Nothing, New Object() {Program})
	End Sub
End Module
