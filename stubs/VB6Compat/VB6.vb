' Stand-in for Microsoft.VisualBasic.Compatibility.VB6, which Mono does not ship: only the members
' that the two database programs call (FixedLengthString, the control arrays, Format, GetItemString, GetPath).
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6

	''' <summary>A VB6 fixed-length string: Value is always padded with spaces or cut to its length.</summary>
	Public Class FixedLengthString
		Private m_Length As Integer
		Private m_Value As String

		Public Sub New(ByVal MaxChars As Integer)
			m_Length = MaxChars
			m_Value = New String(" "c, MaxChars)
		End Sub

		Public Property Value() As String
			Get
				Return m_Value
			End Get
			Set(ByVal NewValue As String)
				If NewValue Is Nothing Then NewValue = ""
				If NewValue.Length >= m_Length Then
					m_Value = NewValue.Substring(0, m_Length)
				Else
					m_Value = NewValue & New String(" "c, m_Length - NewValue.Length)
				End If
			End Set
		End Property

		Public Overrides Function ToString() As String
			Return m_Value
		End Function
	End Class

	Public Module Support
		''' <summary>VB6 Format: up to four ;-sections, the fourth one for Null.</summary>
		Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
			If Style Is Nothing OrElse Style = "" Then
				If Expression Is Nothing OrElse IsDBNull(Expression) Then Return ""
				Return CStr(Expression)
			End If
			Dim sections() As String = Style.Split(";"c)
			If Expression Is Nothing OrElse IsDBNull(Expression) Then
				If sections.Length > 3 Then Return sections(3)
				Return ""
			End If
			If sections.Length > 3 Then Style = String.Join(";", sections, 0, 3)
			Return Strings.Format(Expression, Style)
		End Function

		Public Function GetItemString(ByVal LB As ListBox, ByVal Index As Integer) As String
			Return LB.GetItemText(LB.Items(Index))
		End Function

		''' <summary>The folder of the running program (VB6 App.Path).</summary>
		Public Function GetPath() As String
			Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location)
		End Function
	End Module

	''' <summary>Shared part of the VB6 control arrays: controls keyed by their index.</summary>
	Public MustInherit Class BaseControlArray(Of T As Component)
		Inherits Component
		Implements ISupportInitialize

		Protected ReadOnly m_Controls As New Dictionary(Of Short, T)

		Public Sub New()
		End Sub

		Public Sub New(ByVal Container As IContainer)
			Container.Add(Me)
		End Sub

		Default Public ReadOnly Property Item(ByVal Index As Short) As T
			Get
				Return m_Controls(Index)
			End Get
		End Property

		Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
			m_Controls(Index) = o
			HookUp(o)
		End Sub

		Public Function GetIndex(ByVal o As T) As Short
			For Each pair As KeyValuePair(Of Short, T) In m_Controls
				If pair.Value Is o Then Return pair.Key
			Next
			Return -1
		End Function

		Public Function Count() As Short
			Return CShort(m_Controls.Count)
		End Function

		Protected MustOverride Sub HookUp(ByVal o As T)

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
		End Sub
	End Class

	Public Class RadioButtonArray
		Inherits BaseControlArray(Of RadioButton)
		Public Event CheckedChanged As EventHandler
		Public Event Click As EventHandler

		Public Sub New()
		End Sub

		Public Sub New(ByVal Container As IContainer)
			MyBase.New(Container)
		End Sub

		''' <summary>
		''' This stub forwards only CheckedChanged and Click from each button, while the library's
		''' RadioButtonArray also raises many other control events such as Enter, Leave and the key
		''' and mouse events.
		''' </summary>
		Protected Overrides Sub HookUp(ByVal o As RadioButton)
			AddHandler o.CheckedChanged, Sub(s, e) RaiseEvent CheckedChanged(s, e)
			AddHandler o.Click, Sub(s, e) RaiseEvent Click(s, e)
		End Sub
	End Class

	Public Class CheckBoxArray
		Inherits BaseControlArray(Of CheckBox)
		Public Event CheckedChanged As EventHandler
		Public Event CheckStateChanged As EventHandler
		Public Event Click As EventHandler

		Public Sub New()
		End Sub

		Public Sub New(ByVal Container As IContainer)
			MyBase.New(Container)
		End Sub

		''' <summary>
		''' Only CheckedChanged, CheckStateChanged and Click are forwarded here, while the library's
		''' CheckBoxArray also raises many other control events.
		''' </summary>
		Protected Overrides Sub HookUp(ByVal o As CheckBox)
			AddHandler o.CheckedChanged, Sub(s, e) RaiseEvent CheckedChanged(s, e)
			AddHandler o.CheckStateChanged, Sub(s, e) RaiseEvent CheckStateChanged(s, e)
			AddHandler o.Click, Sub(s, e) RaiseEvent Click(s, e)
		End Sub
	End Class

	Public Class MenuItemArray
		Inherits BaseControlArray(Of MenuItem)
		Public Event Click As EventHandler
		Public Event Popup As EventHandler

		Public Sub New()
		End Sub

		Public Sub New(ByVal Container As IContainer)
			MyBase.New(Container)
		End Sub

		Protected Overrides Sub HookUp(ByVal o As MenuItem)
			AddHandler o.Click, Sub(s, e) RaiseEvent Click(s, e)
			AddHandler o.Popup, Sub(s, e) RaiseEvent Popup(s, e)
		End Sub
	End Class
End Namespace
