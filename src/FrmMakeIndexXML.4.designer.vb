Partial Class FrmMakeIndexXML
    Inherits System.Windows.Forms.Form

End Class
