Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.Common.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects
Imports Xunit

Public Class CommonLayerTests
    <Fact>
    Public Sub BookValuesAreStoredAccordingToTheirType()
        ' Clave values are trimmed, so "  A01 " is stored as "A01".
        Assert.Equal("A01", New CLS_FieldValues("Clave", "  A01 ", FieldType.Clave).DbValue())
        ' Date.MinValue and a blank number are both stored as DBNull, while "12.5" becomes the
        ' Decimal 12.5.
        Assert.Equal(DBNull.Value, New CLS_FieldValues("Fecha", Date.MinValue, FieldType.Fecha).DbValue())
        Assert.Equal(DBNull.Value, New CLS_FieldValues("Importe", " ", FieldType.Numero).DbValue())
        Assert.Equal(12.5D, New CLS_FieldValues("Importe", "12.5", FieldType.Numero).DbValue())
        ' SiNo stores Nothing as 0 and True as 1.
        Assert.Equal(0, New CLS_FieldValues("Activo", Nothing, FieldType.SiNo).DbValue())
        Assert.Equal(1, New CLS_FieldValues("Activo", True, FieldType.SiNo).DbValue())
    End Sub

    <Fact>
    Public Sub DetailRowsCarryTheirHeaderLinkFirstAndEveryValueAsAParameter()
        Dim Parameters As New List(Of SqlParameter)
        Dim Fields As New List(Of CLS_FieldValues) From {New CLS_FieldValues("Data0", "x'); DROP TABLE T --", FieldType.Texto)}
        ' The header link is passed apart from the fields and comes first in the column list.
        Dim Sql As String = Functions.InsertStatement("RESULTADOPROCESO_DET", Fields, New CLS_FieldValues("RESULTADOPROCESOId", 7, FieldType.Numero), Parameters)

        ' Every name is bracketed and every value becomes @pN in order. @p0 is the link, 7 stored
        ' as a Decimal because it is Numero, and @p1 is the text.
        Assert.Equal("INSERT INTO [RESULTADOPROCESO_DET] ([RESULTADOPROCESOId], [Data0]) VALUES (@p0, @p1)", Sql)
        Assert.Equal(7D, Parameters(0).Value)
        ' The quote-and-DROP text is kept as a parameter value and never appears in the SQL
        ' string.
        Assert.Equal("x'); DROP TABLE T --", Parameters(1).Value)
    End Sub

    <Fact>
    Public Sub UpdatingABookRowWithoutFieldsIsRefused()
        ' An empty field list makes UpdateStatement throw ArgumentException instead of building an
        ' UPDATE.
        Assert.Throws(Of ArgumentException)(Function() Functions.UpdateStatement("T", New List(Of CLS_FieldValues), 1, New List(Of SqlParameter)))
    End Sub

    <Fact>
    Public Sub TableReadsQuoteTheirNames()
        ' A closing bracket in a name is doubled, so "NOM]BRE" becomes "[NOM]]BRE]". Nothing for
        ' the columns and a blank filter give SELECT * with no WHERE.
        Assert.Equal("SELECT [CODIGO], [NOM]]BRE] FROM [CLIENTES] WHERE ACTIVO = 1",
                     Functions.SelectStatement(New List(Of String) From {"CODIGO", "NOM]BRE"}, "CLIENTES", "ACTIVO = 1"))
        Assert.Equal("SELECT * FROM [CLIENTES]", Functions.SelectStatement(Nothing, "CLIENTES", " "))
    End Sub

    <Fact>
    Public Sub GetDataTableRefusesAnEmptyConnectionStringBeforeQuerying()
        ' A whitespace connection string makes the call throw before the query runs, and the
        ' message is compared exactly.
        Dim ex = Assert.Throws(Of Exception)(Function() ModCommonFunctions.GetDataTable("SELECT 1", " "))
        Assert.Equal("TableName or Connection string is inavlid.", ex.Message)
    End Sub

    <Fact>
    Public Sub NotAllowedCharactersAreRemoved()
        ' Each character of the second string is removed wherever it occurs, including at the end.
        Assert.Equal("abc", ModCommonFunctions.RemoveNotAllowedChars("a-b/c-", "-/"))
    End Sub

    <Fact>
    Public Sub SessionVariablesComeFromTheSignedInUser()
        ' gUsuario is process-wide, so it is saved and restored in the Finally.
        Dim Previous = LORVAVEX.EVRERA.GLOBAL.gUsuario
        Try
            LORVAVEX.EVRERA.GLOBAL.gUsuario = New LORVAVEX.EVRERA.Classes.CLS_USUARIO With {.Login = "jperez", .Iniciales = "JPG"}
            Assert.Equal("jperez", CLS_EnvironmentVariables.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.Usuario))
            Assert.Equal("JPG", CLS_EnvironmentVariables.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.InicialesDelUsuario))
            ' With only a user set, MesProcesoSinf gives Nothing.
            Assert.Null(CLS_EnvironmentVariables.GetEnvironmentVariableValue(CLS_EnvironmentVariables.eVariable.MesProcesoSinf))
        Finally
            LORVAVEX.EVRERA.GLOBAL.gUsuario = Previous
        End Try
    End Sub
End Class
