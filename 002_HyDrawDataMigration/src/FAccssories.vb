Public Class FAccssories
    Inherits Form
End Class
