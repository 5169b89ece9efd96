' Represents one catalogued title in the eti table, identified by two key numbers and a type
' string, together with per-row arrays for the label kind, position and description of each stored
' row. The constructor with arguments reads every eti row for that key and type and fills the
' fields from them. Get and Set methods expose every field, and the arrays are returned and stored
' without copying. Save writes the current state back by deleting all rows for the key and type
' and inserting one row per array slot, so the arrays must be filled and kept the same length
' before it is called.
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.[GLOBAL]

Public NotInheritable Class Section
#Region "Definicion de variables"
    '/*Clase que se emplea para la catalogacion de titulos en la Muestras para eBook*/
    Private mTitle As String = String.Empty
    Private mLabel As String = String.Empty
    ''' <summary>
    ''' mNames, mNotes and mPaths are parallel arrays indexed by row: the constructor fills slot i
    ''' of each from the same row, and Save reads them together, so they must keep one length.
    ''' </summary>
    Private mNames(0) As String
    Private mNotes(0) As String
    Private mPaths(0) As String
    ''' <summary>
    ''' Holds the positions in mNames whose value is EBO; it stays Nothing when no row matches.
    ''' </summary>
    Private mMatchIndexes() As Integer
    ''' <summary>
    ''' -1 marks a section with no loaded rows; after a load these hold the two key numbers passed
    ''' to the constructor, and Save uses them as NUMEXP_eti and IDEB_eti.
    ''' </summary>
    Private mFromPage As Integer = -1
    Private mToPage As Integer = -1
    Private mLevel As Integer = 1
    Private mUpdated As Date
    Private mSummary As String
#End Region

    Public Sub New()
        '/*Constructor de la clase vacio*/
    End Sub
    ''' <summary>
    ''' Loads all eti rows for one key and type; if the query returns nothing, every field keeps the
    ''' defaults set below.
    ''' </summary>
    Public Sub New(ByVal ExpEbook As Integer, ByVal ExpIdeb As Integer, ByVal cTipo As String)

#Region "Definicion de variables"
        '/*Constructor de la clase*/
        Dim i As Integer
        Dim cSQL As String, n As Integer, vec As Integer
        Dim dm As New CLS_DATA(CONFIG.SystemConnectionString)
        Dim ds As New Data.DataSet("Datos")
#End Region

        vec = 0
        mTitle = String.Empty
        mLabel = String.Empty
        ' Each array restarts with one empty slot, so a section with no rows still reports Length
        ' 1.
        ReDim mNames(0)
        ReDim mNotes(0)
        ReDim mPaths(0)
        mFromPage = -1
        mToPage = -1
        mLevel = 1
        Try
            ' Single quotes in cTipo are doubled so the value stays inside its SQL literal, while
            ' the two numbers go in as text; ordering by position and then label kind fixes the
            ' order of the arrays.
            cSQL = _
                        "SELECT Etiq.NUMEXP_eti, Etiq.IDEB_eti, Etiq.desc_eti, Etiq.tipoetiq_eti, " + _
                            "Etiq.posic_eti, Etiq.fecha_eti, Etiq.fondo_eti, Etiq.tipo_eti " + _
                        "FROM eti Etiq " + _
                        "WHERE Etiq.NUMEXP_eti = " & ExpEbook.ToString & " AND " + _
                            "Etiq.IDEB_eti = " & ExpIdeb.ToString & " AND " + _
                            "Etiq.tipo_eti = '" & Replace(cTipo, "'", "''") & "' " + _
                        "ORDER BY Etiq.posic_eti, Etiq.tipoetiq_eti;"
            dm.SetDataAdapter_(cSQL)
            dm.DataAdapter.Fill(ds, "DatosF")
            n = ds.Tables("DatosF").Rows.Count
            If n > 0 Then
                ' Title, label, date and type come from the first row only; later rows add only to
                ' the arrays.
                mTitle = ds.Tables("DatosF").Rows(0).Item("desc_eti").ToString.Trim
                mLabel = ds.Tables("DatosF").Rows(0).Item("fondo_eti").ToString.Trim
                mFromPage = ExpEbook
                mToPage = ExpIdeb
                mUpdated = ds.Tables("DatosF").Rows(0).Item("fecha_eti")
                mSummary = ds.Tables("DatosF").Rows(0).Item("tipo_eti")
                ReDim mNames(n - 1)
                ReDim mNotes(n - 1)
                ReDim mPaths(n - 1)
                ' Example: three rows give arrays of length 3, with row k stored in slot k-1 of
                ' each array.
                For i = 1 To n
                    mNames(i - 1) = ds.Tables("DatosF").Rows(i - 1).Item("tipoetiq_eti")
                    mNotes(i - 1) = ds.Tables("DatosF").Rows(i - 1).Item("posic_eti")
                    mPaths(i - 1) = ds.Tables("DatosF").Rows(i - 1).Item("desc_eti")
                Next
                vec = 0
                ' Example: names AUT, EBO, EBO give mMatchIndexes {1, 2}, since ReDim Preserve
                ' grows the array by one slot for each hit.
                For i = 1 To n
                    If mNames(i - 1) = "EBO" Then
                        ReDim Preserve mMatchIndexes(vec)
                        mMatchIndexes(vec) = i - 1
                        vec += 1
                    End If
                Next
            End If
        Catch ex As Exception
            ' Errors are shown, not raised, so a failed load still returns an object holding
            ' whatever was set before the failure.
            MessageBox.Show("r.New, " & ex.Message)
        End Try

    End Sub

#Region "Propiedades"
    Public Function GetUpdated() As Date
        Return mUpdated
    End Function
    Public Sub SetUpdated(ByVal Value As Date)
        mUpdated = Value
    End Sub
    Public Function GetSummary() As String
        Return mSummary
    End Function
    Public Sub SetSummary(ByVal Value As String)
        mSummary = Value
    End Sub
    Public Function GetFromPage() As Integer
        Return mFromPage
    End Function
    Public Sub SetFromPage(ByVal Value As Integer)
        mFromPage = Value
    End Sub
    Public Function GetToPage() As Integer
        Return (mToPage)
    End Function
    Public Sub SetToPage(ByVal Value As Integer)
        mToPage = Value
    End Sub
    Public Function GetTitle() As String
        Return (mTitle)
    End Function
    Public Sub SetTitle(ByVal Value As String)
        mTitle = Value
    End Sub
    Public Function GetLabel() As String
        Return (mLabel)
    End Function
    Public Sub SetLabel(ByVal Value As String)
        mLabel = Value
    End Sub
    Public Function GetNames() As String()
        Return (mNames)
    End Function
    Public Sub SetNames(ByVal Value As String())
        mNames = Value
    End Sub
    Public Function GetNotes() As String()
        Return (mNotes)
    End Function
    Public Sub SetNotes(ByVal Value As String())
        mNotes = Value
    End Sub
    Public Function GetPaths() As String()
        Return (mPaths)
    End Function
    Public Sub SetPaths(ByVal Value As String())
        mPaths = Value
    End Sub
    Public Function GetMatchIndexes() As Integer()
        Return (mMatchIndexes)
    End Function
    Public Sub SetMatchIndexes(ByVal Value As Integer())
        mMatchIndexes = Value
    End Sub
#End Region

    ''' <summary>
    ''' Replaces the stored rows for this key and type by building one DELETE followed by one INSERT
    ''' per array slot and sending them as a single batch.
    ''' </summary>
    Public Sub Save()
        Try

            Dim cSQL1 As String, cSQL2 As String = "", i As Integer, n As Integer

            cSQL1 = "DELETE FROM eti " + _
                        "WHERE NUMEXP_eti = " & mFromPage & " AND " + _
                              "IDEB_eti = " & mToPage & " AND " + _
                              "tipo_eti = '" & Replace(mSummary, "'", "''") & "';"

            cSQL2 = "INSERT INTO eti (NUMEXP_eti, IDEB_eti, desc_eti, " + _
                        "tipo_eti, tipoetiq_eti, posic_eti, " + _
                        "fecha_eti, fondo_eti) VALUES ("

            ' mNames sets the row count; mPaths and mNotes must be at least as long, or the loop
            ' throws before anything is executed.
            n = mNames.Length
            For i = 1 To n
                cSQL1 = cSQL1 & cSQL2 & _
                            mFromPage & ", " & _
                            mToPage & ", '" & Replace(mPaths(i - 1), "'", "''") & "', '" & _
                            Replace(mSummary, "'", "''") & "', '" & _
                            Replace(mNames(i - 1), "'", "''") & "', '" & _
                            Replace(mNotes(i - 1), "'", "''") & "', '" & _
                            Format(mUpdated, "yyyyMMdd HH:mm:ss") & "', '" & _
                            Replace(mLabel, "'", "''") & "');"
            Next
            SqlHelper.ExecuteNonQuery(cSQL1, CONFIG.SystemConnectionString)
        Catch ex As Exception
            ' Failures are only displayed, so the caller cannot tell whether the save took effect.
            MessageBox.Show("r.Save, " & ex.Message)
        End Try

    End Sub

End Class
