' Stand-in for SQL Server Compact (System.Data.SqlServerCe), which is native Windows code and
' cannot run here. It holds only the members that DoingLog calls and hands the program's SQL,
' unchanged, to SQLite through Mono.Data.Sqlite; the .sdf file is a SQLite database.
Namespace System.Data.SqlServerCe

    Public Class SqlCeException
        Inherits Common.DbException

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Friend Module SqlCeConnectionString
        ''' <summary>
        ''' "Data Source = C:\folder\file.sdf" gives the file's path, with Windows backslashes
        ''' turned into "/" for SQLite, which Mono's path mapping does not reach.
        ''' </summary>
        Public Function DataSource(ByVal connectionString As String) As String
            Return connectionString.Substring(connectionString.IndexOf("="c) + 1).Trim().Replace("\"c, "/"c)
        End Function
    End Module

    Public Class SqlCeConnection
        Private ReadOnly Path As String
        Friend ReadOnly Connection As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Path = DataSource(connectionString)
            Connection = New SqliteConnection("Data Source=" & Path)
        End Sub

        Public Sub Open()
            If Not IO.File.Exists(Path) Then
                Throw New SqlCeException("The database file cannot be found: " & Path)
            End If
            Try
                Connection.Open()
            Catch ex As SqliteException
                ' A file that is not a database is refused on opening, as SQL Server Compact does.
                Throw New SqlCeException(ex.Message)
            End Try
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub
    End Class

    Public Class SqlCeEngine
        Implements IDisposable

        Private ReadOnly Path As String

        Public Sub New(ByVal connectionString As String)
            Path = DataSource(connectionString)
        End Sub

        Public Sub CreateDatabase()
            If IO.File.Exists(Path) Then
                Throw New SqlCeException("The database file already exists: " & Path)
            End If
            SqliteConnection.CreateFile(Path)
        End Sub

        ''' <summary>Writes a compacted copy of the database to the destination.</summary>
        Public Sub Compact(ByVal destinationConnectionString As String)
            Using source As New SqliteConnection("Data Source=" & Path)
                source.Open()
                Using vacuum As New SqliteCommand("VACUUM INTO @destination", source)
                    vacuum.Parameters.AddWithValue("@destination", DataSource(destinationConnectionString))
                    vacuum.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeCommand
        Private ReadOnly Command As SqliteCommand

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            Command = New SqliteCommand(commandText, connection.Connection)
        End Sub

        Public Property CommandText As String
            Get
                Return Command.CommandText
            End Get
            Set(ByVal value As String)
                Command.CommandText = value
            End Set
        End Property

        Public Property CommandType As CommandType
            Get
                Return Command.CommandType
            End Get
            Set(ByVal value As CommandType)
                Command.CommandType = value
            End Set
        End Property

        Public ReadOnly Property Parameters As SqlCeParameterCollection
            Get
                Return New SqlCeParameterCollection(Command.Parameters)
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Return Command.ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As SqlCeDataReader
            Using reader As SqliteDataReader = Command.ExecuteReader()
                Return New SqlCeDataReader(reader)
            End Using
        End Function
    End Class

    Public Class SqlCeParameterCollection
        Private ReadOnly Parameters As SqliteParameterCollection

        Friend Sub New(ByVal parameters As SqliteParameterCollection)
            Me.Parameters = parameters
        End Sub

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Parameters.AddWithValue(parameterName, value)
        End Sub

        Public Sub Clear()
            Parameters.Clear()
        End Sub
    End Class

    ''' <summary>
    ''' Holds every row of the result, so that, as with SQL Server Compact, the command may run
    ''' other SQL and the connection may be closed while this reader is still open.
    ''' </summary>
    Public Class SqlCeDataReader
        Private ReadOnly Rows As New List(Of Dictionary(Of String, Object))
        Private Current As Integer = -1

        Friend Sub New(ByVal reader As SqliteDataReader)
            Do While reader.Read()
                Dim row As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For i As Integer = 0 To reader.FieldCount - 1
                    ' Mono.Data.Sqlite would parse a datetime column as ISO-8601: the text as
                    ' stored is handed on instead, for the program to parse.
                    If reader.IsDBNull(i) Then
                        row(reader.GetName(i)) = DBNull.Value
                    ElseIf String.Equals(reader.GetDataTypeName(i), "datetime", StringComparison.OrdinalIgnoreCase) Then
                        row(reader.GetName(i)) = reader.GetString(i)
                    Else
                        row(reader.GetName(i)) = reader.GetValue(i)
                    End If
                Next
                Rows.Add(row)
            Loop
        End Sub

        Public Function Read() As Boolean
            Current += 1
            Return Current < Rows.Count
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Rows(Current)(name)
            End Get
        End Property

        Public Sub Close()
        End Sub
    End Class

End Namespace
