' Declares two public menu items on Form1; WithEvents lets Handles clauses attach their event
' handlers.
Imports System.Threading.Thread
Imports Microsoft.VisualBasic.Compatibility

Partial Class Form1
    Inherits System.Windows.Forms.Form

    Public WithEvents _mnuaction_12 As System.Windows.Forms.MenuItem
    Public WithEvents _mnuaction_13 As System.Windows.Forms.MenuItem

End Class
