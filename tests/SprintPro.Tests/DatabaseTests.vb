Imports System.Data
Imports System.IO
Imports Renriren.Device
Imports Xunit

Public Class DatabaseTests

    ''' <summary>
    ''' As frmMain.InitDatabase does at start: the user database is built from the schema the
    ''' Controls assembly carries, through the Access stand-in; a second build finds nothing to add.
    ''' </summary>
    <Fact>
    Public Sub TheUserDatabaseIsBuiltFromTheEmbeddedSchemaOnce()
        ' A new GUID-named file in the temp folder means Build always starts with no database, and
        ' no two runs share a file.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".mdb")
        ' The shared factory is swapped out for this test only and put back in Finally, so later
        ' tests get the previous one even if an assertion fails.
        Dim previous As IDatabaseConnectionFactory = Renriren.Device.AppGlobals.DefaultDBFactory
        Dim factory As New JetSqlite.JetSqliteConnectionFactory()
        Renriren.Device.AppGlobals.DefaultDBFactory = factory
        Try
            Dim schema As New DBSchema(GetType(Renriren.Controls.frmMain).Assembly, "RenrirenDevice.xml")
            Assert.True(schema.IsValid)

            Assert.True(DatabaseBuilder.Build(path, schema, False))

            Using conn = factory.GetConnection(path)
                conn.Open()
                For Each table In schema.Tables
                    Using cmd = conn.CreateCommand()
                        ' TOP 1 fetches at most one row; only the returned column names are
                        ' compared, and they must match the schema's columns in order.
                        cmd.CommandText = "SELECT TOP 1 * FROM " & table.Name
                        Dim data = factory.GetDataTable(cmd)
                        Assert.Equal(table.Columns.Select(Function(c) c.Name), data.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
                    End Using
                Next
            End Using

            ' The file now matches the schema, so a second Build returns False.
            Assert.False(DatabaseBuilder.Build(path, schema, False))
        Finally
            Renriren.Device.AppGlobals.DefaultDBFactory = previous
            File.Delete(path)
        End Try
    End Sub

End Class
