''' <summary>
''' A Windows Forms window; everything shown here comes from inheriting Form.
''' </summary>
Public Class FExternalPorts
    Inherits Form
End Class
