' PLACEHOLDER (issue 7): delete when implemented
Public Class SelectItemDialog
    Inherits System.Windows.Forms.Form
End Class
Public Class EnterTextDialog
    Inherits System.Windows.Forms.Form
End Class
Public Class SetupInitialCashDialog
    Inherits System.Windows.Forms.Form
End Class
