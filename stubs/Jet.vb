' Stand-in for the Jet database engine (Access .mdb files) as the program reaches it through ADODB
' (COM) and System.Data.OleDb, none of which can be had here. It holds only the members that the
' program uses. The Data Source of a Jet connection string names an SQLite file, opened through
' Mono.Data.Sqlite, and the SQL that the program gives is run there with the parts of Jet's dialect
' that it uses: CDate() and Format() as Visual Basic's, #MM/dd/yyyy# date literals, DELETE * FROM
' and double-quoted strings. A database error reaches the caller as an exception, as Jet's does.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.ADODB

    Public Class Connection
        Friend Database As SqliteConnection
        Private transaction As SqliteTransaction
        Public Property ConnectionString As String

        Public Sub Open()
            Database = Jet.Open(ConnectionString)
        End Sub

        Public Sub Close()
            Database.Close()
            Database = Nothing
        End Sub

        ''' <summary>
        ''' 1 (adStateOpen) while open, else 0 (adStateClosed).
        ''' </summary>
        Public ReadOnly Property State As Integer
            Get
                Return If(Database Is Nothing, 0, 1)
            End Get
        End Property

        Public Sub BeginTrans()
            transaction = Database.BeginTransaction()
        End Sub

        Public Sub CommitTrans()
            transaction.Commit()
        End Sub

        Public Sub RollbackTrans()
            transaction.Rollback()
        End Sub
    End Class

    Public Class Command
        Public Property CommandText As String
        Public Property ActiveConnection As Connection

        Public Sub Execute()
            Using command As SqliteCommand = ActiveConnection.Database.CreateCommand()
                command.CommandText = Jet.Translate(CommandText)
                command.ExecuteNonQuery()
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' The Settings dialog declares one and never uses it.
    ''' </summary>
    Public Class Recordset
    End Class

    Friend NotInheritable Class Jet
        Private Shared ReadOnly Token As New Regex("'(?:[^']|'')*'|""(?:[^""]|"""")*""|#[^#]*#")

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetCDate))
            SqliteFunction.RegisterFunction(GetType(JetFormat))
        End Sub

        ''' <summary>
        ''' Opens the file that the connection string's Data Source names; a missing file fails.
        ''' </summary>
        Friend Shared Function Open(ByVal connectionString As String) As SqliteConnection
            Dim builder As New SqliteConnectionStringBuilder()
            builder.DataSource = Regex.Match(connectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            builder.FailIfMissing = True
            Dim database As New SqliteConnection(builder.ConnectionString)
            database.Open()
            Return database
        End Function

        ''' <summary>
        ''' Jet SQL to SQLite: double-quoted strings become single-quoted, a #date# literal becomes
        ''' the text that CDate() gives, so that the two compare, and DELETE * FROM loses its star.
        ''' </summary>
        Friend Shared Function Translate(ByVal sql As String) As String
            sql = Regex.Replace(sql, "^\s*DELETE\s+\*\s*FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            Return Token.Replace(sql, AddressOf TranslateToken)
        End Function

        Private Shared Function TranslateToken(ByVal token As Match) As String
            Dim inner As String = token.Value.Substring(1, token.Length - 2)
            Select Case token.Value(0)
                Case """"c
                    Return "'" & inner.Replace("""""", """").Replace("'", "''") & "'"
                Case "#"c
                    Return "'" & DateText(Date.Parse(inner, CultureInfo.InvariantCulture)) & "'"
                Case Else
                    Return token.Value
            End Select
        End Function

        Friend Shared Function DateText(ByVal value As Date) As String
            Return value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function
    End Class

    ''' <summary>
    ''' Jet's CDate(): a date as sortable text, so that it compares with a #date# literal.
    ''' </summary>
    <SqliteFunction(Name:="CDate", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetCDate
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Try
                Return Jet.DateText(CDate(args(0)))
            Catch ex As Exception
                Return ex
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Jet's Format(): a text that is a date is formatted as the date.
    ''' </summary>
    <SqliteFunction(Name:="Format", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetFormat
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Try
                If IsDate(args(0)) Then Return Format(CDate(args(0)), CStr(args(1)))
                Return Format(args(0), CStr(args(1)))
            Catch ex As Exception
                Return ex
            End Try
        End Function
    End Class

End Namespace

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        ''' <summary>
        ''' The one schema that this stand-in serves.
        ''' </summary>
        Public Shared ReadOnly Columns As Guid = Guid.NewGuid()
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Private ReadOnly connectionString As String
        Private database As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Me.connectionString = connectionString
        End Sub

        Public Sub Open()
            database = ADODB.Jet.Open(connectionString)
        End Sub

        ''' <summary>
        ''' For OleDbSchemaGuid.Columns: a row for each column of each table, or of the table that
        ''' the third restriction names.
        ''' </summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions() As Object) As DataTable
            Dim columns As New DataTable("Columns")
            columns.Columns.Add("TABLE_NAME")
            columns.Columns.Add("COLUMN_NAME")
            Using command As SqliteCommand = database.CreateCommand()
                command.CommandText = "SELECT m.name, p.name FROM sqlite_master m JOIN pragma_table_info(m.name) p " &
                    "WHERE m.type = 'table' AND (@table IS NULL OR m.name = @table COLLATE NOCASE)"
                command.Parameters.AddWithValue("@table", If(restrictions(2), DBNull.Value))
                Using reader As SqliteDataReader = command.ExecuteReader()
                    While reader.Read()
                        columns.Rows.Add(reader.GetString(0), reader.GetString(1))
                    End While
                End Using
            End Using
            Return columns
        End Function

        Public Sub Close()
            database.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            database.Dispose()
        End Sub
    End Class

End Namespace
