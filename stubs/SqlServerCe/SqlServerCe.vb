' Stand-in for SQL Server Compact's System.Data.SqlServerCe, which cannot be had here.
' Only the members that the program calls, each handing on to SQLite (Mono.Data.Sqlite):
' Database1.sdf is an SQLite file.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Implements IDisposable

        Friend ReadOnly Inner As New SqliteConnection()

        Public Sub New()
        End Sub

        ''' <summary>"Data Source=&lt;path&gt;;" as the program writes it; the file must exist, as for SQL Server Compact.</summary>
        Public Property ConnectionString As String
            Get
                Return Inner.ConnectionString
            End Get
            Set(value As String)
                ' The getter hands back the string with FailIfMissing=True; added to it. SQL
                ' Server Compact's connection hands back the string as it was set.
                Inner.ConnectionString = value & "FailIfMissing=True;"
            End Set
        End Property

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class SqlCeParameterCollection
        Private ReadOnly _command As SqliteCommand

        Friend Sub New(command As SqliteCommand)
            _command = command
        End Sub

        ''' <summary>
        ''' Returns a DbParameter, where the public SqlCeParameterCollection.AddWithValue returns a
        ''' SqlCeParameter.
        ''' </summary>
        Public Function AddWithValue(parameterName As String, value As Object) As DbParameter
            Return _command.Parameters.AddWithValue(parameterName, value)
        End Function
    End Class

    Public Class SqlCeCommand
        Implements IDisposable

        Private ReadOnly _inner As SqliteCommand
        Private ReadOnly _parameters As SqlCeParameterCollection

        Public Sub New(commandText As String, connection As SqlCeConnection)
            _inner = New SqliteCommand(commandText, connection.Inner)
            _parameters = New SqlCeParameterCollection(_inner)
        End Sub

        Public ReadOnly Property Parameters As SqlCeParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Public Function ExecuteReader() As SqlCeDataReader
            Return New SqlCeDataReader(_inner.ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return _inner.ExecuteNonQuery()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _inner.Dispose()
        End Sub
    End Class

    Public Class SqlCeDataReader
        Implements IDisposable

        Private ReadOnly _inner As DbDataReader

        Friend Sub New(reader As DbDataReader)
            _inner = reader
        End Sub

        Public Function Read() As Boolean
            Return _inner.Read()
        End Function

        Public Function IsDBNull(ordinal As Integer) As Boolean
            Return _inner.IsDBNull(ordinal)
        End Function

        Public Function GetString(ordinal As Integer) As String
            Return _inner.GetString(ordinal)
        End Function

        Public Function GetInt32(ordinal As Integer) As Integer
            Return _inner.GetInt32(ordinal)
        End Function

        Public Sub Close()
            _inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _inner.Dispose()
        End Sub
    End Class

End Namespace
