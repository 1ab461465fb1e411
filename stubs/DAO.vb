' Stand-in for the DAO 3.6 COM library (Microsoft DAO, "Imports DAO"), which Mono cannot load (no COM).
' It works on the same file as stubs/OleDb.vb: the .mdb IS a SQLite database, opened through that
' stub's OleDbConnection (same path rules: backslashes, names without case; a missing file throws).
' Only what the program calls is here: DBEngine / DBEngineClass (Workspaces(0).OpenDatabase,
' SetOption, CompactDatabase = copy + VACUUM) and Database (Execute, Close, TableDefs(t).Fields(f).Size,
' Size read from the column's declared type as Jet would report it). Execute hands the SQL to
' OleDbCommand (same Jet translation), except ALTER TABLE t ALTER COLUMN c type, which SQLite lacks:
' the table is rebuilt with c's declared type changed. DAO's own errors are COMExceptions carrying
' DAO's error number (HRESULT &H800A0000 + number), as the interop raises them.

Namespace Global.DAO

    Public Enum SetOptionEnum
        dbMaxLocksPerFile = 62
    End Enum

    ' The engine. In the interop DBEngine is the interface and DBEngineClass its class, and the
    ' program creates both with New: here DBEngineClass inherits DBEngine.
    Public Class DBEngine
        Private ReadOnly mDefaut As New Workspace()

        ' Workspaces(0) (or "#Default Workspace#") is the default workspace, the only one.
        Public ReadOnly Property Workspaces(Item As Object) As Workspace
            Get
                If If(TypeOf Item Is String, String.Equals(CStr(Item), "#Default Workspace#", StringComparison.OrdinalIgnoreCase), Convert.ToInt32(Item) = 0) Then Return mDefaut
                Throw Erreur(3265, "Item not found in this collection.")
            End Get
        End Property

        ' Jet's tuning options: SQLite locks the whole file and has no lock limit, so a valid value is
        ' accepted and has no effect.
        Public Sub SetOption([Option] As SetOptionEnum, Value As Object)
            If Not IsNumeric(Value) Then Throw Erreur(3001, "Invalid argument.")
        End Sub

        ' Copies SrcName to DstName, which must not exist (DAO never overwrites), then VACUUMs the copy.
        Public Sub CompactDatabase(SrcName As String, DstName As String)
            Dim cible As String = Fichier(DstName)
            Call New Database(SrcName).Close() ' a missing file or an unrecognized format throws here
            If IO.File.Exists(cible) Then Throw Erreur(3204, "Database already exists.")
            IO.File.Copy(Fichier(SrcName), cible)
            Try
                Dim db As New Database(DstName)
                Try
                    db.Valeur("VACUUM", Nothing)
                Finally
                    db.Close()
                End Try
            Catch
                IO.File.Delete(cible)
                Throw
            End Try
        End Sub

        ' DAO's error number n as the interop raises it.
        Friend Shared Function Erreur(n As Integer, message As String) As Runtime.InteropServices.COMException
            Return New Runtime.InteropServices.COMException(message, &H800A0000 Or n)
        End Function
        ' The file of a DAO path, mapped as OleDb maps a Data Source.
        Friend Shared Function Fichier(nom As String) As String
            If String.IsNullOrWhiteSpace(nom) Then Throw Erreur(3001, "Invalid argument.")
            Return Global.System.Data.OleDb.OleDbConnection.Chemin(nom)
        End Function
    End Class

    Public Class DBEngineClass
        Inherits DBEngine
    End Class

    Public Class Workspace
        ' Opens a database file like DAO: a missing file or one that is not a database throws.
        Public Function OpenDatabase(Name As String) As Database
            Return New Database(Name)
        End Function
    End Class

    ' An open database: a stub OleDbConnection on the SQLite file.
    Public Class Database
        Private mConn As Global.System.Data.OleDb.OleDbConnection

        Friend Sub New(nom As String)
            If Not IO.File.Exists(DBEngine.Fichier(nom)) Then Throw DBEngine.Erreur(3024, "Could not find file '" & nom & "'.")
            Dim b As New Common.DbConnectionStringBuilder()
            b("Provider") = "Microsoft.Jet.OLEDB.4.0" : b("Data Source") = nom
            Dim c As New Global.System.Data.OleDb.OleDbConnection(b.ConnectionString)
            Try
                c.Open()
            Catch ex As Global.System.Data.OleDb.OleDbException
                Throw DBEngine.Erreur(If(ex.Message.StartsWith("Unrecognized", StringComparison.Ordinal), 3343, 3051), ex.Message)
            End Try
            mConn = c
        End Sub

        ' Closes the file; closing again does nothing.
        Public Sub Close()
            If mConn IsNot Nothing Then mConn.Close()
            mConn = Nothing
        End Sub

        ' Runs an action query or DDL; a plain SELECT is refused as DAO refuses it.
        Public Sub Execute(Query As String)
            Verifier()
            Const O As Text.RegularExpressions.RegexOptions = Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline
            If String.IsNullOrWhiteSpace(Query) Then Throw DBEngine.Erreur(3129, "Invalid SQL statement; expected 'DELETE', 'INSERT', 'PROCEDURE', 'SELECT', or 'UPDATE'.")
            If Text.RegularExpressions.Regex.IsMatch(Query, "^[\s(]*SELECT\b(?!.*\bINTO\b)", O) Then Throw DBEngine.Erreur(3065, "Cannot execute a select query.")
            Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(Query, "^\s*ALTER\s+TABLE\s+(\[[^\]]+\]|\w+)\s+ALTER\s+COLUMN\s+(\[[^\]]+\]|\w+)\s+(.+?)[\s;]*$", O)
            Try
                If m.Success Then
                    ChangerType(m.Groups(1).Value.Trim("["c, "]"c), m.Groups(2).Value.Trim("["c, "]"c), m.Groups(3).Value)
                Else
                    Using c As New Global.System.Data.OleDb.OleDbCommand(Query, mConn)
                        c.ExecuteNonQuery()
                    End Using
                End If
            Catch ex As Common.DbException
                Throw New Runtime.InteropServices.COMException(ex.Message, ex)
            End Try
        End Sub

        ' ALTER TABLE t ALTER COLUMN c type, in one transaction: a new table with the same columns (NOT NULL,
        ' DEFAULT and primary key kept) and c declared as type (Counter / AutoIncrement → INTEGER), the
        ' rows copied, the old table dropped, the new one renamed and the indexes made again. A lone
        ' INTEGER primary key is AUTOINCREMENT when it becomes a Counter or was one. CHECK, UNIQUE and
        ' FOREIGN KEY table constraints and triggers are not carried over.
        Private Sub ChangerType(table As String, colonne As String, type As String)
            Const I As Text.RegularExpressions.RegexOptions = Text.RegularExpressions.RegexOptions.IgnoreCase
            Dim compteur As Boolean = Text.RegularExpressions.Regex.IsMatch(type, "^(COUNTER|AUTOINCREMENT)\b", I)
            If compteur Then type = Text.RegularExpressions.Regex.Replace(type, "^\w+(\s*\(\s*\d+\s*,\s*\d+\s*\))?", "INTEGER")
            Dim creation As String = TryCast(Valeur("SELECT sql FROM sqlite_master WHERE type = 'table' AND name = ? COLLATE NOCASE", table), String)
            If creation Is Nothing Then Throw DBEngine.Erreur(3376, "Table '" & table & "' does not exist.")
            Dim index As New List(Of String), noms As New List(Of String), types As New List(Of String), defs As New List(Of String)
            Dim cles As New SortedList(Of Long, Integer), ici As Integer = -1
            Using c As Global.Mono.Data.Sqlite.SqliteCommand = Sqlite("SELECT sql FROM sqlite_master WHERE type = 'index' AND sql IS NOT NULL AND tbl_name = ? COLLATE NOCASE", table), r As Common.DbDataReader = c.ExecuteReader()
                While r.Read() : index.Add(r.GetString(0)) : End While
            End Using
            Using c As Global.Mono.Data.Sqlite.SqliteCommand = Sqlite("PRAGMA table_info([" & table & "])", Nothing), r As Common.DbDataReader = c.ExecuteReader()
                While r.Read() ' cid, name, type, notnull, dflt_value, pk
                    If String.Equals(r.GetString(1), colonne, StringComparison.OrdinalIgnoreCase) Then ici = noms.Count
                    If r.GetInt64(5) > 0 Then cles.Add(r.GetInt64(5), noms.Count)
                    noms.Add("[" & r.GetString(1) & "]") : types.Add(If(ici = noms.Count - 1, type, If(r.IsDBNull(2), "", r.GetString(2))))
                    defs.Add(noms.Last() & " " & types.Last() & If(r.GetInt64(3) <> 0, " NOT NULL", "") & If(r.IsDBNull(4), "", " DEFAULT (" & r.GetString(4) & ")"))
                End While
            End Using
            If ici < 0 Then Throw DBEngine.Erreur(3265, "Item not found in this collection.")
            If cles.Count = 1 AndAlso types(cles.Values(0)).Trim().Equals("INTEGER", StringComparison.OrdinalIgnoreCase) Then
                Dim k As Integer = cles.Values(0)
                defs(k) &= " PRIMARY KEY" & If((compteur AndAlso k = ici) OrElse Text.RegularExpressions.Regex.IsMatch(creation, "\bAUTOINCREMENT\b", I), " AUTOINCREMENT", "")
            ElseIf cles.Count > 0 Then
                defs.Add("PRIMARY KEY (" & String.Join(", ", cles.Values.Select(Function(k) noms(k))) & ")")
            End If
            Dim temp As String = "[~TMP" & table & "]", liste As String = String.Join(", ", noms)
            Dim ordres As New List(Of String) From {"CREATE TABLE " & temp & " (" & String.Join(", ", defs) & ")",
                "INSERT INTO " & temp & " (" & liste & ") SELECT " & liste & " FROM [" & table & "]",
                "DROP TABLE [" & table & "]", "ALTER TABLE " & temp & " RENAME TO [" & table & "]"}
            Valeur("PRAGMA legacy_alter_table = ON", Nothing) ' the rename leaves the views that name t as they are
            Try
                Using t As Global.Mono.Data.Sqlite.SqliteTransaction = mConn.Interne.BeginTransaction()
                    For Each sql As String In ordres.Concat(index)
                        Using c As Global.Mono.Data.Sqlite.SqliteCommand = Sqlite(sql, Nothing)
                            c.Transaction = t : c.ExecuteNonQuery()
                        End Using
                    Next
                    t.Commit()
                End Using
            Finally
                Valeur("PRAGMA legacy_alter_table = OFF", Nothing)
            End Try
        End Sub

        ' A SQLite command on the file, untranslated, with one positional value (or none).
        Friend Function Sqlite(sql As String, v As Object) As Global.Mono.Data.Sqlite.SqliteCommand
            Dim c As Global.Mono.Data.Sqlite.SqliteCommand = mConn.Interne.CreateCommand()
            c.CommandText = sql
            If v IsNot Nothing Then c.Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter() With {.Value = v})
            Return c
        End Function
        ' Runs it and returns the first value of its result (Nothing when none).
        Friend Function Valeur(sql As String, v As Object) As Object
            Using c As Global.Mono.Data.Sqlite.SqliteCommand = Sqlite(sql, v)
                Return c.ExecuteScalar()
            End Using
        End Function

        ' A table by name (without case, as Jet); Item not found otherwise.
        Public ReadOnly Property TableDefs(Name As String) As TableDef
            Get
                Verifier()
                Dim nom As String = TryCast(Valeur("SELECT name FROM sqlite_master WHERE type = 'table' AND name = ? COLLATE NOCASE", Name), String)
                If nom Is Nothing Then Throw DBEngine.Erreur(3265, "Item not found in this collection.")
                Return New TableDef(Me, nom)
            End Get
        End Property

        Private Sub Verifier()
            If mConn Is Nothing Then Throw DBEngine.Erreur(3420, "Object invalid or no longer set.")
        End Sub
    End Class

    Public Class TableDef
        Private ReadOnly mDb As Database
        Friend Sub New(db As Database, nom As String)
            mDb = db : Name = nom
        End Sub
        Public ReadOnly Property Name As String

        ' A column by name (without case), read from the table as it is now.
        Public ReadOnly Property Fields(Name As String) As Field
            Get
                Using c As Global.Mono.Data.Sqlite.SqliteCommand = mDb.Sqlite("PRAGMA table_info([" & Me.Name & "])", Nothing), r As Common.DbDataReader = c.ExecuteReader()
                    While r.Read()
                        If String.Equals(r.GetString(1), Name, StringComparison.OrdinalIgnoreCase) Then Return New Field(If(r.IsDBNull(2), "", r.GetString(2)))
                    End While
                End Using
                Throw DBEngine.Erreur(3265, "Item not found in this collection.")
            End Get
        End Property
    End Class

    Public Class Field
        Private ReadOnly mType As String
        Friend Sub New(type As String)
            mType = type
        End Sub

        ' Jet's size in bytes for the declared type: a text its length (255 when none), Memo and
        ' binary objects 0, GUID 16, numbers and dates their width. Jet's REAL is a Single.
        Public ReadOnly Property Size As Integer
            Get
                Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(mType, "^\s*(\w+)[^(]*(?:\(\s*(\d+))?")
                Dim t As String = m.Groups(1).Value.ToUpperInvariant(), n As Integer = If(m.Groups(2).Success, CInt(m.Groups(2).Value), -1)
                Select Case t
                    Case "GUID", "UNIQUEIDENTIFIER", "DECIMAL", "NUMERIC", "DEC" : Return 16
                    Case "COUNTER", "AUTOINCREMENT", "AUTONUMBER", "LONG", "INTEGER", "INT", "INTEGER4", "SINGLE", "REAL", "FLOAT4", "IEEESINGLE" : Return 4
                    Case "SHORT", "SMALLINT", "INTEGER2" : Return 2
                    Case "BYTE", "TINYINT", "INTEGER1", "BIT", "YESNO", "LOGICAL", "LOGICAL1", "BOOLEAN" : Return 1
                    Case "DOUBLE", "FLOAT", "FLOAT8", "IEEEDOUBLE", "NUMBER", "CURRENCY", "MONEY", "DATETIME", "DATE", "TIME", "TIMESTAMP" : Return 8
                    Case "MEMO", "LONGTEXT", "LONGCHAR", "NOTE", "NTEXT", "LONGBINARY", "OLEOBJECT", "GENERAL", "IMAGE", "BLOB" : Return 0
                    Case "BINARY", "VARBINARY" : Return If(n >= 0, n, 510)
                    Case Else : Return If(n >= 0, n, 255) ' TEXT, VARCHAR, CHAR … and an untyped column
                End Select
            End Get
        End Property
    End Class

End Namespace
