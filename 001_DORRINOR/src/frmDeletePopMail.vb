' SKELETON (contract only) - to be replaced by the real screen.
Public Class frmDeletePopMail
    Inherits System.Windows.Forms.Form
End Class
