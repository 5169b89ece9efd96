' Adds a selection-mode enum to the partial tree-view class, plus a handler that turns on the
' native tree control's double-buffering extended style through a direct user32 SendMessage call.
Imports LORVAVEX.MINETRA.CoreFoundation
Imports System.Runtime.InteropServices
Imports System.Drawing.Design

Namespace Global.Interop.MultiSelectionTreeView
  Partial Public Class MultiSelectionTreeView
    <Flags>
    Public Enum TreeSelectionMode
      [Single] = &H0
      Dependent = &H1
      Independent = &H2
      ''' <summary>
      ''' Multi equals Dependent Or Independent.
      ''' </summary>
      [Multi] = &H3
    End Enum

    #Region "Code to ellipse tree branches"
    Private Class CODE
      Public Const TVM_SETEXTENDEDSTYLE As Integer = &H1100 + 44
      Public Const TVM_GETEXTENDEDSTYLE As Integer = &H1100 + 45


      Public Const TVS_EX_DOUBLEBUFFER As Integer = &H4
    End Class

    <DllImport("user32.dll")> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) _
    As Int32
    End Function

    Private Sub Tree_HandleCreated(ByVal sender As Object, ByVal e As EventArgs)
      ' Passing the same value as mask and style sets only the double-buffer bit and leaves the
      ' other extended styles unchanged. The call needs the window handle to exist already.
      SendMessage(Me.Handle, CODE.TVM_SETEXTENDEDSTYLE, New IntPtr(CODE.TVS_EX_DOUBLEBUFFER), New IntPtr(CODE.TVS_EX_DOUBLEBUFFER))
    End Sub

    #End Region
  End Class

End Namespace
