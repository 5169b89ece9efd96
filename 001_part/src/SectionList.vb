' Builds the list of titles catalogued with type EBO by reading all matching eti rows and creating
' one Section for each of them. The load runs in the constructor, and the list can then be read or
' replaced through GetSections and SetSections.
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.[GLOBAL]

Public NotInheritable Class SectionList
#Region "Definicion de variables"
    '/*Clase que se emplea para manejar los titulos que se catalogan en eBook*/
    Private mSections() As Section
#End Region

    Public Sub New()
        '/*Metodo constructor de la clase de etiqueta*/
        LoadSections()
    End Sub

#Region "Propiedades"

    Public Function GetSections() As Section()
        Return mSections
    End Function
    Public Sub SetSections(ByVal Value As Section())
        mSections = Value
    End Sub

#End Region

    Private Sub LoadSections()
        Dim X As Integer, n As Integer
        Dim elem() As Section, curr As Section, i As Integer
        Dim dm As New CLS_DATA(CONFIG.SystemConnectionString)
        Dim ds As New Data.DataSet("Datos")
        Try
            dm.SetDataAdapter_( _
                        "SELECT Etiq.IDEB_eti, Etiq.desc_eti, " + _
                            "Etiq.tipoetiq_eti, Etiq.posic_eti, Etiq.NUMEXP_eti, Etiq.tipo_eti " + _
                        "FROM eti Etiq " + _
                        "WHERE Etiq.tipo_eti = 'EBO';")
            dm.DataAdapter.Fill(ds, "DatosF")
            X = ds.Tables("DatosF").Rows.Count
            '/*Se condiciona para saber si n posee datos*/
            If X > 0 Then
                n = X
                ReDim elem(n - 1)
                Dim numEric As Integer, ideb As Integer, curdesc As String
                For i = 1 To n
                    ' Column values pass through ToString and are converted implicitly to Integer;
                    ' a non-numeric value throws and ends in the Catch.
                    numEric = ds.Tables("DatosF").Rows(i - 1).Item("NUMEXP_eti").ToString
                    ideb = ds.Tables("DatosF").Rows(i - 1).Item("IDEB_eti").ToString
                    curdesc = ds.Tables("DatosF").Rows(i - 1).Item("tipo_eti").ToString
                    ' Each Section runs its own query, so a key with three matching rows yields
                    ' three Sections with the same contents.
                    curr = New Section(numEric, ideb, curdesc)
                    elem(i - 1) = curr
                Next
                mSections = elem
            Else
                mSections = Nothing
            End If
        Catch ex As Exception
            ' On error, mSections keeps its previous value.
            MessageBox.Show("cs_e.New, " & ex.Message)
        End Try
    End Sub

End Class
