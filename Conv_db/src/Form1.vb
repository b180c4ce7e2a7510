' Declares the main window, its controls and menu items, and a shared default instance like the
' single global form of older Visual Basic. The constructor decides whether the new object becomes
' that default before it builds the controls. Main then runs the message loop on the form obtained
' through My.Forms.
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

Public ToolTip1 As System.Windows.Forms.ToolTip

#Region "Windows Form Designer generated code "
	
	Public Sub New()
		MyBase.New()
		' Only the first qualifying instance is stored; once the shared field is set, later
		' instances never replace it.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' If EntryPoint is Nothing, reading DeclaringType throws; the empty Catch swallows
				' this, so the form still initializes but does not become the default.
				Try 
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' False means the call comes from finalization, where other managed objects must not be
		' touched, so only the base cleanup runs.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents _Option2_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Option2_0 As System.Windows.Forms.RadioButton
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents lstTablename As System.Windows.Forms.ListBox
	Public WithEvents Check2 As System.Windows.Forms.CheckBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _Option1_3 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame5 As System.Windows.Forms.GroupBox
	Public WithEvents lblStatus As System.Windows.Forms.Label
	Public WithEvents Option1 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents Option2 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents mnuStart As System.Windows.Forms.MenuItem
	Public WithEvents mnustop As System.Windows.Forms.MenuItem
	Public WithEvents mnudash As System.Windows.Forms.MenuItem
	Public WithEvents mnuaddr As System.Windows.Forms.MenuItem
	Public WithEvents mnuAllfix As System.Windows.Forms.MenuItem
	Public WithEvents mnudash2 As System.Windows.Forms.MenuItem
	Public WithEvents mnuduptrnum As System.Windows.Forms.MenuItem
	Public WithEvents menudash3 As System.Windows.Forms.MenuItem
	Public WithEvents mnuExit As System.Windows.Forms.MenuItem
	Public WithEvents mnuFile As System.Windows.Forms.MenuItem
	Public MainMenu1 As System.Windows.Forms.MainMenu
	Private Shared m_vb6FormDefInstance As Form1
	''' <summary>
	''' When True, the constructor records the new object as default without checking the entry
	''' point.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean
	<System.STAThread()> _
	Public Shared Sub Main()
		' Reading My.Forms.Form1 creates the form on first use and runs the constructor; Main is
		' declared in Form1, so when Main is the entry point this instance becomes the default.
		System.Windows.Forms.Application.Run(My.Forms.Form1)
	End Sub
#End Region 
End Class
