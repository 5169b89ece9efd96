''' <summary>
''' Holds one file's name, MIME type, full path and contents in memory. The parameterless
''' constructor leaves empty defaults for callers to fill through the setters. The project-ID
''' constructor fills every field from the first row of a query run through the data adapter on the
''' application's secondary accessor. On any failure it shows a message and rethrows the error.
''' </summary>
Public NotInheritable Class FileRecord

#Region " VARIABLES "
    Dim _fileName As String = String.Empty
    Dim _mimeType As String = String.Empty
    Dim _fullPath As String = String.Empty
    ''' <summary>
    ''' The array declared with upper bound 0 has one element, so GetData on a record that was never
    ''' loaded returns a length-1 array, not Nothing.
    ''' </summary>
    Dim _data As Byte() = New Byte(0) {}
#End Region

    Public Sub New()

    End Sub

    Sub New(ByVal _ProjectID As Integer)
        Try
            Dim dtInfo As New DataTable(ResourceStrings.a(566425890))
            ' The integer ID is appended to the select command text on the shared adapter, which
            ' the Fill below then runs.
            DirectCast(AppContext.SecondaryAccessor, LORVAVEX.EVRERA.DataAccess.CLS_SQL_DATA).DataAdapter.SelectCommand.CommandText = ResourceStrings.a(566425904) & _ProjectID
            Dim dtDoc As New DataTable(ResourceStrings.a(566425988))
            dtInfo = dtDoc
            DirectCast(AppContext.SecondaryAccessor, LORVAVEX.EVRERA.DataAccess.CLS_SQL_DATA).DataAdapter.Fill(dtInfo)
            ' When no row matches, the fields keep their empty defaults and no error is raised.
            If dtInfo.Rows.Count > 0 Then
                Dim rInfo As DataRow = dtInfo.Rows(0)
                _fullPath = rInfo(ResourceStrings.a(566426000)).ToString()
                ' The name is taken from the stored path, so a path "C:\docs\plan.pdf" gives
                ' "plan.pdf".
                _fileName = IO.Path.GetFileName(_fullPath)
                _mimeType = rInfo(ResourceStrings.a(566426017)).ToString()
                SetData(New Byte(CInt(rInfo(ResourceStrings.a(566426039)).ToString())) {})

                SetData(CType(rInfo(ResourceStrings.a(566425664)), Byte()))
            End If
        Catch ex As Exception
            ' Errors are shown to the user and then rethrown, so the caller does not get a
            ' partly filled record.
            MessageBox.Show(ResourceStrings.a(566425681) & ex.Message, ResourceStrings.a(566423485))
            Throw
        End Try

    End Sub

#Region " PROPERTY HELPER FUNCTIONS "


    Public Function GetFileName() As String
        Return _fileName
    End Function
    Public Sub SetFileName(ByVal _FileName As String)
        Me._fileName = _FileName
    End Sub
    Public Function GetMimeType() As String
        Return _mimeType
    End Function
    Public Sub SetMimeType(ByVal _MimeType As String)
        Me._mimeType = _MimeType
    End Sub
    Public Function GetFullPath() As String
        Return _fullPath
    End Function
    Public Sub SetFullPath(ByVal _FullPath As String)
        Me._fullPath = _FullPath
    End Sub
    ''' <summary>
    ''' The stored array itself is returned, so changes a caller makes to it also change this
    ''' record.
    ''' </summary>
    Public Function GetData() As Byte()
        Return _data
    End Function
    Public Sub SetData(ByVal _Data As Byte())
        Me._data = _Data
    End Sub

#End Region


End Class
