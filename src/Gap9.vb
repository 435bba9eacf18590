' PLACEHOLDER (issue 9): delete when implemented
Public Class PageFormDialog
    Inherits System.Windows.Forms.Form
End Class
Public Class PrintCodeDialog
    Inherits System.Windows.Forms.Form
End Class
Public Class PrintBankDialog
    Inherits System.Windows.Forms.Form
End Class
Public Class PrintCardDialog
    Inherits System.Windows.Forms.Form
End Class
