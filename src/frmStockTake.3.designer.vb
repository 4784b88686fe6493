Partial Class frmStockTake
    Inherits System.Windows.Forms.Form

End Class
