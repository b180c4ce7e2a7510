Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me._Option1_3 = New System.Windows.Forms.RadioButton
        Me._Option1_2 = New System.Windows.Forms.RadioButton
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me._Check1_13 = New System.Windows.Forms.CheckBox
        Me._Check1_7 = New System.Windows.Forms.CheckBox
        Me._Check1_12 = New System.Windows.Forms.CheckBox
        Me._Check1_6 = New System.Windows.Forms.CheckBox
        Me._Check1_11 = New System.Windows.Forms.CheckBox
        Me._Check1_10 = New System.Windows.Forms.CheckBox
        Me._Check1_9 = New System.Windows.Forms.CheckBox
        Me._Check1_8 = New System.Windows.Forms.CheckBox
        Me._Check1_5 = New System.Windows.Forms.CheckBox
        Me._Check1_4 = New System.Windows.Forms.CheckBox
        Me._Check1_2 = New System.Windows.Forms.CheckBox
        Me._Check1_1 = New System.Windows.Forms.CheckBox
        Me._Check1_3 = New System.Windows.Forms.CheckBox
        Me._Check1_0 = New System.Windows.Forms.CheckBox
        Me.Line1 = New System.Windows.Forms.Label
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.lstTablename = New System.Windows.Forms.ListBox
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.Check1 = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me.Option1 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.mnuaction = New Microsoft.VisualBasic.Compatibility.VB6.MenuItemArray(Me.components)
        Me._mnuaction_0 = New System.Windows.Forms.MenuItem
        Me._mnuaction_1 = New System.Windows.Forms.MenuItem
        Me._mnuaction_2 = New System.Windows.Forms.MenuItem
        Me._mnuaction_3 = New System.Windows.Forms.MenuItem
        Me._mnuaction_4 = New System.Windows.Forms.MenuItem
        Me._mnuaction_5 = New System.Windows.Forms.MenuItem
        Me._mnuaction_6 = New System.Windows.Forms.MenuItem
        Me._mnuaction_7 = New System.Windows.Forms.MenuItem
        Me._mnuaction_8 = New System.Windows.Forms.MenuItem
        Me._mnuaction_9 = New System.Windows.Forms.MenuItem
        Me._mnuaction_10 = New System.Windows.Forms.MenuItem
        Me._mnuaction_11 = New System.Windows.Forms.MenuItem
        Me._mnuaction_12 = New System.Windows.Forms.MenuItem
        Me._mnuaction_13 = New System.Windows.Forms.MenuItem
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuStart = New System.Windows.Forms.MenuItem
        Me.mnustop = New System.Windows.Forms.MenuItem
        Me.mnuSuppress = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuActionMain = New System.Windows.Forms.MenuItem
        Me.mnutable = New System.Windows.Forms.MenuItem
        Me.mnuaudit = New System.Windows.Forms.MenuItem
        Me.mnuEvents = New System.Windows.Forms.MenuItem
        Me.mnuprofiles = New System.Windows.Forms.MenuItem
        Me.mnumembership = New System.Windows.Forms.MenuItem
        Me.mnucustom = New System.Windows.Forms.MenuItem
        Me.mnuLookups = New System.Windows.Forms.MenuItem
        Me.mnuPending = New System.Windows.Forms.MenuItem
        Me.mnuAll = New System.Windows.Forms.MenuItem
        Me.mnuline = New System.Windows.Forms.MenuItem
        Me.mnusystem = New System.Windows.Forms.MenuItem
        Me.mnuReport = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuBlanks = New System.Windows.Forms.MenuItem
        Me.Frame1.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame5.SuspendLayout()
        CType(Me.Check1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Option1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mnuaction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Check2)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame1.Enabled = False
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(19, 267)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(190, 44)
        Me.Frame1.TabIndex = 22
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Constraints"
        Me.Frame1.Visible = False
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(11, 17)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(147, 16)
        Me.Check2.TabIndex = 23
        Me.Check2.Text = "Apply with NO CHECK"
        Me.Check2.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me._Option1_3)
        Me.Frame4.Controls.Add(Me._Option1_2)
        Me.Frame4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(19, 197)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(190, 63)
        Me.Frame4.TabIndex = 6
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Destination"
        '
        '_Option1_3
        '
        Me._Option1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_3.Checked = True
        Me._Option1_3.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me._Option1_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Option1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_3, CType(3, Short))
        Me._Option1_3.Location = New System.Drawing.Point(11, 15)
        Me._Option1_3.Name = "_Option1_3"
        Me._Option1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_3.Size = New System.Drawing.Size(120, 21)
        Me._Option1_3.TabIndex = 2
        Me._Option1_3.TabStop = True
        Me._Option1_3.Text = "MS SQLServer"
        Me._Option1_3.UseVisualStyleBackColor = False
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me._Option1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_2, CType(2, Short))
        Me._Option1_2.Location = New System.Drawing.Point(11, 36)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(120, 21)
        Me._Option1_2.TabIndex = 7
        Me._Option1_2.TabStop = True
        Me._Option1_2.Text = "O&racle"
        Me._Option1_2.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me._Check1_13)
        Me.Frame3.Controls.Add(Me._Check1_7)
        Me.Frame3.Controls.Add(Me._Check1_12)
        Me.Frame3.Controls.Add(Me._Check1_6)
        Me.Frame3.Controls.Add(Me._Check1_11)
        Me.Frame3.Controls.Add(Me._Check1_10)
        Me.Frame3.Controls.Add(Me._Check1_9)
        Me.Frame3.Controls.Add(Me._Check1_8)
        Me.Frame3.Controls.Add(Me._Check1_5)
        Me.Frame3.Controls.Add(Me._Check1_4)
        Me.Frame3.Controls.Add(Me._Check1_2)
        Me.Frame3.Controls.Add(Me._Check1_1)
        Me.Frame3.Controls.Add(Me._Check1_3)
        Me.Frame3.Controls.Add(Me._Check1_0)
        Me.Frame3.Controls.Add(Me.Line1)
        Me.Frame3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(234, 27)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(230, 320)
        Me.Frame3.TabIndex = 5
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Action"
        '
        '_Check1_13
        '
        Me._Check1_13.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check1_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.SetIndex(Me._Check1_13, CType(13, Short))
        Me._Check1_13.Location = New System.Drawing.Point(11, 36)
        Me._Check1_13.Name = "_Check1_13"
        Me._Check1_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_13.Size = New System.Drawing.Size(205, 21)
        Me._Check1_13.TabIndex = 27
        Me._Check1_13.Text = "&Create View (xxx_FULL)"
        Me._Check1_13.UseVisualStyleBackColor = False
        '
        '_Check1_7
        '
        Me._Check1_7.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.SetIndex(Me._Check1_7, CType(7, Short))
        Me._Check1_7.Location = New System.Drawing.Point(11, 183)
        Me._Check1_7.Name = "_Check1_7"
        Me._Check1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_7.Size = New System.Drawing.Size(205, 21)
        Me._Check1_7.TabIndex = 24
        Me._Check1_7.Text = "Create &Procedures"
        Me._Check1_7.UseVisualStyleBackColor = False
        '
        '_Check1_12
        '
        Me._Check1_12.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check1_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.SetIndex(Me._Check1_12, CType(12, Short))
        Me._Check1_12.Location = New System.Drawing.Point(11, 294)
        Me._Check1_12.Name = "_Check1_12"
        Me._Check1_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_12.Size = New System.Drawing.Size(205, 21)
        Me._Check1_12.TabIndex = 21
        Me._Check1_12.Text = "Dr&op Unique/Primary Keys"
        Me._Check1_12.UseVisualStyleBackColor = False
        '
        '_Check1_6
        '
        Me._Check1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.SetIndex(Me._Check1_6, CType(6, Short))
        Me._Check1_6.Location = New System.Drawing.Point(11, 141)
        Me._Check1_6.Name = "_Check1_6"
        Me._Check1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_6.Size = New System.Drawing.Size(205, 21)
        Me._Check1_6.TabIndex = 20
        Me._Check1_6.Text = "Create &Unique/Primary Keys"
        Me._Check1_6.UseVisualStyleBackColor = False
        '
        '_Check1_11
        '
        Me._Check1_11.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check1_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.SetIndex(Me._Check1_11, CType(11, Short))
        Me._Check1_11.Location = New System.Drawing.Point(11, 273)
        Me._Check1_11.Name = "_Check1_11"
        Me._Check1_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_11.Size = New System.Drawing.Size(197, 21)
        Me._Check1_11.TabIndex = 19
        Me._Check1_11.Text = "Dr&op Index"
        Me._Check1_11.UseVisualStyleBackColor = False
        '
        '_Check1_10
        '
        Me._Check1_10.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check1_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.SetIndex(Me._Check1_10, CType(10, Short))
        Me._Check1_10.Location = New System.Drawing.Point(11, 252)
        Me._Check1_10.Name = "_Check1_10"
        Me._Check1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_10.Size = New System.Drawing.Size(205, 21)
        Me._Check1_10.TabIndex = 18
        Me._Check1_10.Text = "Dr&op Foreign Keys"
        Me._Check1_10.UseVisualStyleBackColor = False
        '
        '_Check1_9
        '
        Me._Check1_9.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check1_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.SetIndex(Me._Check1_9, CType(9, Short))
        Me._Check1_9.Location = New System.Drawing.Point(11, 231)
        Me._Check1_9.Name = "_Check1_9"
        Me._Check1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_9.Size = New System.Drawing.Size(205, 21)
        Me._Check1_9.TabIndex = 17
        Me._Check1_9.Text = "Dr&op Default Constraints"
        Me._Check1_9.UseVisualStyleBackColor = False
        '
        '_Check1_8
        '
        Me._Check1_8.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.SetIndex(Me._Check1_8, CType(8, Short))
        Me._Check1_8.Location = New System.Drawing.Point(11, 210)
        Me._Check1_8.Name = "_Check1_8"
        Me._Check1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_8.Size = New System.Drawing.Size(205, 21)
        Me._Check1_8.TabIndex = 16
        Me._Check1_8.Text = "Dr&op Check Constraints"
        Me._Check1_8.UseVisualStyleBackColor = False
        '
        '_Check1_5
        '
        Me._Check1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.SetIndex(Me._Check1_5, CType(5, Short))
        Me._Check1_5.Location = New System.Drawing.Point(11, 162)
        Me._Check1_5.Name = "_Check1_5"
        Me._Check1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_5.Size = New System.Drawing.Size(205, 21)
        Me._Check1_5.TabIndex = 15
        Me._Check1_5.Text = "Create &Triggers"
        Me._Check1_5.UseVisualStyleBackColor = False
        '
        '_Check1_4
        '
        Me._Check1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.SetIndex(Me._Check1_4, CType(4, Short))
        Me._Check1_4.Location = New System.Drawing.Point(11, 120)
        Me._Check1_4.Name = "_Check1_4"
        Me._Check1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_4.Size = New System.Drawing.Size(205, 21)
        Me._Check1_4.TabIndex = 13
        Me._Check1_4.Text = "Create &Index"
        Me._Check1_4.UseVisualStyleBackColor = False
        '
        '_Check1_2
        '
        Me._Check1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.SetIndex(Me._Check1_2, CType(2, Short))
        Me._Check1_2.Location = New System.Drawing.Point(11, 78)
        Me._Check1_2.Name = "_Check1_2"
        Me._Check1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_2.Size = New System.Drawing.Size(205, 21)
        Me._Check1_2.TabIndex = 12
        Me._Check1_2.Text = "Create &Default Constraints"
        Me._Check1_2.UseVisualStyleBackColor = False
        '
        '_Check1_1
        '
        Me._Check1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.SetIndex(Me._Check1_1, CType(1, Short))
        Me._Check1_1.Location = New System.Drawing.Point(11, 57)
        Me._Check1_1.Name = "_Check1_1"
        Me._Check1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_1.Size = New System.Drawing.Size(205, 21)
        Me._Check1_1.TabIndex = 11
        Me._Check1_1.Text = "C&reate Check Constraints"
        Me._Check1_1.UseVisualStyleBackColor = False
        '
        '_Check1_3
        '
        Me._Check1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.SetIndex(Me._Check1_3, CType(3, Short))
        Me._Check1_3.Location = New System.Drawing.Point(11, 99)
        Me._Check1_3.Name = "_Check1_3"
        Me._Check1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_3.Size = New System.Drawing.Size(205, 21)
        Me._Check1_3.TabIndex = 4
        Me._Check1_3.Text = "Create &Foreign Keys"
        Me._Check1_3.UseVisualStyleBackColor = False
        '
        '_Check1_0
        '
        Me._Check1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Check1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Check1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Check1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.SetIndex(Me._Check1_0, CType(0, Short))
        Me._Check1_0.Location = New System.Drawing.Point(11, 15)
        Me._Check1_0.Name = "_Check1_0"
        Me._Check1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Check1_0.Size = New System.Drawing.Size(205, 21)
        Me._Check1_0.TabIndex = 3
        Me._Check1_0.Text = "&Create Table "
        Me._Check1_0.UseVisualStyleBackColor = False
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(11, 208)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(210, 1)
        Me.Line1.TabIndex = 28
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.lstTablename)
        Me.Frame2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(19, 27)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(190, 162)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Tab&les"
        '
        'lstTablename
        '
        Me.lstTablename.BackColor = System.Drawing.SystemColors.Window
        Me.lstTablename.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstTablename.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTablename.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstTablename.ItemHeight = 14
        Me.lstTablename.Location = New System.Drawing.Point(11, 16)
        Me.lstTablename.Name = "lstTablename"
        Me.lstTablename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstTablename.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstTablename.Size = New System.Drawing.Size(166, 130)
        Me.lstTablename.Sorted = True
        Me.lstTablename.TabIndex = 0
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.Text2)
        Me.Frame5.Controls.Add(Me.Text1)
        Me.Frame5.Controls.Add(Me.Label2)
        Me.Frame5.Controls.Add(Me.Label1)
        Me.Frame5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(19, 267)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(190, 80)
        Me.Frame5.TabIndex = 8
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "&Oracle Tablespace"
        Me.Frame5.Visible = False
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Text2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(40, 48)
        Me.Text2.MaxLength = 0
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(120, 20)
        Me.Text2.TabIndex = 10
        Me.Text2.Text = "millindex"
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Text1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(40, 15)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(120, 20)
        Me.Text1.TabIndex = 9
        Me.Text1.Text = "milldata"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(33, 17)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Index:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(33, 17)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Data:"
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.SystemColors.Control
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.lblStatus.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStatus.Location = New System.Drawing.Point(0, 360)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStatus.Size = New System.Drawing.Size(488, 17)
        Me.lblStatus.TabIndex = 14
        '
        '_mnuaction_0
        '
        Me.mnuaction.SetIndex(Me._mnuaction_0, CType(0, Short))
        Me._mnuaction_0.Index = 0
        Me._mnuaction_0.Text = "Create Table"
        '
        '_mnuaction_1
        '
        Me.mnuaction.SetIndex(Me._mnuaction_1, CType(1, Short))
        Me._mnuaction_1.Index = 1
        Me._mnuaction_1.Text = "Check Constraints"
        '
        '_mnuaction_2
        '
        Me.mnuaction.SetIndex(Me._mnuaction_2, CType(2, Short))
        Me._mnuaction_2.Index = 2
        Me._mnuaction_2.Text = "Default Constraints"
        '
        '_mnuaction_3
        '
        Me.mnuaction.SetIndex(Me._mnuaction_3, CType(3, Short))
        Me._mnuaction_3.Index = 3
        Me._mnuaction_3.Text = "Foreignkey"
        '
        '_mnuaction_4
        '
        Me.mnuaction.SetIndex(Me._mnuaction_4, CType(4, Short))
        Me._mnuaction_4.Index = 4
        Me._mnuaction_4.Text = "Index"
        '
        '_mnuaction_5
        '
        Me.mnuaction.SetIndex(Me._mnuaction_5, CType(5, Short))
        Me._mnuaction_5.Index = 5
        Me._mnuaction_5.Text = "Triggers"
        '
        '_mnuaction_6
        '
        Me.mnuaction.SetIndex(Me._mnuaction_6, CType(6, Short))
        Me._mnuaction_6.Index = 6
        Me._mnuaction_6.Text = "Unique/Primary Keys"
        '
        '_mnuaction_7
        '
        Me.mnuaction.SetIndex(Me._mnuaction_7, CType(7, Short))
        Me._mnuaction_7.Index = 7
        Me._mnuaction_7.Text = "-"
        '
        '_mnuaction_8
        '
        Me.mnuaction.SetIndex(Me._mnuaction_8, CType(8, Short))
        Me._mnuaction_8.Index = 8
        Me._mnuaction_8.Text = "Drop Check Constraints"
        '
        '_mnuaction_9
        '
        Me.mnuaction.SetIndex(Me._mnuaction_9, CType(9, Short))
        Me._mnuaction_9.Index = 9
        Me._mnuaction_9.Text = "Drop Default Constraints"
        '
        '_mnuaction_10
        '
        Me.mnuaction.SetIndex(Me._mnuaction_10, CType(10, Short))
        Me._mnuaction_10.Index = 10
        Me._mnuaction_10.Text = "Drop Foreign Keys"
        '
        '_mnuaction_11
        '
        Me.mnuaction.SetIndex(Me._mnuaction_11, CType(11, Short))
        Me._mnuaction_11.Index = 11
        Me._mnuaction_11.Text = "Drop Index"
        '
        '_mnuaction_12
        '
        Me.mnuaction.SetIndex(Me._mnuaction_12, CType(12, Short))
        Me._mnuaction_12.Index = 12
        Me._mnuaction_12.Text = "Drop Unique/Primary Keys"
        '
        '_mnuaction_13
        '
        Me.mnuaction.SetIndex(Me._mnuaction_13, CType(13, Short))
        Me._mnuaction_13.Index = 13
        Me._mnuaction_13.Text = "View"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuActionMain, Me.mnutable, Me.mnuOptions})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuStart, Me.mnustop, Me.mnuSuppress, Me.mnuExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuStart
        '
        Me.mnuStart.Index = 0
        Me.mnuStart.Text = "&Start"
        '
        'mnustop
        '
        Me.mnustop.Enabled = False
        Me.mnustop.Index = 1
        Me.mnustop.Text = "S&top"
        '
        'mnuSuppress
        '
        Me.mnuSuppress.Enabled = False
        Me.mnuSuppress.Index = 2
        Me.mnuSuppress.Text = "Disable &Message Box"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 3
        Me.mnuExit.Text = "E&xit"
        '
        'mnuActionMain
        '
        Me.mnuActionMain.Index = 1
        Me.mnuActionMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me._mnuaction_0, Me._mnuaction_1, Me._mnuaction_2, Me._mnuaction_3, Me._mnuaction_4, Me._mnuaction_5, Me._mnuaction_6, Me._mnuaction_7, Me._mnuaction_8, Me._mnuaction_9, Me._mnuaction_10, Me._mnuaction_11, Me._mnuaction_12, Me._mnuaction_13})
        Me.mnuActionMain.Text = "&Action"
        Me.mnuActionMain.Visible = False
        '
        'mnutable
        '
        Me.mnutable.Index = 2
        Me.mnutable.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuaudit, Me.mnuEvents, Me.mnuprofiles, Me.mnumembership, Me.mnucustom, Me.mnuLookups, Me.mnuPending, Me.mnuAll, Me.mnuline, Me.mnusystem, Me.mnuReport})
        Me.mnutable.Text = "&Tables"
        '
        'mnuaudit
        '
        Me.mnuaudit.Index = 0
        Me.mnuaudit.Text = "Audit Tables"
        '
        'mnuEvents
        '
        Me.mnuEvents.Index = 1
        Me.mnuEvents.Text = "&Events"
        '
        'mnuprofiles
        '
        Me.mnuprofiles.Index = 2
        Me.mnuprofiles.Text = "&Profiles"
        '
        'mnumembership
        '
        Me.mnumembership.Index = 3
        Me.mnumembership.Text = "&Membership"
        '
        'mnucustom
        '
        Me.mnucustom.Index = 4
        Me.mnucustom.Text = "&Custom Lookups"
        '
        'mnuLookups
        '
        Me.mnuLookups.Index = 5
        Me.mnuLookups.Text = "&Lookups"
        '
        'mnuPending
        '
        Me.mnuPending.Index = 6
        Me.mnuPending.Text = "P&ending Tables"
        '
        'mnuAll
        '
        Me.mnuAll.Checked = True
        Me.mnuAll.Index = 7
        Me.mnuAll.Text = "&All"
        '
        'mnuline
        '
        Me.mnuline.Index = 8
        Me.mnuline.Text = "-"
        '
        'mnusystem
        '
        Me.mnusystem.Index = 9
        Me.mnusystem.Text = "&System Tables"
        '
        'mnuReport
        '
        Me.mnuReport.Index = 10
        Me.mnuReport.Text = "&Report Tables"
        '
        'mnuOptions
        '
        Me.mnuOptions.Index = 3
        Me.mnuOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuBlanks})
        Me.mnuOptions.Text = "&Options"
        Me.mnuOptions.Visible = False
        '
        'mnuBlanks
        '
        Me.mnuBlanks.Checked = True
        Me.mnuBlanks.Index = 0
        Me.mnuBlanks.Text = "&Populate Lookup Tables with blanks"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(488, 379)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.lblStatus)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(147, 137)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Northwind Records 2013 - Create Utility"
        Me.Frame1.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        CType(Me.Check1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Option1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mnuaction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
