Imports System.Data.SqlClient
Imports Xunit

<Collection("SQL Server")>
Public Class SqlServerTests

    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(ByVal sql As SqlServerFixture)
        _sql = sql
    End Sub

    <Fact>
    Public Sub CodeTalksToSqlServerThroughSqlClient()
        Using connection As New SqlConnection(_sql.CreateDatabase("Talk"))
            connection.Open()
            Using create As New SqlCommand("CREATE TABLE [dbo].[Persona] ([Id] INT IDENTITY(1,1) NOT NULL, [Nombre] NVARCHAR(50) NOT NULL, " &
                                           "[Alta] DATETIME NOT NULL DEFAULT GETDATE(), [Saldo] DECIMAL(18,2) NULL, [Activo] BIT NOT NULL, " &
                                           "CONSTRAINT [PK_Persona] PRIMARY KEY CLUSTERED ([Id] ASC)) ON [PRIMARY]", connection)
                create.ExecuteNonQuery()
            End Using

            Dim ids As New List(Of Integer)()
            For Each person In {New Object() {"Ana", 10.5D, True}, New Object() {"Luis", DBNull.Value, False}}
                Using insert As New SqlCommand("INSERT INTO Persona (Nombre, Saldo, Activo) VALUES (@Nombre, @Saldo, @Activo) SELECT SCOPE_IDENTITY()", connection)
                    insert.Parameters.Add("@Nombre", SqlDbType.NVarChar, 50).Value = person(0)
                    insert.Parameters.Add("@Saldo", SqlDbType.Decimal).Value = person(1)
                    insert.Parameters.Add("@Activo", SqlDbType.Bit).Value = person(2)
                    ids.Add(CInt(insert.ExecuteScalar()))
                End Using
            Next
            Assert.Equal({1, 2}, ids.ToArray())

            ' T-SQL names compare without case, as under SQL Server's default collation.
            Using read As New SqlCommand("SELECT TOP 1 Id, Nombre, Alta, Saldo, Activo FROM Persona WHERE Nombre = @Nombre", connection)
                read.Parameters.AddWithValue("@Nombre", "ANA")
                Using reader = read.ExecuteReader()
                    Assert.True(reader.Read())
                    Assert.Equal(1, reader.GetInt32(0))
                    Assert.Equal("Ana", reader.GetString(1))
                    Assert.Equal(Date.Today, reader.GetDateTime(2).Date)
                    Assert.Equal(10.5D, reader.GetDecimal(3))
                    Assert.True(reader.GetBoolean(4))
                    Assert.False(reader.Read())
                End Using
            End Using

            Dim table As New DataTable()
            Using adapter As New SqlDataAdapter("SELECT * FROM Persona ORDER BY Id", connection)
                adapter.Fill(table)
            End Using
            Assert.Equal(2, table.Rows.Count)
            Assert.Equal(GetType(Integer), table.Columns("Id").DataType)
            Assert.Equal("Luis", table.Rows(1)("Nombre"))
            Assert.Equal(DBNull.Value, table.Rows(1)("Saldo"))

            ' A NOT NULL column refuses NULL with SQL Server's error number.
            Using insert As New SqlCommand("INSERT INTO Persona (Nombre, Activo) VALUES (@Nombre, 1)", connection)
                insert.Parameters.AddWithValue("@Nombre", DBNull.Value)
                Assert.Equal(515, Assert.Throws(Of SqlException)(Sub() insert.ExecuteNonQuery()).Number)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SchemaScriptsMakeEachProjectDatabaseAndCanRunAgain()
        Dim expected As New Dictionary(Of String, String()) From {
            {"eBook", {"CONF_BLOQ", "PLANTILLA", "PLANTILLA_CAMPOS", "SATELLITES"}},
            {"Pass", {"USUARIO", "GRUPO", "GRUPO_USUARIO", "PERMISOS_USUARIO", "CG_USUARIOS"}},
            {"Welravia", {"NIVMEN00", "FILE01", "BITACORA"}},
            {"DbMinetra", {"ARK_PROYECTOS", "ciNotificaciones", "RESULTADOPROCESO"}}}
        For Each database In expected
            Dim connectionString = _sql.CreateProjectDatabase("Schema" & database.Key, database.Key)
            ' Applying a script again leaves what is there: a database is verified with it too.
            SqlServerFixture.RunScript(connectionString, database.Key)
            Using connection As New SqlConnection(connectionString)
                connection.Open()
                For Each table In database.Value
                    Using exists As New SqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @Name", connection)
                        exists.Parameters.AddWithValue("@Name", table)
                        Assert.True(CInt(exists.ExecuteScalar()) = 1, database.Key & " lacks " & table)
                    End Using
                Next
            End Using
        Next

        ' The pass database answers 005 CLS_PERMISOS's names for a user saved the 008 way.
        Using connection As New SqlConnection(_sql.Server.ConnectionString("SchemaPass"))
            connection.Open()
            Using save As New SqlCommand("INSERT INTO USUARIO (CVEUSU, NOMBRE, LOGIN) VALUES ('AB', 'Ana', 'ana') " &
                                         "INSERT INTO GruposUsuarios (IdGrupo, IdUsuario) VALUES (3, SCOPE_IDENTITY())", connection)
                save.ExecuteNonQuery()
            End Using
            Using read As New SqlCommand("SELECT GRUPO_USUARIO.ID_GRUP FROM USUARIO INNER JOIN GRUPO_USUARIO ON USUARIO.ID_USUA = GRUPO_USUARIO.ID_USUA " &
                                         "WHERE USUARIO.CODE_USUA = 'ANA' AND USUARIO.ID_USUA = dbo.FN_GET_ID_USUA('ana') AND GRUPO_USUARIO.ESTATUS_USUARIO = 'A'", connection)
                Assert.Equal(3, CInt(read.ExecuteScalar()))
            End Using
        End Using
    End Sub

End Class
