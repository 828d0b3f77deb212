Public Class Bars3HCal3
    Inherits System.Windows.Forms.Form
End Class
