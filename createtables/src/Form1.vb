' Declares the start-up form's designer-side members: a lazily created shared default instance,
' the STA entry point that runs the form, construction, disposal, and the fields that hold its
' controls and menus. DefInstance and the constructor share a flag, so a form built by the getter
' registers itself as the default. When the form is created some other way, it becomes the default
' only if its type declares the assembly's entry point and no default exists yet. The constructor
' settles the default instance before it calls InitializeComponent.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports System.Runtime.InteropServices.Marshal
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
	
#Region "Windows Form Designer generated code "
	
	''' <summary>
	''' Shared default instance. The getter replaces it whenever it is Nothing or has been disposed.
	''' </summary>
	Private Shared m_vb6FormDefInstance As Form1
	''' <summary>
	''' True only while the DefInstance getter is constructing a form, so New knows to store Me as
	''' the default.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As Form1
		Get
			' Checking IsDisposed means that once the default form is closed and disposed, the
			' next read builds a fresh one instead of returning a dead form.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' The flag is raised around New because the constructor itself assigns the field;
				' the getter's later assignment then stores the same object.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New Form1()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set
			' Assigning Nothing here makes the next Get create a new form.
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
	''' <summary>
	''' Windows Forms requires the UI thread to run in a single-threaded COM apartment, for example
	''' for the clipboard and drag-and-drop.
	''' </summary>
	<System.STAThread()> _
	Public Shared Sub Main()
		' Blocks in the message loop until the form closes; My.Forms creates the form on first
		' access.
		System.Windows.Forms.Application.Run(My.Forms.Form1)
	End Sub
	
	Public Sub New()
		MyBase.New()
		' Only the first form can become the default; later instances leave the field unchanged.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' EntryPoint is Nothing when the assembly has no entry point, so the chained call
				' can throw; the empty Catch just skips registration then.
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
		' Disposing is False when called from a finalizer, where other managed objects must not be
		' touched, so only the explicit path releases the component container.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base class runs on both paths so the window handle is always released.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents Check2 As System.Windows.Forms.CheckBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _Option1_3 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents _Check1_13 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_7 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_12 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_6 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_11 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_10 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_9 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_8 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_5 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_4 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_2 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_1 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_3 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_0 As System.Windows.Forms.CheckBox
	Public WithEvents Line1 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents lstTablename As System.Windows.Forms.ListBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame5 As System.Windows.Forms.GroupBox
	Public WithEvents lblStatus As System.Windows.Forms.Label
	''' <summary>
	''' VB6 compatibility arrays let handlers address controls by index, as a VB6 control array did.
	''' </summary>
	Public WithEvents Check1 As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
	Public WithEvents Option1 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents mnuaction As Microsoft.VisualBasic.Compatibility.VB6.MenuItemArray
	Public WithEvents mnuStart As System.Windows.Forms.MenuItem
	Public WithEvents mnustop As System.Windows.Forms.MenuItem
	Public WithEvents mnuSuppress As System.Windows.Forms.MenuItem
	Public WithEvents mnuExit As System.Windows.Forms.MenuItem
	Public WithEvents mnuFile As System.Windows.Forms.MenuItem
	''' <summary>
	''' Twelve numbered action items, indexes 0 through 11.
	''' </summary>
	Public WithEvents _mnuaction_0 As System.Windows.Forms.MenuItem
	Public WithEvents _mnuaction_1 As System.Windows.Forms.MenuItem
	Public WithEvents _mnuaction_2 As System.Windows.Forms.MenuItem
	Public WithEvents _mnuaction_3 As System.Windows.Forms.MenuItem
	Public WithEvents _mnuaction_4 As System.Windows.Forms.MenuItem
	Public WithEvents _mnuaction_5 As System.Windows.Forms.MenuItem
	Public WithEvents _mnuaction_6 As System.Windows.Forms.MenuItem
	Public WithEvents _mnuaction_7 As System.Windows.Forms.MenuItem
	Public WithEvents _mnuaction_8 As System.Windows.Forms.MenuItem
	Public WithEvents _mnuaction_9 As System.Windows.Forms.MenuItem
	Public WithEvents _mnuaction_10 As System.Windows.Forms.MenuItem
	Public WithEvents _mnuaction_11 As System.Windows.Forms.MenuItem
	Public WithEvents mnuActionMain As System.Windows.Forms.MenuItem
	Public WithEvents mnuEvents As System.Windows.Forms.MenuItem
	Public WithEvents mnuprofiles As System.Windows.Forms.MenuItem
	Public WithEvents mnumembership As System.Windows.Forms.MenuItem
	Public WithEvents mnucustom As System.Windows.Forms.MenuItem
	Public WithEvents mnuLookups As System.Windows.Forms.MenuItem
	Public WithEvents mnuPending As System.Windows.Forms.MenuItem
	Public WithEvents mnuAll As System.Windows.Forms.MenuItem
	Public WithEvents mnuline As System.Windows.Forms.MenuItem
	Public WithEvents mnusystem As System.Windows.Forms.MenuItem
	Public WithEvents mnuReport As System.Windows.Forms.MenuItem
	Public WithEvents mnutable As System.Windows.Forms.MenuItem
	Public WithEvents mnuBlanks As System.Windows.Forms.MenuItem
	Public WithEvents mnuOptions As System.Windows.Forms.MenuItem
	Public WithEvents mnuaudit As System.Windows.Forms.MenuItem
	Public MainMenu1 As System.Windows.Forms.MainMenu
#End Region 
End Class
