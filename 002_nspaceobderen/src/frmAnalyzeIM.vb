Public Class frmAnalyzeIM
    Inherits Form
End Class
