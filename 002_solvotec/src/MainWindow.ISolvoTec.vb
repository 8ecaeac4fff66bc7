Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements ISolvoTec

End Class
