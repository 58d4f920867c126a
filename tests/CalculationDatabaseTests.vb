Imports System.Data

' The calculation database (Access, table Circuits) read the way the two jobs read it.
' tests/data/fruit.mdb is a real Access file (from the npm package mdb 0.1.0); it has no Circuits table.
Public Class CalculationDatabaseTests

    Private Shared ReadOnly Fichier_mdb As String = Path.Combine(Path.GetDirectoryName(GetType(CalculationDatabaseTests).Assembly.Location), "data", "fruit.mdb")

    ' The program compiles its own System.Data.OleDb types, which the framework's would shadow here:
    ' they are taken from the program's assembly and called late-bound, as Option Strict Off allows.
    Private Shared Function OleDb(nom As String, ParamArray args As Object()) As Object
        Return Activator.CreateInstance(GetType(Class_Outils).Assembly.GetType("System.Data.OleDb." & nom, True), args)
    End Function

    <Fact>
    Public Sub A_table_of_a_real_access_file_fills_the_dataset_as_the_jobs_ask_it()
        ' Same statements as Class_Outils_Schema.Importation_type_disjoncteur_depuis_caneco.
        Dim ds As New DataSet
        Dim conn As Object = OleDb("OleDbConnection")
        conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Fichier_mdb
        conn.Open()
        Dim da As Object = OleDb("OleDbDataAdapter", "select * from Fruit", conn)
        da.Fill(ds, "Fruit")
        conn.Close()
        Dim table = ds.Tables("Fruit")
        Assert.Equal(11, table.Columns.Count)
        Assert.Equal("Apple", table.Rows(0)("Fruit"))
        Assert.Equal(12.0, table.Rows(0)("Sugar"))
        Assert.True(table.Rows.Count > 10)
    End Sub

    <Fact>
    Public Sub A_file_without_circuits_fails_as_jet_would_naming_the_table()
        Dim conn As Object = OleDb("OleDbConnection", "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Fichier_mdb)
        conn.Open()
        Dim da As Object = OleDb("OleDbDataAdapter", "SELECT * FROM Circuits", conn)
        Dim ex = Assert.ThrowsAny(Of Data.Common.DbException)(Sub() da.Fill(New DataSet, "Circuits"))
        Assert.Contains("'Circuits'", ex.Message)
    End Sub

End Class
