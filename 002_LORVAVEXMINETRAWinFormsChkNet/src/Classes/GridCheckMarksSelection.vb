Namespace Classes
''' <summary>
''' Check-mark selection of the rows of a grid view. xCNC100014 keeps a field of this type but
''' never creates one or calls it, so the class holds no members.
''' </summary>
Public Class GridCheckMarksSelection
End Class
End Namespace
