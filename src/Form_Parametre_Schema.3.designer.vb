Partial Class Form_Parametre_Schema
    Inherits System.Windows.Forms.Form

End Class
