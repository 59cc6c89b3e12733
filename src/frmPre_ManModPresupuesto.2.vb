Partial Public Class frmPre_ManModPresupuesto
    Inherits System.Windows.Forms.Form

End Class
