' Stand-in for System.Data.OleDb (the Jet/Access provider) that keeps the data in a SQLite file
' through Mono.Data.Sqlite; compiled into the program, whose own types take precedence over the
' framework's. Mono's System.Data.OleDb throws NotImplementedException (even in finalizers).
' The .mdb named by the Jet connection string's Data Source IS a SQLite database in this port.
' The given SQL is passed through; Traduire rewrites only the Jet forms (#dates#, &, "text",
' DELETE *, @names, names such as 4Cat, and * ? in LIKE patterns; SELECT … INTO and COUNTER in
' CREATE TABLE: Tables), and Jet's InStr, Year, Month and MonthName are supplied as SQLite
' functions. Only what the program calls and what the Db* base classes require is here.

Namespace Global.System.Data.OleDb

    ' A connection to the Data Source of a Jet connection string, opened as a SQLite file.
    Public NotInheritable Class OleDbConnection
        Inherits Common.DbConnection

        Private mChaine As String = ""
        Private mEtat As ConnectionState = ConnectionState.Closed
        Friend Interne As Global.Mono.Data.Sqlite.SqliteConnection
        Friend Tx As OleDbTransaction                          ' the pending transaction
        Friend ReadOnly Lecteurs As New Collections.Generic.List(Of OleDbDataReader) ' the open readers
        Private Shared sFonctions As Boolean

        Public Sub New()
        End Sub
        Public Sub New(connectionString As String)
            mChaine = If(connectionString, "") ' checked at Open: the program builds some from hidden strings
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return mChaine
            End Get
            Set(value As String)
                If mEtat = ConnectionState.Open Then Throw New InvalidOperationException("Not allowed to change the 'ConnectionString' property. The connection's current state is open.")
                mChaine = If(value, "")
            End Set
        End Property
        Public Overrides ReadOnly Property Database As String = ""
        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Cle("Data Source")
            End Get
        End Property
        Public Overrides ReadOnly Property ServerVersion As String
            Get
                If mEtat <> ConnectionState.Open Then Throw New InvalidOperationException("Invalid operation. The connection is closed.")
                Return "04.00.0000"
            End Get
        End Property
        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return mEtat
            End Get
        End Property

        ' One key of the connection string ("" when absent or when the string is malformed).
        Private Function Cle(nom As String) As String
            Try
                Dim b As New Common.DbConnectionStringBuilder() With {.ConnectionString = mChaine}, v As Object = Nothing
                If b.TryGetValue(nom, v) Then Return CStr(v)
            Catch ex As ArgumentException
            End Try
            Return ""
        End Function

        ' The file of a Data Source: |DataDirectory| resolved, Windows separators turned into the OS's.
        Friend Shared Function Chemin(source As String) As String
            Dim p As String = source.Trim()
            If p.StartsWith("|DataDirectory|", StringComparison.OrdinalIgnoreCase) Then
                Dim d As String = TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String)
                p = IO.Path.Combine(If(d, AppDomain.CurrentDomain.BaseDirectory), p.Substring(15).TrimStart("\"c, "/"c))
            End If
            If IO.Path.DirectorySeparatorChar = "\"c Then Return p
            Return Reel(p.Replace("\"c, IO.Path.DirectorySeparatorChar))
        End Function

        ' Jet's file names ignore case: each part of the path that is not on disk as written is
        ' matched without case (SQLite opens the file natively, without MONO_IOMAP).
        Private Shared Function Reel(p As String) As String
            Dim parent As String = IO.Path.GetDirectoryName(p), nom As String = IO.Path.GetFileName(p)
            If parent Is Nothing OrElse nom = "" Then Return p
            parent = If(parent = "", ".", Reel(parent))
            Try
                Dim noms As String() = Array.ConvertAll(IO.Directory.GetFileSystemEntries(parent), Function(e) IO.Path.GetFileName(e))
                If Array.IndexOf(noms, nom) < 0 Then nom = If(Array.Find(noms, Function(e) String.Equals(e, nom, StringComparison.OrdinalIgnoreCase)), nom)
            Catch
            End Try
            Return IO.Path.Combine(parent, nom)
        End Function

        ' Opens the file like Jet: a missing file throws (it is never created), and so does a file
        ' that is not a SQLite database; an empty file is an empty database.
        Public Overrides Sub Open()
            If mEtat = ConnectionState.Open Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            If mChaine.Trim() = "" Then Throw New InvalidOperationException("The ConnectionString property has not been initialized.")
            Dim b As New Common.DbConnectionStringBuilder() With {.ConnectionString = mChaine} ' malformed: ArgumentException, as OleDb
            Dim source As String = Cle("Data Source"), fichier As String = If(source.Trim() = "", "", Chemin(source))
            If fichier = "" OrElse Not IO.File.Exists(fichier) Then Throw New OleDbException("Could not find file '" & source & "'.")
            Using f As New IO.FileStream(fichier, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                Dim t(15) As Byte
                If f.Length > 0 AndAlso (f.Read(t, 0, 16) < 16 OrElse Text.Encoding.ASCII.GetString(t, 0, 15) <> "SQLite format 3") Then Throw New OleDbException("Unrecognized database format '" & source & "'.")
            End Using
            If Not sFonctions Then
                For Each f As Type In {GetType(JetInStr), GetType(JetYear), GetType(JetMonth), GetType(JetMonthName)}
                    Global.Mono.Data.Sqlite.SqliteFunction.RegisterFunction(f)
                Next
                sFonctions = True
            End If
            Dim cs As New Global.Mono.Data.Sqlite.SqliteConnectionStringBuilder() With {.DataSource = fichier, .Version = 3, .FailIfMissing = True}
            Dim c As New Global.Mono.Data.Sqlite.SqliteConnection(cs.ToString())
            Try
                c.Open()
            Catch ex As Global.Mono.Data.Sqlite.SqliteException
                c.Dispose()
                Throw New OleDbException(ex.Message, ex)
            End Try
            Interne = c : mEtat = ConnectionState.Open
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        ' Closes the open readers, rolls back a pending transaction and closes the file; never throws.
        Public Overrides Sub Close()
            For Each r As OleDbDataReader In Lecteurs.ToArray()
                r.Close()
            Next
            If Tx IsNot Nothing Then Tx.Fin()
            Try
                If Interne IsNot Nothing Then Interne.Dispose()
            Catch
            End Try
            Interne = Nothing
            If mEtat = ConnectionState.Open Then
                mEtat = ConnectionState.Closed
                OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
            End If
        End Sub
        Protected Overrides Sub Dispose(disposing As Boolean)
            Try
                If disposing Then Close()
                MyBase.Dispose(disposing)
            Catch
            End Try
        End Sub
        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException("ChangeDatabase")
        End Sub

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function
        Protected Overrides Function CreateDbCommand() As Common.DbCommand
            Return CreateCommand()
        End Function

        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return BeginTransaction(Data.IsolationLevel.ReadCommitted)
        End Function
        Public Shadows Function BeginTransaction(isolationLevel As Data.IsolationLevel) As OleDbTransaction
            If mEtat <> ConnectionState.Open Then Throw New InvalidOperationException("BeginTransaction requires an open and available Connection. The connection's current state is closed.")
            If Tx IsNot Nothing Then Throw New InvalidOperationException("OleDbConnection does not support parallel transactions.")
            If isolationLevel = Data.IsolationLevel.Unspecified Then isolationLevel = Data.IsolationLevel.ReadCommitted
            Try ' a deferred SQLite transaction: the file is locked at the first write, as Jet locks pages
                Tx = New OleDbTransaction(Me, Interne.BeginTransaction(Data.IsolationLevel.ReadCommitted), isolationLevel)
            Catch ex As Global.Mono.Data.Sqlite.SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
            Return Tx
        End Function
        Protected Overrides Function BeginDbTransaction(isolationLevel As Data.IsolationLevel) As Common.DbTransaction
            Return BeginTransaction(isolationLevel)
        End Function

        ' OleDb's rule: while a transaction is pending, a command must carry it, and no other.
        Friend Sub VerifierTransaction(t As OleDbTransaction, methode As String)
            If Tx IsNot Nothing AndAlso t Is Nothing Then Throw New InvalidOperationException(methode & " requires the command to have a transaction when the connection assigned to the command is in a pending local transaction.  The Transaction property of the command has not been initialized.")
            If t IsNot Nothing AndAlso t IsNot Tx AndAlso (Tx IsNot Nothing OrElse t.Connection IsNot Nothing) Then Throw New InvalidOperationException("The transaction is either not associated with the current connection or has been completed.")
        End Sub
    End Class

    ' A local transaction of an OleDbConnection.
    Public NotInheritable Class OleDbTransaction
        Inherits Common.DbTransaction

        Private mConn As OleDbConnection
        Friend ReadOnly Interne As Global.Mono.Data.Sqlite.SqliteTransaction

        Friend Sub New(c As OleDbConnection, t As Global.Mono.Data.Sqlite.SqliteTransaction, niveau As Data.IsolationLevel)
            mConn = c : Interne = t : IsolationLevel = niveau
        End Sub

        Public Overrides ReadOnly Property IsolationLevel As Data.IsolationLevel
        Public Shadows ReadOnly Property Connection As OleDbConnection ' Nothing once completed
            Get
                Return mConn
            End Get
        End Property
        Protected Overrides ReadOnly Property DbConnection As Common.DbConnection
            Get
                Return mConn
            End Get
        End Property

        Public Overrides Sub Commit()
            Terminer(True)
        End Sub
        Public Overrides Sub Rollback()
            Terminer(False)
        End Sub
        Private Sub Terminer(valider As Boolean)
            If mConn Is Nothing Then Throw New InvalidOperationException("This OleDbTransaction has completed; it is no longer usable.")
            Try
                If valider Then Interne.Commit() Else Interne.Rollback()
            Catch ex As Global.Mono.Data.Sqlite.SqliteException
                Throw New OleDbException(ex.Message, ex)
            Finally
                Fin()
            End Try
        End Sub

        ' Marks the transaction completed; a SQLite transaction still pending is rolled back.
        Friend Sub Fin()
            If mConn IsNot Nothing AndAlso mConn.Tx Is Me Then mConn.Tx = Nothing
            mConn = Nothing
            Try
                Interne.Dispose()
            Catch
            End Try
        End Sub
        Protected Overrides Sub Dispose(disposing As Boolean)
            Try
                If disposing AndAlso mConn IsNot Nothing Then Fin()
                MyBase.Dispose(disposing)
            Catch
            End Try
        End Sub
    End Class

    ' A Jet SQL command, run on SQLite after Traduire, its parameters bound by position as OleDb does.
    Public NotInheritable Class OleDbCommand
        Inherits Common.DbCommand

        Private mTexte As String = ""
        Private mConn As OleDbConnection
        Private mTx As OleDbTransaction
        Private ReadOnly mParams As New OleDbParameterCollection()

        Public Sub New()
        End Sub
        Public Sub New(cmdText As String)
            CommandText = cmdText
        End Sub
        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText : mConn = connection
        End Sub
        Public Sub New(cmdText As String, connection As OleDbConnection, transaction As OleDbTransaction)
            CommandText = cmdText : mConn = connection : mTx = transaction
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return mTexte
            End Get
            Set(value As String)
                mTexte = If(value, "")
            End Set
        End Property
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean = True
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both
        Public Shadows Property Connection As OleDbConnection
            Get
                Return mConn
            End Get
            Set(value As OleDbConnection)
                mConn = value
            End Set
        End Property
        Protected Overrides Property DbConnection As Common.DbConnection
            Get
                Return mConn
            End Get
            Set(value As Common.DbConnection)
                mConn = DirectCast(value, OleDbConnection)
            End Set
        End Property
        Public Shadows Property Transaction As OleDbTransaction
            Get
                Return mTx
            End Get
            Set(value As OleDbTransaction)
                mTx = value
            End Set
        End Property
        Protected Overrides Property DbTransaction As Common.DbTransaction
            Get
                Return mTx
            End Get
            Set(value As Common.DbTransaction)
                mTx = DirectCast(value, OleDbTransaction)
            End Set
        End Property
        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return mParams
            End Get
        End Property
        Protected Overrides ReadOnly Property DbParameterCollection As Common.DbParameterCollection
            Get
                Return mParams
            End Get
        End Property
        Protected Overrides Function CreateDbParameter() As Common.DbParameter
            Return New OleDbParameter()
        End Function
        ''' <summary>
        ''' Cancel and Prepare do nothing in this stub, whereas OleDb's Cancel asks the provider to
        ''' stop a running command and its Prepare prepares the command on the provider.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub
        Public Overrides Sub Prepare()
        End Sub

        ' Checks the state as OleDb does and builds the SQLite command to run.
        Private Function Preparer(methode As String) As Global.Mono.Data.Sqlite.SqliteCommand
            If mConn Is Nothing Then Throw New InvalidOperationException(methode & ": Connection property has not been initialized.")
            If mConn.State <> ConnectionState.Open Then Throw New InvalidOperationException(methode & " requires an open and available Connection. The connection's current state is closed.")
            If mTexte.Trim() = "" Then Throw New InvalidOperationException(methode & ": CommandText property has not been initialized")
            mConn.VerifierTransaction(mTx, methode)
            Dim c As Global.Mono.Data.Sqlite.SqliteCommand = mConn.Interne.CreateCommand()
            ' Every CommandType other than Text is run here as SELECT * FROM [name], so
            ' StoredProcedure reads a table or view of that name, whereas OleDb hands such a
            ' command to the provider as a procedure call.
            c.CommandText = Tables(Traduire(If(CommandType = CommandType.Text, mTexte, "SELECT * FROM [" & mTexte & "]")))
            c.CommandTimeout = CommandTimeout
            If mTx IsNot Nothing AndAlso mTx Is mConn.Tx Then c.Transaction = mTx.Interne
            ' Only each parameter's Value is read here; DbType, Size and Direction are ignored,
            ' whereas OleDb converts the value to the parameter's declared type before binding and
            ' returns values to output parameters.
            For Each p As OleDbParameter In mParams
                c.Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter() With {.Value = Valeur(p.Value)}) ' unnamed: bound in order
            Next
            Return c
        End Function

        ' A parameter value as SQLite stores it: dates as Traduire writes them, odd objects as text.
        Private Shared Function Valeur(v As Object) As Object
            If v Is Nothing Then Return DBNull.Value
            Select Case Type.GetTypeCode(v.GetType())
                Case TypeCode.DateTime : Return TexteDate(CDate(v))
                Case TypeCode.Decimal : Return CDec(v).ToString(Globalization.CultureInfo.InvariantCulture)
                Case TypeCode.Char : Return v.ToString()
                Case TypeCode.Object : If TypeOf v Is Byte() OrElse TypeOf v Is Guid Then Return v Else Return v.ToString()
                Case Else : If TypeOf v Is [Enum] Then Return Convert.ToInt64(v) Else Return v
            End Select
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using c As Global.Mono.Data.Sqlite.SqliteCommand = Preparer("ExecuteNonQuery")
                Try
                    ' Jet keeps working after a table is dropped under a saved query; SQLite refuses
                    ' later schema changes while a view names a missing table: its views go with it.
                    Dim t As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(c.CommandText, "^\s*DROP\s+TABLE\s+\[?([^\]\s;]+)", Text.RegularExpressions.RegexOptions.IgnoreCase)
                    If t.Success Then
                        Dim Vues As New List(Of String)
                        Using v As Global.Mono.Data.Sqlite.SqliteCommand = c.Connection.CreateCommand()
                            v.CommandText = "SELECT name FROM sqlite_master WHERE type = 'view' AND sql LIKE '%' || ? || '%'"
                            v.Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter With {.Value = t.Groups(1).Value})
                            Using r = v.ExecuteReader()
                                While r.Read() : Vues.Add(r.GetString(0)) : End While
                            End Using
                            For Each Vue In Vues
                                v.Parameters.Clear()
                                v.CommandText = "DROP VIEW [" & Vue & "]"
                                v.ExecuteNonQuery()
                            Next
                        End Using
                    End If
                    Return c.ExecuteNonQuery()
                Catch ex As Global.Mono.Data.Sqlite.SqliteException
                    Throw New OleDbException(ex.Message, ex)
                End Try
            End Using
        End Function
        Public Overrides Function ExecuteScalar() As Object
            Using c As Global.Mono.Data.Sqlite.SqliteCommand = Preparer("ExecuteScalar")
                Try
                    Return c.ExecuteScalar()
                Catch ex As Global.Mono.Data.Sqlite.SqliteException
                    Throw New OleDbException(ex.Message, ex)
                End Try
            End Using
        End Function
        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function
        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Dim c As Global.Mono.Data.Sqlite.SqliteCommand = Preparer("ExecuteReader")
            Try
                Dim r As New OleDbDataReader(c.ExecuteReader(behavior And Not CommandBehavior.CloseConnection), c, mConn, (behavior And CommandBehavior.CloseConnection) <> 0)
                mConn.Lecteurs.Add(r)
                Return r
            Catch ex As Global.Mono.Data.Sqlite.SqliteException
                c.Dispose()
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function
        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As Common.DbDataReader
            Return ExecuteReader(behavior)
        End Function
        Protected Overrides Sub Dispose(disposing As Boolean)
            Try
                MyBase.Dispose(disposing)
            Catch
            End Try
        End Sub

        ' A date as Jet's #date# literals are written here: 'yyyy-MM-dd', with ' HH:mm:ss' when it has a time.
        Friend Shared Function TexteDate(d As Date) As String
            Return d.ToString(If(d.TimeOfDay = TimeSpan.Zero, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"), Globalization.CultureInfo.InvariantCulture)
        End Function

        ' Jet's statements that make a table, in SQLite's words: SELECT … INTO [t] FROM … → CREATE TABLE [t]
        ' AS SELECT … FROM … (a make-table query), and COUNTER (AutoNumber) in CREATE TABLE → INTEGER, so
        ' that "Id COUNTER PRIMARY KEY" numbers its rows as Jet does.
        Private Shared Function Tables(sql As String) As String
            Const O As Text.RegularExpressions.RegexOptions = Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline
            Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(sql, "^\s*SELECT\s+(.+?)\s+INTO\s+(\[[^\]]+\]|\w+)\s+(FROM\b.*)$", O)
            If m.Success Then Return "CREATE TABLE " & m.Groups(2).Value & " AS SELECT " & m.Groups(1).Value & " " & m.Groups(3).Value
            If Text.RegularExpressions.Regex.IsMatch(sql, "^\s*CREATE\s+TABLE\b", O) Then Return Text.RegularExpressions.Regex.Replace(sql, "\bCOUNTER\b", "INTEGER", O)
            Return sql
        End Function

        ' Rewrites the Jet forms of a SQL text for SQLite, outside quotes and [brackets]:
        ' #m/d/yyyy [time]# (or d/m/yyyy) → 'yyyy-MM-dd[ HH:mm:ss]', & → ||, "text" → 'text', DELETE * FROM → DELETE FROM,
        ' @name → ? (Jet binds by position), 4Cat (a name that begins with a digit) → [4Cat];
        ' and in the quoted pattern that follows LIKE, * → % and ? → _.
        Private Shared Function Traduire(sql As String) As String
            Dim sb As New Text.StringBuilder(sql.Length + 16), i As Integer = 0, n As Integer = sql.Length, motif As Boolean = False
            While i < n
                Dim c As Char = sql(i), j As Integer = i + 1
                If c = "'"c OrElse c = """"c Then ' a literal, '' or "" inside
                    Dim s As New Text.StringBuilder()
                    While j < n AndAlso Not (sql(j) = c AndAlso Not (j + 1 < n AndAlso sql(j + 1) = c))
                        s.Append(sql(j)) : j += If(sql(j) = c, 2, 1)
                    End While
                    Dim v As String = s.ToString()
                    If motif Then v = v.Replace("*"c, "%"c).Replace("?"c, "_"c)
                    sb.Append("'"c).Append(v.Replace("'", "''")).Append("'"c) : i = j + 1 : motif = False
                ElseIf c = "["c Then
                    j = sql.IndexOf("]"c, i) : If j < 0 Then j = n - 1
                    sb.Append(sql, i, j - i + 1) : i = j + 1 : motif = False
                ElseIf c = "#"c AndAlso sql.IndexOf("#"c, j) > 0 Then
                    j = sql.IndexOf("#"c, j)
                    Dim d As Date
                    ' Month first; a text that is no date so, such as 31/12/1960, is read day first, as Jet does.
                    If Date.TryParse(sql.Substring(i + 1, j - i - 1), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AllowWhiteSpaces, d) OrElse
                       Date.TryParse(sql.Substring(i + 1, j - i - 1), Globalization.CultureInfo.GetCultureInfo("fr-FR"), Globalization.DateTimeStyles.AllowWhiteSpaces, d) Then
                        sb.Append("'"c).Append(TexteDate(d)).Append("'"c) : i = j + 1
                    Else
                        sb.Append(c) : i += 1
                    End If
                    motif = False
                ElseIf c = "&"c Then
                    sb.Append("||") : i += 1 : motif = False
                ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse (c = "@"c AndAlso j < n AndAlso (Char.IsLetter(sql(j)) OrElse sql(j) = "_"c)) Then
                    While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c) : j += 1 : End While
                    Dim w As String = sql.Substring(i, j - i)
                    If c = "@"c Then
                        w = "?"
                    ElseIf Char.IsDigit(c) AndAlso Not Text.RegularExpressions.Regex.IsMatch(w, "^[0-9]+([eE][0-9]*)?$") Then
                        w = "[" & w & "]"
                    ElseIf w.Equals("DELETE", StringComparison.OrdinalIgnoreCase) Then
                        Dim k As Integer = j
                        While k < n AndAlso Char.IsWhiteSpace(sql(k)) : k += 1 : End While
                        If k < n AndAlso sql(k) = "*"c Then w &= " " : j = k + 1
                    End If
                    sb.Append(w) : i = j : motif = w.Equals("LIKE", StringComparison.OrdinalIgnoreCase)
                Else
                    sb.Append(c) : i += 1
                    If Not Char.IsWhiteSpace(c) Then motif = False
                End If
            End While
            Return sb.ToString()
        End Function
    End Class

    ' A forward-only reader of a SQLite result. The number and date getters convert (SQLite's
    ' integers are Int64 where Jet's Long is Int32); GetString wants text, as in OleDb.
    Public NotInheritable Class OleDbDataReader
        Inherits Common.DbDataReader

        Private ReadOnly mR As Global.Mono.Data.Sqlite.SqliteDataReader, mCmd As Global.Mono.Data.Sqlite.SqliteCommand
        Private ReadOnly mConn As OleDbConnection, mFermerConn As Boolean
        Private mFerme As Boolean
        Private Shared ReadOnly Inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture

        Friend Sub New(r As Global.Mono.Data.Sqlite.SqliteDataReader, c As Global.Mono.Data.Sqlite.SqliteCommand, conn As OleDbConnection, fermerConn As Boolean)
            mR = r : mCmd = c : mConn = conn : mFermerConn = fermerConn
        End Sub

        Public Overrides Sub Close()
            If mFerme Then Return
            mFerme = True
            Try
                mR.Close() : mCmd.Dispose()
            Catch
            End Try
            mConn.Lecteurs.Remove(Me)
            If mFermerConn Then mConn.Close()
        End Sub
        Protected Overrides Sub Dispose(disposing As Boolean)
            Try
                If disposing Then Close()
            Catch
            End Try
        End Sub

        Public Overrides ReadOnly Property Depth As Integer = 0
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return mFerme
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return mR.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return mR.HasRows
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return mR.RecordsAffected
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Function Read() As Boolean
            Try
                Return mR.Read()
            Catch ex As Global.Mono.Data.Sqlite.SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function
        Public Overrides Function NextResult() As Boolean
            Return mR.NextResult()
        End Function
        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return mR.GetValue(ordinal)
        End Function
        Public Overrides Function GetValues(values As Object()) As Integer
            Return mR.GetValues(values)
        End Function
        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return mR.IsDBNull(ordinal)
        End Function
        Public Overrides Function GetOrdinal(name As String) As Integer
            Dim k As Integer = mR.GetOrdinal(name)
            If k < 0 Then Throw New IndexOutOfRangeException(name)
            Return k
        End Function
        Public Overrides Function GetName(ordinal As Integer) As String
            Return mR.GetName(ordinal)
        End Function
        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return mR.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return mR.GetFieldType(ordinal)
        End Function
        Public Overrides Function GetSchemaTable() As DataTable
            Return mR.GetSchemaTable()
        End Function
        Public Overrides Function GetEnumerator() As Collections.IEnumerator
            Return New Common.DbEnumerator(Me)
        End Function
        Public Overrides Function GetString(ordinal As Integer) As String
            Return DirectCast(GetValue(ordinal), String) ' DBNull or a number: InvalidCastException
        End Function
        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal), Inv)
        End Function
        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal), Inv)
        End Function
        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal), Inv)
        End Function
        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal), Inv)
        End Function
        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal), Inv)
        End Function
        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal), Inv)
        End Function
        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal), Inv)
        End Function
        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal), Inv)
        End Function
        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal), Inv)
        End Function
        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return Convert.ToDateTime(GetValue(ordinal), Inv)
        End Function
        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return mR.GetGuid(ordinal)
        End Function
        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer As Byte(), bufferOffset As Integer, length As Integer) As Long
            Return mR.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer As Char(), bufferOffset As Integer, length As Integer) As Long
            Return mR.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
    End Class

    ' A parameter of an OleDbCommand. OleDb binds parameters by position: their names are not used.
    Public NotInheritable Class OleDbParameter
        Inherits Common.DbParameter

        Public Sub New()
        End Sub
        Public Sub New(name As String, value As Object)
            ParameterName = name : Me.Value = value
        End Sub

        Public Overrides Property DbType As Data.DbType = Data.DbType.Object
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object
        Public Overrides Sub ResetDbType()
            DbType = Data.DbType.Object
        End Sub
    End Class

    ' The parameters of an OleDbCommand, in order; several may share a name ("?").
    Public NotInheritable Class OleDbParameterCollection
        Inherits Common.DbParameterCollection

        Private ReadOnly L As New Collections.Generic.List(Of OleDbParameter)

        Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, value))
        End Function
        Public Overloads Function Add(value As OleDbParameter) As OleDbParameter
            L.Add(value)
            Return value
        End Function
        Public Overrides Function Add(value As Object) As Integer
            ' A null value is added here and later fails in Preparer, and one parameter may be
            ' added twice or to several collections; OleDb throws ArgumentNullException for null
            ' and ArgumentException for a parameter already in a collection.
            L.Add(DirectCast(value, OleDbParameter))
            Return L.Count - 1
        End Function
        Public Overrides Sub AddRange(values As Array)
            For Each v As Object In values : Add(v) : Next
        End Sub
        Public Overrides Sub Clear()
            L.Clear()
        End Sub
        Public Overrides Sub Insert(index As Integer, value As Object)
            L.Insert(index, DirectCast(value, OleDbParameter))
        End Sub
        Public Overrides Sub Remove(value As Object)
            ' A parameter that is not in the list is silently ignored here, unlike OleDb, which
            ' throws ArgumentException.
            L.Remove(DirectCast(value, OleDbParameter))
        End Sub
        Public Overrides Sub RemoveAt(index As Integer)
            L.RemoveAt(index)
        End Sub
        Public Overrides Sub RemoveAt(parameterName As String)
            ' A name that matches no parameter gives IndexOf -1, so List throws
            ' ArgumentOutOfRangeException here; GetParameter and SetParameter by name do the same.
            ' OleDb throws IndexOutOfRangeException instead.
            L.RemoveAt(IndexOf(parameterName))
        End Sub
        Public Overrides Function Contains(value As Object) As Boolean
            Return IndexOf(value) >= 0
        End Function
        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function
        Public Overrides Function IndexOf(value As Object) As Integer
            Return L.IndexOf(TryCast(value, OleDbParameter))
        End Function
        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return L.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(L, Collections.ICollection).CopyTo(array, index)
        End Sub
        Public Overrides Function GetEnumerator() As Collections.IEnumerator
            Return L.GetEnumerator()
        End Function
        Protected Overrides Function GetParameter(index As Integer) As Common.DbParameter
            Return L(index)
        End Function
        Protected Overrides Function GetParameter(parameterName As String) As Common.DbParameter
            Return L(IndexOf(parameterName))
        End Function
        Protected Overrides Sub SetParameter(index As Integer, value As Common.DbParameter)
            L(index) = DirectCast(value, OleDbParameter)
        End Sub
        Protected Overrides Sub SetParameter(parameterName As String, value As Common.DbParameter)
            L(IndexOf(parameterName)) = DirectCast(value, OleDbParameter)
        End Sub
        Public Overrides ReadOnly Property Count As Integer
            Get
                Return L.Count
            End Get
        End Property
        Public Overrides ReadOnly Property SyncRoot As Object = New Object()
        Public Overrides ReadOnly Property IsFixedSize As Boolean = False
        Public Overrides ReadOnly Property IsReadOnly As Boolean = False
        Public Overrides ReadOnly Property IsSynchronized As Boolean = False
    End Class

    ' The error that the data source returns: a SQLite error, or a missing or unrecognized file.
    Public NotInheritable Class OleDbException
        Inherits Common.DbException

        ''' <summary>
        ''' Unlike OleDb's exception, this one has no Errors collection; the message of the SQLite
        ''' error, or of the missing or unrecognized file, is its only detail.
        ''' </summary>
        Friend Sub New(message As String, Optional inner As Exception = Nothing)
            MyBase.New(message, inner)
            HResult = &H80004005 ' E_FAIL, as Jet reports
        End Sub
    End Class

    ' Jet's InStr([start,] string1, string2 [, compare]) in SQLite: 1-based position, 0 when absent,
    ' Null when an argument is Null; a text (case-insensitive) compare unless compare is 0.
    <Global.Mono.Data.Sqlite.SqliteFunction(Name:="InStr", Arguments:=-1, FuncType:=Global.Mono.Data.Sqlite.FunctionType.Scalar)>
    Friend NotInheritable Class JetInStr
        Inherits Global.Mono.Data.Sqlite.SqliteFunction

        Public Overrides Function Invoke(args As Object()) As Object
            Try
                If Array.Exists(args, Function(a) a Is Nothing OrElse TypeOf a Is DBNull) Then Return DBNull.Value
                Dim k As Integer = If(args.Length >= 3, 1, 0), debut As Integer = If(k = 1, Convert.ToInt32(args(0)), 1)
                Dim s1 As String = Convert.ToString(args(k), Globalization.CultureInfo.InvariantCulture)
                Dim s2 As String = Convert.ToString(args(k + 1), Globalization.CultureInfo.InvariantCulture)
                Dim mode As StringComparison = If(args.Length >= 4 AndAlso Convert.ToInt32(args(3)) = 0, StringComparison.Ordinal, StringComparison.CurrentCultureIgnoreCase)
                If debut < 1 Then Return DBNull.Value
                If s1.Length = 0 Then Return 0L
                If s2.Length = 0 Then Return CLng(debut)
                If debut > s1.Length Then Return 0L
                Return CLng(s1.IndexOf(s2, debut - 1, mode) + 1)
            Catch
                Return DBNull.Value ' no exception may cross SQLite's native callback
            End Try
        End Function
    End Class

    ' Jet's Year(date) and Month(date) in SQLite. A text argument is read as Jet reads it, as a date
    ' in the current culture (the program sets fr-FR); Null when the argument is Null or no date.
    <Global.Mono.Data.Sqlite.SqliteFunction(Name:="Year", Arguments:=1, FuncType:=Global.Mono.Data.Sqlite.FunctionType.Scalar)>
    Friend NotInheritable Class JetYear
        Inherits Global.Mono.Data.Sqlite.SqliteFunction

        Friend Shared Function LireDate(a As Object, ByRef d As Date) As Boolean
            If a Is Nothing OrElse TypeOf a Is DBNull Then Return False
            If TypeOf a Is Date Then d = CDate(a) : Return True
            Return Date.TryParse(Convert.ToString(a, Globalization.CultureInfo.InvariantCulture), Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.AllowWhiteSpaces, d)
        End Function

        Public Overrides Function Invoke(args As Object()) As Object
            Dim d As Date
            Try
                If LireDate(args(0), d) Then Return CLng(d.Year)
            Catch
            End Try
            Return DBNull.Value ' no exception may cross SQLite's native callback
        End Function
    End Class

    <Global.Mono.Data.Sqlite.SqliteFunction(Name:="Month", Arguments:=1, FuncType:=Global.Mono.Data.Sqlite.FunctionType.Scalar)>
    Friend NotInheritable Class JetMonth
        Inherits Global.Mono.Data.Sqlite.SqliteFunction

        Public Overrides Function Invoke(args As Object()) As Object
            Dim d As Date
            Try
                If JetYear.LireDate(args(0), d) Then Return CLng(d.Month)
            Catch
            End Try
            Return DBNull.Value
        End Function
    End Class

    ' Jet's MonthName(month) in SQLite: the full month name of the current culture, as Jet gives it
    ' ("mars" in French); Null when the argument is Null or not 1 to 12.
    <Global.Mono.Data.Sqlite.SqliteFunction(Name:="MonthName", Arguments:=1, FuncType:=Global.Mono.Data.Sqlite.FunctionType.Scalar)>
    Friend NotInheritable Class JetMonthName
        Inherits Global.Mono.Data.Sqlite.SqliteFunction

        Public Overrides Function Invoke(args As Object()) As Object
            Try
                If args(0) IsNot Nothing AndAlso Not TypeOf args(0) Is DBNull Then
                    Dim n As Integer = Convert.ToInt32(args(0), Globalization.CultureInfo.InvariantCulture)
                    If n >= 1 AndAlso n <= 12 Then Return Globalization.CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName(n)
                End If
            Catch
            End Try
            Return DBNull.Value
        End Function
    End Class

End Namespace
