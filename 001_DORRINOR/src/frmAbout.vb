' SKELETON (contract only) - to be replaced by the real screen.
Public Class frmAbout
    Inherits System.Windows.Forms.Form
End Class
