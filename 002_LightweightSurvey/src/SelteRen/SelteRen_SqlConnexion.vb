Imports System.Data.SqlClient

Namespace SelteRen

    ''' <summary>
    ''' Where the licence database is and how to log on to it. Open connects with a short timeout.
    ''' </summary>
    Public Class SelteRen_SqlConnexion

        Public ReadOnly Property Database As String
        Public ReadOnly Property Server As String
        Public ReadOnly Property UserId As String
        Private ReadOnly Password As String

        Public Sub New(Database As String, Server As String, UserId As String, Password As String)
            Me.Database = Database
            Me.Server = Server
            Me.UserId = UserId
            Me.Password = Password
        End Sub

        Public Function Open() As SqlConnection
            Dim builder As New SqlConnectionStringBuilder With {.DataSource = Me.Server, .InitialCatalog = Me.Database,
                .UserID = Me.UserId, .Password = Me.Password, .ConnectTimeout = 5}
            Dim connection As New SqlConnection(builder.ConnectionString)
            Try
                connection.Open()
            Catch
                connection.Dispose()
                Throw
            End Try
            Return connection
        End Function

    End Class

End Namespace
