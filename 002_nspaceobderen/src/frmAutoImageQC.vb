Public Class frmAutoImageQC
    Inherits Form
End Class
