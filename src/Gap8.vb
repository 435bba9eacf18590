' PLACEHOLDER (issue 8): delete when implemented
Public Class SetupNewBookDialog
    Inherits System.Windows.Forms.Form
End Class
Public Class SetupVATDialog
    Inherits System.Windows.Forms.Form
End Class
