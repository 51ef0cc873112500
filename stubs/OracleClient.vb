' Stand-in for Oracle's ODP.NET client (Oracle.DataAccess.Client), which is not served here: only the
' members that the EMP form calls, handing the work on to Npgsql against a PostgreSQL server.

Public Class OracleConnection
    Friend ReadOnly Inner As New NpgsqlConnection()

    Public Property ConnectionString As String

    Public ReadOnly Property State As ConnectionState
        Get
            Return Inner.State
        End Get
    End Property

    ' "User Id=…;Password=…;Data Source=alias", the alias resolved through TNS_ADMIN/tnsnames.ora.
    Public Sub Open()
        Dim given As New DbConnectionStringBuilder() With {.ConnectionString = ConnectionString}
        Dim tnsnames = IO.Path.Combine(If(Environment.GetEnvironmentVariable("TNS_ADMIN"), ""), "tnsnames.ora")
        ' ODP.NET also resolves entries that give SID or lay out the descriptor in other ways,
        ' while this pattern needs HOST, PORT and SERVICE_NAME in that order within the alias's
        ' entry.
        Dim entry = Regex.Match(If(IO.File.Exists(tnsnames), IO.File.ReadAllText(tnsnames), ""),
            "^\s*" & Regex.Escape(given("Data Source")) &
            "\s*=.*?HOST\s*=\s*([^)\s]+).*?PORT\s*=\s*(\d+).*?SERVICE_NAME\s*=\s*([^)\s]+)",
            RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.Singleline)
        If Not entry.Success Then
            Throw New OracleException("ORA-12154: TNS:could not resolve the connect identifier specified")
        End If
        Inner.ConnectionString = New NpgsqlConnectionStringBuilder() With {
            .Host = entry.Groups(1).Value, .Port = CInt(entry.Groups(2).Value), .Database = entry.Groups(3).Value,
            .Username = given("User Id"), .Password = given("Password")}.ConnectionString
        Try
            Inner.Open()
        Catch ex As NpgsqlException
            ' The message is PostgreSQL's own text, with no "ORA-" number as ODP.NET's messages
            ' carry.
            Throw New OracleException(ex.Message)
        End Try
    End Sub

    Public Sub Close()
        Inner.Close()
    End Sub

    Public Function BeginTransaction() As OracleTransaction
        Return New OracleTransaction(Inner.BeginTransaction())
    End Function
End Class

Public Class OracleTransaction
    Private ReadOnly Inner As NpgsqlTransaction

    Friend Sub New(ByVal inner As NpgsqlTransaction)
        Me.Inner = inner
    End Sub

    Public Sub Commit()
        Inner.Commit()
    End Sub

    Public Sub Rollback()
        Inner.Rollback()
    End Sub
End Class

Public Class OracleCommand
    Public Property Connection As OracleConnection
    Public Property CommandText As String
End Class

Public Class OracleDataAdapter
    Friend ReadOnly Inner As New NpgsqlDataAdapter()

    Public Property SelectCommand As OracleCommand

    Public Property AcceptChangesDuringUpdate As Boolean
        Get
            Return Inner.AcceptChangesDuringUpdate
        End Get
        Set(ByVal value As Boolean)
            Inner.AcceptChangesDuringUpdate = value
        End Set
    End Property

    ' Like every ADO.NET adapter, opens a closed connection itself and closes it after.
    Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
        Dim con = SelectCommand.Connection
        Dim wasClosed = con.State = ConnectionState.Closed
        If wasClosed Then con.Open()
        Try
            Inner.SelectCommand = New NpgsqlCommand(SelectCommand.CommandText, con.Inner)
            Return Inner.Fill(dataSet, srcTable)
        Catch ex As NpgsqlException
            Throw New OracleException(ex.Message)
        Finally
            If wasClosed Then con.Close()
        End Try
    End Function

    ' Runs the statements that an OracleCommandBuilder derives, in the connection's transaction.
    Public Function Update(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
        Try
            Return Inner.Update(dataSet, srcTable)
        Catch ex As NpgsqlException
            Throw New OracleException(ex.Message)
        End Try
    End Function
End Class

Public Class OracleCommandBuilder
    Private ReadOnly Inner As NpgsqlCommandBuilder

    ' Derives the UPDATE, INSERT and DELETE of the adapter from its select.
    Public Sub New(ByVal adapter As OracleDataAdapter)
        Inner = New NpgsqlCommandBuilder(adapter.Inner)
    End Sub
End Class

Public Class OracleException
    Inherits DbException

    Public ReadOnly Property Errors As New OracleErrorCollection()

    Friend Sub New(ByVal message As String)
        MyBase.New(message)
        ' A real OracleError also carries the error number, source and more, while this stub fills
        ' only its message.
        Errors.Add(New OracleError(message))
    End Sub
End Class

Public Class OracleErrorCollection
    Inherits List(Of OracleError)
End Class

Public Class OracleError
    Public ReadOnly Property Message As String

    Friend Sub New(ByVal message As String)
        Me.Message = message
    End Sub
End Class
