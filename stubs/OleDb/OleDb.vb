' Stand-in for the Access database engine (Jet/ACE, Provider=Microsoft.ACE.OLEDB.12.0) reached through
' System.Data.OleDb, whose classes throw NotImplementedException under Mono. The work is handed to SQLite
' through Mono.Data.Sqlite: a .mdb path names an SQLite file at the same path. Only the members the
' projects call are here, and only the Jet SQL they send is translated (positional ? parameters, #date#
' literals, True/False, Access CREATE TABLE). Values come back with Access types (Long Integer as Int32,
' Yes/No as Boolean, Date as DateTime); Yes/No is stored as 1/0 and a Date as 'yyyy-MM-dd HH:mm:ss' text.
' Compiled into each project that uses OleDb through stubs/OleDb/OleDb.props.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Class OleDbException
        Inherits DbException

        Public Sub New(ByVal message As String, Optional ByVal inner As Exception = Nothing)
            MyBase.New(message, inner)
        End Sub
    End Class

    Friend Class OleDbConnection
        Implements IDisposable

        Private mSqlite As SqliteConnection

        Public Property ConnectionString As String

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(mSqlite Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Friend ReadOnly Property Sqlite As SqliteConnection
            Get
                If mSqlite Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
                Return mSqlite
            End Get
        End Property

        ' Opens the SQLite file named by Data Source. A missing file fails as in Access; no empty database
        ' is made. With readers that hold no lock (below), a busy timeout lets several connections on one
        ' file read and write at once.
        Public Sub Open()
            If mSqlite IsNot Nothing Then Throw New InvalidOperationException("The connection was not closed.")
            Dim source As String = DataSource(ConnectionString)
            Dim path As String = MapPath(source)
            If Not File.Exists(path) Then Throw New OleDbException("Could not find file '" & source & "'.")
            Dim builder As New SqliteConnectionStringBuilder()
            builder.DataSource = path
            builder.FailIfMissing = True
            builder.DefaultTimeout = 30
            Dim connection As New SqliteConnection(builder.ToString())
            Try
                connection.Open()
                Using pragma As New SqliteCommand("PRAGMA busy_timeout=30000", connection)
                    pragma.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                connection.Dispose()
                Throw New OleDbException(ex.Message, ex)
            End Try
            mSqlite = connection
        End Sub

        Public Sub Close()
            If mSqlite IsNot Nothing Then mSqlite.Dispose()
            mSqlite = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        ''' <summary>
        ''' Only Data Source is read; Provider, a database password, Mode and every other key are
        ''' ignored, whereas OleDbConnection hands them to the provider and rejects a connection
        ''' string that names no Provider.
        ''' </summary>
        Private Shared Function DataSource(ByVal connectionString As String) As String
            For Each pair As String In If(connectionString, "").Split(";"c)
                Dim eq As Integer = pair.IndexOf("="c)
                If eq > 0 AndAlso String.Equals(pair.Substring(0, eq).Trim(), "Data Source", StringComparison.OrdinalIgnoreCase) Then
                    Return pair.Substring(eq + 1).Trim().Trim(""""c)
                End If
            Next
            Return ""
        End Function

        ' Native SQLite does not see MONO_IOMAP: \ becomes /, a drive letter is dropped, and a segment
        ' missing in that case takes the existing entry whose name matches case-insensitively.
        Private Shared Function MapPath(ByVal source As String) As String
            Dim p As String = source.Replace("\"c, "/"c)
            If p.Length >= 2 AndAlso p(1) = ":"c Then p = p.Substring(2)
            Dim current As String = If(p.StartsWith("/"), "/", Directory.GetCurrentDirectory())
            For Each part As String In p.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim found As String = Nothing
                Try
                    For Each entry As String In Directory.GetFileSystemEntries(current)
                        Dim name As String = System.IO.Path.GetFileName(entry)
                        If name = part Then
                            found = name
                            Exit For
                        ElseIf found Is Nothing AndAlso String.Equals(name, part, StringComparison.OrdinalIgnoreCase) Then
                            found = name
                        End If
                    Next
                Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                End Try
                current = System.IO.Path.Combine(current, If(found, part))
            Next
            Return current
        End Function
    End Class

    Friend Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
    End Class

    ' Jet binds parameters by position; their names are not used.
    Friend Class OleDbParameterCollection
        Private ReadOnly mItems As New List(Of OleDbParameter)

        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
            Dim parameter As New OleDbParameter(name, value)
            mItems.Add(parameter)
            Return parameter
        End Function

        Public Sub Clear()
            mItems.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As OleDbParameter
            Get
                Return mItems(index)
            End Get
        End Property
    End Class

    Friend Class OleDbCommand
        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            CommandText = sql
            Me.Connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using command As SqliteCommand = Prepare()
                Try
                    Return command.ExecuteNonQuery()
                Catch ex As SqliteException
                    Throw New OleDbException(ex.Message, ex)
                End Try
            End Using
        End Function

        ' Nothing when there is no row, DBNull for a NULL.
        Public Function ExecuteScalar() As Object
            Dim reader As OleDbDataReader = ExecuteReader()
            If reader.Read() Then Return reader.GetValue(0)
            Return Nothing
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Using command As SqliteCommand = Prepare()
                Try
                    Using reader As SqliteDataReader = command.ExecuteReader()
                        Return New OleDbDataReader(reader)
                    End Using
                Catch ex As SqliteException
                    Throw New OleDbException(ex.Message, ex)
                End Try
            End Using
        End Function

        Private Function Prepare() As SqliteCommand
            If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("The command needs an open connection.")
            End If
            Dim marks As Integer
            Dim command As New SqliteCommand(Translate(CommandText, marks), Connection.Sqlite)
            If Parameters.Count < marks Then
                command.Dispose()
                Throw New OleDbException("No value given for one or more required parameters.")
            End If
            For i As Integer = 1 To marks
                command.Parameters.AddWithValue("@p" & i, SqliteValue(Parameters(i - 1).Value))
            Next
            Return command
        End Function

        Private Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"

        ' Jet SQL to SQLite, outside quoted text: ? to @p1, @p2...; #date# to 'yyyy-MM-dd HH:mm:ss';
        ' True/False to 1/0; 1and to 1 and; in CREATE TABLE, text columns compare without case as Jet does.
        Private Shared Function Translate(ByVal sql As String, ByRef marks As Integer) As String
            Dim sb As New StringBuilder()
            Dim i As Integer = 0
            marks = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                Dim j As Integer = i + 1
                If c = "'"c OrElse c = "["c Then
                    Dim closing As Char = If(c = "'"c, "'"c, "]"c)
                    While j < sql.Length AndAlso (sql(j) <> closing OrElse (c = "'"c AndAlso j + 1 < sql.Length AndAlso sql(j + 1) = "'"c))
                        j += If(sql(j) = closing, 2, 1)
                    End While
                    j = Math.Min(j + 1, sql.Length)
                    sb.Append(sql, i, j - i)
                ElseIf c = "?"c Then
                    marks += 1
                    sb.Append("@p" & marks)
                ElseIf c = "#"c AndAlso sql.IndexOf("#"c, j) > 0 Then
                    Dim last As Integer = sql.IndexOf("#"c, j)
                    Dim d As DateTime
                    If DateTime.TryParse(sql.Substring(j, last - j), CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                        sb.Append("'" & d.ToString(DateFormat, CultureInfo.InvariantCulture) & "'")
                        j = last + 1
                    Else
                        sb.Append(c)
                    End If
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                        j += 1
                    End While
                    Dim word As String = sql.Substring(i, j - i)
                    ' True becomes 1 and False 0 here, while Jet's True is -1, so SQL that
                    ' compares a Yes/No column with -1 or sums one gives other results than in
                    ' Access.
                    If String.Equals(word, "True", StringComparison.OrdinalIgnoreCase) Then word = "1"
                    If String.Equals(word, "False", StringComparison.OrdinalIgnoreCase) Then word = "0"
                    sb.Append(word)
                ElseIf Char.IsDigit(c) Then
                    While j < sql.Length AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c)
                        j += 1
                    End While
                    sb.Append(sql, i, j - i)
                    If String.Compare(sql, j, "and", 0, 3, StringComparison.OrdinalIgnoreCase) = 0 Then sb.Append(" ")
                Else
                    ' Operators are copied as they stand, so & joins text in Jet but is a bitwise
                    ' AND once SQLite runs the statement.
                    sb.Append(c)
                End If
                i = j
            End While
            Dim result As String = sb.ToString()
            If Regex.IsMatch(result, "^\s*create\s+table\b", RegexOptions.IgnoreCase) Then
                ' NOCASE folds only the ASCII letters, so an accented capital still differs from
                ' its small letter, where Jet compares text without case for every letter.
                result = Regex.Replace(result, "(?<=[\w\]]\s+)(n?char|n?varchar|text|memo|longtext|string)\b(\s*\(\s*\d+\s*\))?", "$0 COLLATE NOCASE", RegexOptions.IgnoreCase)
            End If
            Return result
        End Function

        ' A Boolean is stored as 1/0 so that col=True matches it, a date as text like a #date# literal.
        Private Shared Function SqliteValue(ByVal value As Object) As Object
            ' Nothing is bound here as NULL, whereas OleDb treats a parameter whose Value is
            ' Nothing as given no value, which Jet rejects.
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
            If TypeOf value Is Boolean Then Return If(CBool(value), 1, 0)
            If TypeOf value Is DateTime Then Return CDate(value).ToString(DateFormat, CultureInfo.InvariantCulture)
            ' A Decimal is bound as Double, so digits past a Double's precision are lost, while
            ' OleDb binds it as a decimal that a Currency or Decimal column keeps exactly.
            If TypeOf value Is Decimal Then Return Convert.ToDouble(value)
            If TypeOf value Is Char Then Return value.ToString()
            Return value
        End Function
    End Class

    ' Reads every row when the command runs, so that no SQLite read stays open to block a write made
    ' meanwhile on this or another connection (Jet readers left open do not block writers).
    Friend Class OleDbDataReader
        Private ReadOnly mNames As String()
        Friend ReadOnly Types As Type()
        Private ReadOnly mRows As New List(Of Object())
        Private mRow As Integer = -1

        Friend Sub New(ByVal reader As SqliteDataReader)
            ReDim mNames(reader.FieldCount - 1)
            ReDim Types(reader.FieldCount - 1)
            For i As Integer = 0 To mNames.Length - 1
                mNames(i) = reader.GetName(i)
                Types(i) = AccessType(reader.GetDataTypeName(i))
            Next
            While reader.Read()
                Dim values(mNames.Length - 1) As Object
                For i As Integer = 0 To mNames.Length - 1
                    values(i) = AccessValue(reader.GetValue(i), Types(i))
                Next
                mRows.Add(values)
            End While
        End Sub

        Public Function Read() As Boolean
            mRow += 1
            Return mRow < mRows.Count
        End Function

        Public ReadOnly Property FieldCount As Integer
            Get
                Return mNames.Length
            End Get
        End Property

        Public Function GetName(ByVal i As Integer) As String
            Return mNames(i)
        End Function

        ''' <summary>
        ''' Before the first Read, or after Read has returned False, the list index is out of range
        ''' and this throws ArgumentOutOfRangeException, where OleDbDataReader throws
        ''' InvalidOperationException.
        ''' </summary>
        Public Function GetValue(ByVal i As Integer) As Object
            Return mRows(mRow)(i)
        End Function

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return GetValue(i)
            End Get
        End Property

        ' The Access type of a column from its declared SQLite type; Nothing for an expression.
        Private Shared Function AccessType(ByVal declared As String) As Type
            Dim name As String = If(declared, "").ToUpperInvariant()
            If name = "" Then Return Nothing
            If name.Contains("BOOL") OrElse name.StartsWith("BIT") OrElse name = "YESNO" OrElse name = "LOGICAL" Then Return GetType(Boolean)
            If name.Contains("DATE") OrElse name.Contains("TIME") Then Return GetType(DateTime)
            ' SMALLINT, TINYINT and the like also contain INT and come back as Int32, and BYTE
            ' matches nothing, so its Int64 value becomes Int32 too, where OleDb gives Int16 for
            ' an Access Integer and Byte for a Byte column.
            If name.Contains("INT") OrElse name = "COUNTER" OrElse name = "AUTOINCREMENT" OrElse name = "LONG" Then Return GetType(Integer)
            If name.Contains("CHAR") OrElse name.Contains("TEXT") OrElse name.Contains("MEMO") OrElse name.Contains("CLOB") Then Return GetType(String)
            ' Currency, Decimal and Single columns all come back as Double, where OleDb gives
            ' Decimal for Currency and Decimal columns and Single for a Single column.
            If name.Contains("REAL") OrElse name.Contains("FLOA") OrElse name.Contains("DOUB") OrElse name.Contains("NUM") OrElse
                name.Contains("DEC") OrElse name = "SINGLE" OrElse name = "CURRENCY" OrElse name = "MONEY" Then Return GetType(Double)
            Return Nothing
        End Function

        ' SQLite's Int64 becomes Int32 as Access gives a Long Integer (COUNT(*) too).
        Private Shared Function AccessValue(ByVal value As Object, ByVal target As Type) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
            If target Is Nothing Then target = If(TypeOf value Is Long, GetType(Integer), value.GetType())
            If target Is GetType(Integer) AndAlso TypeOf value Is Long AndAlso
                (CLng(value) > Integer.MaxValue OrElse CLng(value) < Integer.MinValue) Then Return value
            Try
                Return Convert.ChangeType(value, target, CultureInfo.InvariantCulture)
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException
                Return value
            End Try
        End Function
    End Class

    Friend Class OleDbDataAdapter
        Implements IDisposable

        Public Property SelectCommand As OleDbCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal command As OleDbCommand)
            SelectCommand = command
        End Sub

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            SelectCommand = New OleDbCommand(sql, connection)
        End Sub

        Public Sub New(ByVal sql As String, ByVal connectionString As String)
            SelectCommand = New OleDbCommand(sql, New OleDbConnection(connectionString))
        End Sub

        Public Function Fill(ByVal table As DataTable) As Integer
            Return Run(Function(reader) Load(table, reader))
        End Function

        ' A statement that gives no columns (an UPDATE run through Fill) adds no table.
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Return Run(Function(reader) If(reader.FieldCount = 0, 0,
                Load(If(dataSet.Tables(srcTable), dataSet.Tables.Add(srcTable)), reader)))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' As DbDataAdapter: a closed connection is opened for the Fill and closed again.
        Private Function Run(ByVal fillFrom As Func(Of OleDbDataReader, Integer)) As Integer
            ' With no SelectCommand this fails with a NullReferenceException, where
            ' DbDataAdapter.Fill throws InvalidOperationException.
            Dim connection As OleDbConnection = SelectCommand.Connection
            Dim opened As Boolean = connection IsNot Nothing AndAlso connection.State = ConnectionState.Closed
            If opened Then connection.Open()
            Try
                Return fillFrom(SelectCommand.ExecuteReader())
            Finally
                If opened Then connection.Close()
            End Try
        End Function

        ' Columns are matched by name (added when missing, a repeated name numbered as DbDataAdapter
        ' does); an expression column takes the type of its first value.
        Private Shared Function Load(ByVal table As DataTable, ByVal reader As OleDbDataReader) As Integer
            Dim count As Integer = reader.FieldCount
            Dim names(count - 1) As String
            Dim types(count - 1) As Type
            Dim used As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To count - 1
                names(i) = reader.GetName(i)
                Dim suffix As Integer = 0
                While Not used.Add(names(i) & If(suffix = 0, "", suffix.ToString()))
                    suffix += 1
                End While
                If suffix > 0 Then names(i) &= suffix.ToString()
                types(i) = reader.Types(i)
            Next
            Dim rows As New List(Of Object())
            While reader.Read()
                Dim values(count - 1) As Object
                For i As Integer = 0 To count - 1
                    values(i) = reader.GetValue(i)
                    If types(i) Is Nothing AndAlso Not TypeOf values(i) Is DBNull Then types(i) = values(i).GetType()
                Next
                rows.Add(values)
            End While
            Dim ordinals(count - 1) As Integer
            For i As Integer = 0 To count - 1
                If Not table.Columns.Contains(names(i)) Then table.Columns.Add(names(i), If(types(i), GetType(String)))
                ordinals(i) = table.Columns(names(i)).Ordinal
            Next
            table.BeginLoadData()
            For Each values As Object() In rows
                Dim row(table.Columns.Count - 1) As Object
                For i As Integer = 0 To count - 1
                    row(ordinals(i)) = values(i)
                Next
                table.LoadDataRow(row, True)
            Next
            table.EndLoadData()
            Return rows.Count
        End Function
    End Class

End Namespace
