' Stand-in for the Jet OLE DB provider (System.Data.OleDb) and JRO.JetEngine: the classes and members
' the program calls, handing its Jet SQL on to SQLite through Mono.Data.Sqlite.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable
        Friend Cn As SqliteConnection

        ''' <summary>
        ''' Only the Data Source of the connection string is used; the Provider and other keywords
        ''' that OleDbConnection would pass to the provider are dropped here.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            Cn = New SqliteConnection("Data Source=" & DataSource(connectionString))
        End Sub

        ' The Data Source of a Jet connection string, with its backslashes turned to "/".
        Friend Shared Function DataSource(ByVal connectionString As String) As String
            Return Regex.Match(connectionString, "Data Source=([^;]*)").Groups(1).Value.Replace("\", "/")
        End Function

        Public Sub Open()
            Cn.Open()
        End Sub

        Public Sub Close()
            Cn.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Cn.Dispose()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Cn.BeginTransaction())
        End Function

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function
    End Class

    Public Class OleDbTransaction
        Implements IDisposable
        Friend Tx As SqliteTransaction

        Friend Sub New(ByVal sqliteTx As SqliteTransaction)
            Tx = sqliteTx
        End Sub

        Public Sub Commit()
            Tx.Commit()
        End Sub

        Public Sub Rollback()
            Tx.Rollback()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Tx.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        Private Cmd As New SqliteCommand
        Private Sql As String
        Private CnValue As OleDbConnection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            Sql = cmdText
            Me.Connection = connection
        End Sub

        Public Property Connection As OleDbConnection
            Get
                Return CnValue
            End Get
            Set(ByVal value As OleDbConnection)
                ' Setting Nothing fails here on value.Cn, and likewise on value.Tx in Transaction,
                ' whereas OleDbCommand accepts Nothing for both.
                CnValue = value
                Cmd.Connection = value.Cn
            End Set
        End Property

        Public WriteOnly Property Transaction As OleDbTransaction
            Set(ByVal value As OleDbTransaction)
                Cmd.Transaction = value.Tx
            End Set
        End Property

        Public ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return New OleDbParameterCollection(Cmd)
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            ' JetSql rewrites the text before each run, so SQL that OleDb would pass to Jet
            ' unchanged reaches SQLite in another form; unlike OleDbCommand, this class has no
            ' CommandText to read back.
            Cmd.CommandText = JetSql(Cmd.Connection, Sql)
            Return Cmd.ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            Cmd.CommandText = JetSql(Cmd.Connection, Sql)
            Return Cmd.ExecuteScalar()
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Cmd.CommandText = JetSql(Cmd.Connection, Sql)
            Return New OleDbDataReader(Cmd.ExecuteReader())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Cmd.Dispose()
        End Sub

        ' Jet SQL as SQLite takes it: date literals #...# become text, and each "( Select * From ... Join
        ' ... ) As A" is opened up, innermost first, so that the tables inside stay visible to the outer
        ' query as they are in Jet; a reference A.col then names the source inside that holds col. A
        ' table that stands only inside a derived table "( Select ... From T ... ) As D" is reached as D.
        Friend Shared Function JetSql(ByVal cn As SqliteConnection, ByVal jet As String) As String
            Dim s As String = Regex.Replace(jet, "'[^']*'|#([^#']*)#", Function(m) If(m.Groups(1).Success, "'" & m.Groups(1).Value & "'", m.Value))
            Dim wrap As String = "\(\s*Select\s+\*\s+From\s"
            For k As Integer = Regex.Matches(s, wrap, RegexOptions.IgnoreCase).Count - 1 To 0 Step -1
                Dim w As Match = Regex.Matches(s, wrap, RegexOptions.IgnoreCase)(k)
                Dim e As Integer = w.Index, depth As Integer = 0
                Do
                    If s(e) = "("c Then depth += 1
                    If s(e) = ")"c Then depth -= 1
                    e += 1
                Loop Until depth = 0
                Dim body As String = s.Substring(w.Index + w.Length, e - 1 - w.Index - w.Length)
                Dim top As String = "From " & body
                Do While Regex.IsMatch(top, "\([^()]*\)")
                    top = Regex.Replace(top, "\([^()]*\)", "")
                Loop
                Dim a As Match = Regex.Match(s.Substring(e), "^\s*As\s+(\w+)", RegexOptions.IgnoreCase)
                If a.Success AndAlso Regex.IsMatch(top, "\bJoin\b", RegexOptions.IgnoreCase) Then
                    Dim srcs As New List(Of String)
                    For Each m As Match In Regex.Matches(top, "(?:From|Join)\s+(?:As\s+)?(\w+)", RegexOptions.IgnoreCase)
                        srcs.Add(m.Groups(1).Value)
                    Next
                    Dim old As String = s
                    s = s.Substring(0, w.Index) & body & s.Substring(e + a.Length)
                    s = Regex.Replace(s, "\b" & a.Groups(1).Value & "\.(\w+)", Function(r) srcs.Find(Function(n) Columns(cn, old, n).Contains(r.Groups(1).Value)) & "." & r.Groups(1).Value)
                End If
            Next
            For Each d As Match In Regex.Matches(s, "\(\s*Select\s+[^()]*?\s+From\s+(\w+)[^()]*\)\s*As\s+(\w+)", RegexOptions.IgnoreCase)
                If Regex.Matches(s, "(?:From|Join)\s+" & d.Groups(1).Value & "\b", RegexOptions.IgnoreCase).Count = 1 Then
                    s = Regex.Replace(s, "\b" & d.Groups(1).Value & "\.(?=\w)", d.Groups(2).Value & ".")
                End If
            Next
            Return s
        End Function

        ' The columns of a source: a derived table's select list (its table's, for "*"), or a table's.
        Private Shared Function Columns(ByVal cn As SqliteConnection, ByVal sql As String, ByVal source As String) As List(Of String)
            Dim d As Match = Regex.Match(sql, "\(\s*Select\s+([^()]*?)\s+From\s+(\w+)[^()]*\)\s*As\s+" & source & "\b", RegexOptions.IgnoreCase)
            Dim cols As New List(Of String)
            If d.Success AndAlso d.Groups(1).Value <> "*" Then
                For Each c As String In d.Groups(1).Value.Split(","c)
                    cols.Add(Regex.Match(c, "(\w+)\s*$").Groups(1).Value)
                Next
                Return cols
            End If
            Using c As New SqliteCommand("Select name From pragma_table_info(?)", cn)
                c.Parameters.Add(New SqliteParameter With {.Value = If(d.Success, d.Groups(2).Value, source)})
                Using r As SqliteDataReader = c.ExecuteReader()
                    While r.Read()
                        cols.Add(r.GetString(0))
                    End While
                End Using
            End Using
            Return cols
        End Function
    End Class

    ''' <summary>
    ''' Jet's "?" parameters are positional: each is bound in the order it is added, whatever its name.
    ''' </summary>
    Public Class OleDbParameterCollection
        Private Cmd As SqliteCommand

        Friend Sub New(ByVal command As SqliteCommand)
            Cmd = command
        End Sub

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            ' Unlike OleDbParameterCollection.AddWithValue, this returns nothing, so a caller
            ' cannot set the parameter's type afterwards.
            Cmd.Parameters.Add(New SqliteParameter With {.Value = value})
        End Sub
    End Class

    Public Class OleDbDataReader
        Private Rd As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Rd = reader
        End Sub

        Public Function Read() As Boolean
            Return Rd.Read()
        End Function

        Public Function GetValue(ByVal i As Integer) As Object
            Return Rd.GetValue(i)
        End Function

        Public Function GetInt32(ByVal i As Integer) As Integer
            ' CInt converts whatever SQLite holds, such as an Int64 or text;
            ' OleDbDataReader.GetInt32 does no conversion and throws InvalidCastException when the
            ' column is not Int32. GetDecimal and GetBoolean below convert in the same way.
            Return CInt(Rd.GetValue(i))
        End Function

        Public Function GetDecimal(ByVal i As Integer) As Decimal
            Return CDec(Rd.GetValue(i))
        End Function

        ' Dates are kept as the text the program wrote with Date.ToString.
        Public Function GetDateTime(ByVal i As Integer) As Date
            Return CDate(Rd.GetValue(i))
        End Function

        Public Function GetBoolean(ByVal i As Integer) As Boolean
            Return CBool(Rd.GetValue(i))
        End Function

        Public Sub Close()
            Rd.Close()
        End Sub
    End Class

End Namespace

Namespace Global.JRO

    Public Class JetEngine
        ' Writes a compacted copy of the first Data Source's database to the second one.
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal DestConnection As String)
            Using cn As New System.Data.OleDb.OleDbConnection(SourceConnection)
                cn.Open()
                ' Vacuum Into writes the compacted copy. Only the Data Source of each string is
                ' taken, so Jet options in the destination string, such as the engine type, are
                ' ignored.
                Using c As New SqliteCommand("Vacuum Into ?", cn.Cn)
                    c.Parameters.Add(New SqliteParameter With {.Value = System.Data.OleDb.OleDbConnection.DataSource(DestConnection)})
                    c.ExecuteNonQuery()
                End Using
            End Using
        End Sub
    End Class

End Namespace
