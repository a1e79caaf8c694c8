Public Class FCADFiles
    Inherits Form
End Class
