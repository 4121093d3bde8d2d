''' <summary>
''' The channel grid on Form1. It adds nothing to DataGridView.
''' </summary>
Public Class DataGridViewPlus
    Inherits DataGridView
End Class
