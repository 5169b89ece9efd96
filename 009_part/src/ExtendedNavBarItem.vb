''' <summary>
''' An entry of the shortcut bar: the nav bar item of a ShortcutEntry, which it holds in Tag.
''' </summary>
Public Class ExtendedNavBarItem
    Inherits DevExpress.XtraNavBar.NavBarItem

    ''' <summary>
    ''' The shortcut this entry shows, or Nothing while it holds none.
    ''' </summary>
    Public Function GetExtendedNavBarItem() As ShortcutEntry
        Return TryCast(Me.Tag, ShortcutEntry)
    End Function

End Class
