' Declares the fields that hold a Windows Forms profile form's controls for client records and
' stock items; the file contains no construction, layout or logic. Every field is Friend
' WithEvents, so a method with a Handles clause on a field is attached to whatever instance that
' field holds, and assigning a new instance moves those handlers to it.
Partial Public Class frmSelrodexProfile
    Inherits System.Windows.Forms.Form

End Class
