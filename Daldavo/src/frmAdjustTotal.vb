''' <summary>
''' The adjust-total window that clsFormObjects.AdjustTotal hands out; nothing calls a member of it.
''' </summary>
Public Class frmAdjustTotal
    Inherits System.Windows.Forms.Form
End Class
