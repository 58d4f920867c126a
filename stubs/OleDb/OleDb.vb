' Stand-in for the Access/Jet engine behind System.Data.OleDb, which Mono does not have
' ("OleDb is not implemented") and which cannot be had here. It is compiled into the program,
' so its types win over the framework's at the call sites, which stay as written.
' Only what the program calls: a connection with its connection string, Open/Close, and a data
' adapter that fills a DataSet table from "SELECT * FROM <table>". The table is read for real by
' handing on to Debian's mdbtools (mdb-tables, mdb-export).
Imports System.Data.Common
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Public Class OleDbException
        Inherits DbException

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Public Property ConnectionString As String = ""
        Public Property State As ConnectionState = ConnectionState.Closed

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>The file named by "Data Source=" in the connection string.</summary>
        Public ReadOnly Property DataSource As String
            Get
                Dim m = Regex.Match(ConnectionString, "Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase)
                Return If(m.Success, m.Groups(1).Value.Trim(), "")
            End Get
        End Property

        Public Sub Open()
            If Not IO.File.Exists(DataSource) Then
                Throw New OleDbException("Could not find file '" & DataSource & "'.")
            End If
            State = ConnectionState.Open
        End Sub

        Public Sub Close()
            State = ConnectionState.Closed
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        ''' <summary>Runs an mdbtools command on the database file and returns what it prints.</summary>
        Friend Function Mdb(tool As String, ParamArray args As String()) As String
            Dim psi As New ProcessStartInfo(tool) With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True,
                .StandardOutputEncoding = Text.Encoding.UTF8}
            psi.Arguments = String.Join(" ", args.Select(Function(a) """" & a.Replace("""", "\""") & """"))
            Using p = Process.Start(psi)
                Dim output = p.StandardOutput.ReadToEnd()
                Dim errors = p.StandardError.ReadToEnd()
                p.WaitForExit()
                If p.ExitCode <> 0 Then Throw New OleDbException(tool & ": " & errors.Trim())
                Return output
            End Using
        End Function
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Private ReadOnly _sql As String
        Private ReadOnly _connection As OleDbConnection

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            _sql = selectCommandText
            _connection = selectConnection
        End Sub

        ''' <summary>Adds the rows of the queried table to dataSet's table srcTable (made when missing).</summary>
        Public Function Fill(dataSet As DataSet, srcTable As String) As Integer
            If _connection.State <> ConnectionState.Open Then Throw New InvalidOperationException("Fill: the connection is not open.")
            Dim m = Regex.Match(_sql, "^\s*SELECT\s+\*\s+FROM\s+\[?([^\]\s;]+)\]?\s*;?\s*$", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New OleDbException("Syntax error in query: " & _sql)
            Dim name = m.Groups(1).Value
            Dim tables = _connection.Mdb("mdb-tables", "-1", _connection.DataSource).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim found = tables.FirstOrDefault(Function(t) String.Equals(t.Trim(), name, StringComparison.OrdinalIgnoreCase))
            If found Is Nothing Then
                Throw New OleDbException("The Microsoft Jet database engine cannot find the input table or query '" & name &
                                         "'. Make sure it exists and that its name is spelled correctly.")
            End If
            Dim records = ParseCsv(_connection.Mdb("mdb-export", _connection.DataSource, found.Trim()))
            If records.Count = 0 Then Return 0
            Dim header = records(0)
            Dim table = If(dataSet.Tables.Contains(srcTable), dataSet.Tables(srcTable), dataSet.Tables.Add(srcTable))
            For c = 0 To header.Count - 1
                If table.Columns.Contains(header(c).Text) Then Continue For
                ' A column whose every value is an unquoted number is numeric, as Jet would type it.
                Dim k = c
                Dim numeric = records.Skip(1).All(Function(r) k >= r.Count OrElse r(k).Text = "" OrElse (Not r(k).Quoted AndAlso IsNumber(r(k).Text)))
                table.Columns.Add(header(c).Text, If(numeric, GetType(Double), GetType(String)))
            Next
            For Each r In records.Skip(1)
                Dim row = table.NewRow()
                For c = 0 To Math.Min(header.Count, r.Count) - 1
                    Dim col = table.Columns(header(c).Text)
                    If r(c).Text = "" AndAlso Not r(c).Quoted Then
                        row(col) = DBNull.Value
                    ElseIf col.DataType Is GetType(Double) Then
                        row(col) = Double.Parse(r(c).Text, CultureInfo.InvariantCulture)
                    Else
                        row(col) = r(c).Text
                    End If
                Next
                table.Rows.Add(row)
            Next
            Return records.Count - 1
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Private Shared Function IsNumber(s As String) As Boolean
            Dim d As Double
            Return Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d)
        End Function

        Private Structure Field
            Public Text As String
            Public Quoted As Boolean
        End Structure

        ''' <summary>Reads mdb-export's CSV: comma-separated, text in double quotes ("" inside), line breaks allowed in quotes.</summary>
        Private Shared Function ParseCsv(csv As String) As List(Of List(Of Field))
            Dim records As New List(Of List(Of Field))
            Dim record As New List(Of Field)
            Dim text As New Text.StringBuilder
            Dim quoted = False, inQuotes = False, any = False
            Dim i = 0
            While i < csv.Length
                Dim ch = csv(i)
                If inQuotes Then
                    If ch = """"c Then
                        If i + 1 < csv.Length AndAlso csv(i + 1) = """"c Then
                            text.Append(""""c) : i += 1
                        Else
                            inQuotes = False
                        End If
                    Else
                        text.Append(ch)
                    End If
                ElseIf ch = """"c Then
                    inQuotes = True : quoted = True : any = True
                ElseIf ch = ","c Then
                    record.Add(New Field With {.Text = text.ToString(), .Quoted = quoted})
                    text.Clear() : quoted = False : any = True
                ElseIf ch = vbLf OrElse ch = vbCr Then
                    If any OrElse text.Length > 0 Then
                        record.Add(New Field With {.Text = text.ToString(), .Quoted = quoted})
                        records.Add(record)
                    End If
                    record = New List(Of Field) : text.Clear() : quoted = False : any = False
                Else
                    text.Append(ch) : any = True
                End If
                i += 1
            End While
            If any OrElse text.Length > 0 Then
                record.Add(New Field With {.Text = text.ToString(), .Quoted = quoted})
                records.Add(record)
            End If
            Return records
        End Function
    End Class

End Namespace
