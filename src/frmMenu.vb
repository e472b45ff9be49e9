''' <summary>
''' Menu form that the licence screen's trial button opens as a modal dialog.
''' </summary>
Public Class frmMenu

End Class
