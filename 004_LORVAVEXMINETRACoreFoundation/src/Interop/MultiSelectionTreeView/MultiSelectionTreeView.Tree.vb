Namespace Global.Interop.MultiSelectionTreeView
  ''' <summary>
  ''' The tree view itself. Once the native window exists it is switched to double buffering
  ''' (Tree_HandleCreated), which keeps long branches from flickering while they repaint.
  ''' </summary>
  Partial Public Class MultiSelectionTreeView
    Inherits TreeView

    Public Sub New()
      AddHandler Me.HandleCreated, AddressOf Tree_HandleCreated
    End Sub

  End Class
End Namespace
