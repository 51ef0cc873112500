''' <summary>
''' Supplies the user, password and data source that the form joins into its connection string.
''' </summary>
Module Module1
    Public UserID As String = "appuser"            'ユーザID
    Public PassWord As String = "<password>"       'パスワード
    Public ConnectString As String = "dbserver.example" '接続先サービス名
End Module
