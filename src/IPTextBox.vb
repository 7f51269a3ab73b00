''' <summary>
''' The entry box for an IPv4 address in frmIPRange.
''' </summary>
Public Class IPTextBox
    Inherits TextBox
End Class
