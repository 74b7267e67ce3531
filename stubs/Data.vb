' Stand-in for the host program's SQL Server data source: SQLite through Mono.Data.Sqlite. The
' plug-in's T-SQL is rewritten, outside its string literals, only where SQLite lacks a feature.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace TORTERIO.XMLStructure
    Public Class TORTERIODataSource
        Private ReadOnly m_Connection As SqliteConnection

        ''' <summary>Opens the database file; a new file gets the schema beside this program.</summary>
        Public Sub New(file As String)
            Dim isNew As Boolean = Not IO.File.Exists(file)
            SqliteFunction.RegisterFunction(GetType(SqlLeft))
            SqliteFunction.RegisterFunction(GetType(SqlRight))
            SqliteFunction.RegisterFunction(GetType(SqlLen))
            SqliteFunction.RegisterFunction(GetType(SqlGetDate))
            SqliteFunction.RegisterFunction(GetType(SqlFromX8Date))
            SqliteFunction.RegisterFunction(GetType(SqlConvert))
            m_Connection = New SqliteConnection("Data Source=" & file)
            m_Connection.Open()
            If isNew Then
                Dim schema As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(TORTERIODataSource).Assembly.Location), "schema.sql")
                Execute(IO.File.ReadAllText(schema), 30, Nothing)
            End If
        End Sub

        Public ReadOnly Property Connection As IDbConnection
            Get
                Return m_Connection
            End Get
        End Property

        ''' <summary>Runs T-SQL of the plug-in, or this host's own SQL with @p0, @p1, ... as values.</summary>
        Public Function RunQuery(sql As String, ParamArray values() As Object) As DataTable
            Return Fill(sql, 30, values)
        End Function

        Public Function RunQueryTimeOut(sql As String, timeoutSeconds As Integer) As DataTable
            Return Fill(sql, timeoutSeconds, Nothing)
        End Function

        Public Function ExcecuteNonQuery(sql As String, ParamArray values() As Object) As Integer
            Return Execute(sql, 30, values)
        End Function

        ''' <summary>Reads the result into a table of writable columns. A computed column with no type (its
        ''' first value NULL, or no rows) becomes text, as SQL Server would type it. The columns are named in
        ''' lower case: SQL Server names them as the query writes them, SQLite as the table does, and
        ''' Mono's DataTable.Merge compares names by case.</summary>
        Private Function Fill(sql As String, timeout As Integer, values() As Object) As DataTable
            Dim dt As New DataTable
            Using cmd As SqliteCommand = CreateCommand(sql, timeout, values), reader As SqliteDataReader = cmd.ExecuteReader()
                For i As Integer = 0 To reader.FieldCount - 1
                    Dim name As String = reader.GetName(i).ToLowerInvariant
                    Dim unique As String = name
                    Dim n As Integer = 0
                    While dt.Columns.Contains(unique)
                        n += 1
                        unique = name & n
                    End While
                    Dim type As Type = reader.GetFieldType(i)
                    dt.Columns.Add(unique, If(type Is GetType(Object), GetType(String), type))
                Next
                While reader.Read()
                    Dim row(reader.FieldCount - 1) As Object
                    For i As Integer = 0 To reader.FieldCount - 1
                        Dim v As Object = reader.GetValue(i)
                        row(i) = If(IsDBNull(v) OrElse dt.Columns(i).DataType.IsInstanceOfType(v), v, Convert.ChangeType(v, dt.Columns(i).DataType, CultureInfo.InvariantCulture))
                    Next
                    dt.Rows.Add(row)
                End While
            End Using
            dt.AcceptChanges()
            Return dt
        End Function

        Private Function Execute(sql As String, timeout As Integer, values() As Object) As Integer
            Using cmd As SqliteCommand = CreateCommand(sql, timeout, values)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Private Function CreateCommand(sql As String, timeout As Integer, values() As Object) As SqliteCommand
            Dim cmd As New SqliteCommand(ToSqlite(sql), m_Connection) With {.CommandTimeout = timeout}
            If values IsNot Nothing Then
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
                Next
            End If
            Return cmd
        End Function

        ''' <summary>Rewrites what SQLite lacks; string literals are set aside first and put back last.</summary>
        Public Shared Function ToSqlite(sql As String) As String
            Dim literals As New List(Of String)
            Dim s As String = Regex.Replace(sql, "'(?:[^']|'')*'", Function(m)
                                                                        literals.Add(m.Value)
                                                                        Return ChrW(1) & (literals.Count - 1) & ChrW(1)
                                                                    End Function)
            Const opt As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
            s = Regex.Replace(s, "\b(dbo|\w+_dox)\.", "", opt)
            s = Regex.Replace(s, "\(\s*select\s+(.+?)\s+as\s+\[text\(\)\]\s+(from\s.+?)\s+for\s+xml\s+path\s*\(\s*\x01\d+\x01\s*\)\s*\)", "(select group_concat($1, '') $2)", opt)
            ' Every + becomes ||, so numbers are joined as text here, where SQL Server adds them
            ' when both sides are numeric.
            s = s.Replace("+", "||")
            ' The length in a type such as varchar(3) is dropped, so the value is not cut to that
            ' length here, unlike SQL Server.
            s = Regex.Replace(s, "\bconvert\s*\(\s*(\w+)\s*(\(\s*\d+\s*\))?\s*,", "t_convert('$1',", opt)
            s = Regex.Replace(s, "\b(left|right)\s*\(", "t_$1(", opt)
            Dim tables As New List(Of String)
            s = Regex.Replace(s, "\bdeclare\s+@(\w+)\s+(as\s+)?table\b", Function(m)
                                                                             tables.Add(m.Groups(1).Value)
                                                                             Return ";drop table if exists temp." & m.Groups(1).Value & ";create temp table " & m.Groups(1).Value
                                                                         End Function, opt)
            For Each t As String In tables
                s = Regex.Replace(s, "@" & t & "\b", t, opt)
            Next
            If tables.Count > 0 Then s = SplitStatements(s)
            Return Regex.Replace(s, "\x01(\d+)\x01", Function(m) literals(CInt(m.Groups(1).Value)))
        End Function

        ''' <summary>T-SQL runs a batch without separators: a ";" goes before each insert and before a
        ''' select at the outer level that no insert or union takes.</summary>
        Private Shared Function SplitStatements(s As String) As String
            Dim sb As New Text.StringBuilder
            Dim depth As Integer = 0
            Dim i As Integer = 0
            While i < s.Length
                Dim c As Char = s(i)
                If c = "("c Then depth += 1
                If c = ")"c Then depth -= 1
                If depth = 0 AndAlso (i = 0 OrElse Not Char.IsLetterOrDigit(s(i - 1)) AndAlso s(i - 1) <> "_"c) Then
                    Dim rest As String = s.Substring(i)
                    Dim before As String = sb.ToString.TrimEnd
                    If Regex.IsMatch(rest, "^insert\b", RegexOptions.IgnoreCase) OrElse
                       (Regex.IsMatch(rest, "^select\b", RegexOptions.IgnoreCase) AndAlso
                        Not Regex.IsMatch(before, "(\binsert\s+into\s+\w+\s*(\([^()]*\))?|\bunion(\s+all)?|;)$", RegexOptions.IgnoreCase)) Then
                        sb.Append(";")
                    End If
                End If
                sb.Append(c)
                i += 1
            End While
            Return sb.ToString
        End Function
    End Class

    <SqliteFunction(Name:="t_left", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class SqlLeft
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(0)) OrElse args(0) Is Nothing Then Return DBNull.Value
            Dim v As String = Convert.ToString(args(0), CultureInfo.InvariantCulture)
            ' A negative length gives an empty string here, where SQL Server's LEFT raises an
            ' error for it.
            Return v.Substring(0, Math.Max(0, Math.Min(v.Length, CInt(args(1)))))
        End Function
    End Class

    <SqliteFunction(Name:="t_right", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class SqlRight
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(0)) OrElse args(0) Is Nothing Then Return DBNull.Value
            Dim v As String = Convert.ToString(args(0), CultureInfo.InvariantCulture)
            ' As in t_left, a negative count gives an empty string here, where SQL Server's RIGHT
            ' raises an error.
            Dim n As Integer = Math.Max(0, Math.Min(v.Length, CInt(args(1))))
            Return v.Substring(v.Length - n)
        End Function
    End Class

    <SqliteFunction(Name:="len", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class SqlLen
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(0)) OrElse args(0) Is Nothing Then Return DBNull.Value
            Return Convert.ToString(args(0), CultureInfo.InvariantCulture).TrimEnd(" "c).Length
        End Function
    End Class

    <SqliteFunction(Name:="getdate", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Public Class SqlGetDate
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            ' Returns text to the whole second, where SQL Server's GETDATE returns a datetime
            ' value with fractional seconds.
            Return Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function
    End Class

    ''' <summary>A date stored as text "DD.MM.YYYY" (or the 8 digits DDMMYYYY) as a sortable date.</summary>
    <SqliteFunction(Name:="FromX8Date_DDMMYYYY", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class SqlFromX8Date
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Dim d As Date
            If Not IsDBNull(args(0)) AndAlso args(0) IsNot Nothing AndAlso
               Date.TryParseExact(args(0).ToString.Trim, {"dd.MM.yyyy", "ddMMyyyy", "d.M.yyyy"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                Return d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
            End If
            Return DBNull.Value
        End Function
    End Class

    ''' <summary>convert(type, value[, style]): text, or a date as sortable text ("yyyy-MM-dd[ HH:mm:ss]").</summary>
    <SqliteFunction(Name:="t_convert", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Public Class SqlConvert
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Dim value As Object = args(1)
            If IsDBNull(value) OrElse value Is Nothing Then Return DBNull.Value
            ' A third argument, the style, is never read here, while SQL Server's CONVERT uses it
            ' to choose the date or text format.
            Dim type As String = args(0).ToString.ToLowerInvariant
            ' Any target but date or datetime yields text, so convert(int, ...) gives a string
            ' here, unlike SQL Server, which returns a value of that type.
            If type <> "date" AndAlso type <> "datetime" Then Return Convert.ToString(value, CultureInfo.InvariantCulture)
            Dim d As Date
            ' Text that matches none of these formats gives NULL here, where SQL Server's CONVERT
            ' raises a conversion error.
            If Not Date.TryParseExact(value.ToString, {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd", "dd.MM.yyyy HH:mm:ss", "dd.MM.yyyy", "dd/MM/yyyy HH:mm:ss", "dd/MM/yyyy", "yyyy.MM.dd"},
                                      CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return DBNull.Value
            Return d.ToString(If(type = "date", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"), CultureInfo.InvariantCulture)
        End Function
    End Class
End Namespace
