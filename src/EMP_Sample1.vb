' Windows form that reads EMP rows into a DataSet through an Oracle adapter, binds four text boxes
' to their columns, steps through rows and writes edits back inside a transaction. The connection,
' adapter, DataSet and binding manager are fields shared by all handlers. The Load handler must
' finish filling and binding before anything else works, because it sets the adapter's select
' command and the binding manager. The buttons do nothing while the binding manager is still
' Nothing.
Imports Oracle.DataAccess.Client

Public Class EMP_Sample1
    Inherits System.Windows.Forms.Form
    Private con As New OracleConnection()
    Private da As New OracleDataAdapter()
    Private ds As New DataSet()
    ''' <summary>
    ''' Stays Nothing unless Fill and all four bindings succeed, which is how the button handlers
    ''' detect a failed load.
    ''' </summary>
    Private bm As BindingManagerBase

    <STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New EMP_Sample1())
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub EMP_Sample1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i, j As Int32
        Dim ocom As OracleCommand

        '前に開いているコネクションを閉じる
        If con.State <> ConnectionState.Closed Then
            con.Close()
        End If

        ' Each assignment appends one key=value; pair taken from Module1's settings.
        con.ConnectionString = "User Id=" & UserID & ";"
        con.ConnectionString = con.ConnectionString & "Password=" & PassWord & ";"
        con.ConnectionString = con.ConnectionString & "Data Source=" & ConnectString & ";"

        Try
            con.Open()
        Catch ex As OracleException
            Dim errs As OracleErrorCollection = ex.Errors

            For i = 0 To errs.Count - 1
                MsgBox(errs(i).Message)
            Next

        End Try

        ocom = New OracleCommand
        ocom.Connection = con
        ocom.CommandText = "select empno, ename, hiredate, sal, deptno from emp"

        da.SelectCommand = ocom

        Try
            da.Fill(ds, "EMP")
            ' Every binding names the same DataSet and table "EMP", so all four text boxes share
            ' one currency manager and always show the same row.
            Me.TextBox_ename.DataBindings.Add(New Binding("Text", ds, "EMP.ENAME"))
            Me.TextBox_hiredate.DataBindings.Add(New Binding("Text", ds, "EMP.HIREDATE"))
            Me.TextBox_sal.DataBindings.Add(New Binding("Text", ds, "EMP.SAL"))
            Me.TextBox_dept.DataBindings.Add(New Binding("Text", ds, "EMP.DEPTNO"))

            ' This is the shared manager from the bindings, so changing its Position moves every
            ' text box together.
            bm = Me.BindingContext(ds, "EMP")

        Catch ex As OracleException

            Dim errs As OracleErrorCollection = ex.Errors

            MsgBox("読み込み処理でエラーが発生しました", MsgBoxStyle.Information)

            For j = 0 To errs.Count - 1
                MsgBox(errs(j).Message, MsgBoxStyle.Critical)
            Next
        End Try

    End Sub

    ''' <summary>
    ''' End stops the whole process at once instead of closing the form normally.
    ''' </summary>
    Private Sub CloseForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseForm.Click
        End
    End Sub

    Private Sub NextRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NextRow.Click

        If bm Is Nothing Then Exit Sub   '読み込みに失敗した場合は何もしない
        ' Position is zero-based, so with 14 rows the last one is at Position 13 and 13 + 1 = 14
        ' stops here.
        If bm.Position + 1 = bm.Count Then
            MsgBox("最終行です。これより先にデータはありません", MsgBoxStyle.Information)
        Else
            bm.Position = bm.Position + 1
        End If

    End Sub

    Private Sub PrivRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrivRow.Click

        If bm Is Nothing Then Exit Sub   '読み込みに失敗した場合は何もしない
        If bm.Position = 0 Then
            MsgBox("先頭行です。これより前にデータはありません", MsgBoxStyle.Information)
        Else
            bm.Position = bm.Position - 1
        End If

    End Sub

    Private Sub UpdateData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateData.Click
        Dim ocmb As OracleCommandBuilder
        Dim tran As OracleTransaction
        Dim i As Int32

        If bm Is Nothing Then Exit Sub   '読み込みに失敗した場合は何もしない
        ' The builder generates update, insert and delete commands from the adapter's select,
        ' which requires that query to return a primary key column.
        ocmb = New OracleCommandBuilder(da) '更新・追加コマンド取得用コマンドビルダインスタンス
        tran = con.BeginTransaction()
        Try
            bm.EndCurrentEdit()   'ボックスの編集を現在行に確定する
            da.AcceptChangesDuringUpdate = False  'ロールバックに備え、書いた行も変更ありのまま残す
            da.Update(ds, "EMP")  'ds内のデータセットの中のEMPテーブルに対し更新や追加の処理を行う
            tran.Commit()         '完了したらコミットする
            ' Rows stay flagged as changed after the update, so clearing before the reload leaves
            ' only fresh, unchanged rows.
            ds.Clear()            'データセットをクリア
            da.Fill(ds, "EMP")    'データを取得（リロード）
        Catch ex As DBConcurrencyException
            ' Raised when a generated command affects zero rows because the database row no longer
            ' matches the values originally read.
            MsgBox(ex.Row.Item("EMPNO") & ":" & ex.Row.Item("ENAME") & "のデータが他のユーザーによって変更されています", MsgBoxStyle.Information)
            MsgBox("すべての変更は反映されていません", MsgBoxStyle.Exclamation)
            ' Rollback also undoes rows already written earlier in the same Update call; their edits
            ' stay pending in ds for the next Update.
            tran.Rollback() '失敗した場合は全ての処理をロールバック
        Catch ex As OracleException
            '処理が失敗した場合
            Dim errs As OracleErrorCollection = ex.Errors

            For i = 0 To errs.Count - 1
                MsgBox(errs(i).Message, MsgBoxStyle.Critical)
            Next

            MsgBox("更新処理でエラーが発生しました", MsgBoxStyle.Exclamation)
            tran.Rollback() '失敗した場合は全ての処理をロールバック
        End Try

    End Sub
End Class
