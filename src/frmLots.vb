''' <summary>
''' The Batches screen. ClassLots fills its boxes and grids.
''' </summary>
Public Class frmLots

End Class
