' Drives the real EMP form against the database that db/setup.sh starts (TNS_ADMIN naming db/).
Public Class EmpFormTests
    ''' <summary>
    ''' A connection of the tests' own, apart from the form's, used to reset the table and to check
    ''' what the form wrote.
    ''' </summary>
    Private ReadOnly db As New NpgsqlConnection("Host=localhost;Port=5433;Database=emp;Username=appuser;Password=" & PassWord)

    ' Each test starts from the rows of db/emp.sql.
    Public Sub New()
        db.Open()
        ' xUnit builds a new instance for each test, so every test drops the table and runs the
        ' script beside tnsnames.ora again; DROP TABLE without IF EXISTS fails if the table is
        ' missing.
        Sql("DROP TABLE emp;" & IO.File.ReadAllText(IO.Path.Combine(Environment.GetEnvironmentVariable("TNS_ADMIN"), "emp.sql")))
    End Sub

    ' 閉 ends the whole process, so it runs in a child: this assembly started as a program.
    Public Shared Function Main() As Integer
        Dim form As New EMP_Sample1()
        form.Show()
        form.CloseForm.PerformClick()
        ' The child test expects exit code 0, so the click must end the process before this line
        ' runs; reaching it exits with 3 and fails that test.
        Return 3
    End Function

    Private Function Sql(ByVal text As String) As Object
        ' ExecuteScalar serves both statements and queries here: for a query it gives the first
        ' column of the first row, and Nothing when no row comes back.
        Return New NpgsqlCommand(text, db).ExecuteScalar()
    End Function

    ' Runs the action, reading and closing every message box that it shows.
    Private Shared Function Messages(ByVal action As Action) As List(Of String)
        Dim seen As New List(Of String)
        ' The timer ticks on the UI thread, and it can still tick while a modal box runs its own
        ' message loop, so each box is read and closed while action is still blocked on it.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                ' Matching by type name and a private field ties this to the WinForms
                ' implementation in use; ToList copies the forms first, because Close changes
                ' OpenForms during the loop.
                For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                    seen.Add(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                    box.Close()
                Next
            End Sub
        timer.Start()
        action()
        ' A box shown after action returns is never seen.
        timer.Dispose()
        Return seen
    End Function

    ' As a user does: the box takes the focus, and a click on a button takes it away again.
    Private Shared Sub Type(ByVal box As TextBox, ByVal text As String)
        box.Focus()
        box.Text = text
    End Sub

    Private Shared Function Press(ByVal button As Button) As List(Of String)
        button.Focus()
        Return Messages(AddressOf button.PerformClick)
    End Function

    Private Shared Function Opened() As EMP_Sample1
        Dim form As New EMP_Sample1()
        ' No box at all on Show is how these tests know the first load succeeded.
        Assert.Empty(Messages(AddressOf form.Show))
        Return form
    End Function

    <Fact>
    Public Sub OpenShowsTheFirstEmployee()
        Using form = Opened()
            Assert.Equal({"AOKI", "3000.00", "10"}, {form.TextBox_ename.Text, form.TextBox_sal.Text, form.TextBox_dept.Text})
            Assert.StartsWith("1990", form.TextBox_hiredate.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OpenWithAWrongPasswordShowsTheConnectionError()
        Dim saved = PassWord
        PassWord = "wrong"
        Try
            Using form As New EMP_Sample1()
                Dim seen = Messages(AddressOf form.Show)
                ' Only the first two of the three boxes are checked: the first is the PostgreSQL
                ' message that the stub's Open passes on.
                Assert.Equal(3, seen.Count)
                Assert.Contains("password authentication failed", seen(0))
                Assert.Equal("読み込み処理でエラーが発生しました", seen(1))
                ' Nothing was read: the buttons do nothing.
                Assert.Empty(Press(form.NextRow))
                Assert.Empty(Press(form.PrivRow))
                Assert.Empty(Press(form.UpdateData))
            End Using
        Finally
            PassWord = saved
        End Try
    End Sub

    <Fact>
    Public Sub NextAndPrevWalkEveryRowOnceAndStopAtTheEnds()
        Using form = Opened()
            Dim names As New List(Of String) From {form.TextBox_ename.Text}
            ' Four presses from the first row: AOKI plus four names gives five, and one more press
            ' at ENDO shows a box and stays there.
            For i = 2 To 5
                Assert.Empty(Press(form.NextRow))
                names.Add(form.TextBox_ename.Text)
            Next
            Assert.Equal({"AOKI", "BABA", "CHIBA", "DOI", "ENDO"}, names)
            Assert.Equal({"最終行です。これより先にデータはありません"}, Press(form.NextRow))
            Assert.Equal("ENDO", form.TextBox_ename.Text)
            ' i = 4 checks names(3) = DOI, down to i = 1, which checks names(0) = AOKI.
            For i = 4 To 1 Step -1
                Assert.Empty(Press(form.PrivRow))
                Assert.Equal(names(i - 1), form.TextBox_ename.Text)
            Next
            Assert.Equal({"先頭行です。これより前にデータはありません"}, Press(form.PrivRow))
            Assert.Equal("AOKI", form.TextBox_ename.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CloseEndsTheProgram()
        Dim child = Diagnostics.Process.Start("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "tests.exe") & """")
        Assert.True(child.WaitForExit(60000))
        Assert.Equal(0, child.ExitCode)
    End Sub

    <Fact>
    Public Sub UpdateWritesTheEditOfTheCurrentRow()
        Using form = Opened()
            Type(form.TextBox_ename, "ABE")
            Assert.Empty(Press(form.UpdateData))
            Assert.Equal("ABE", Sql("SELECT ename FROM emp WHERE empno = 7101"))
            ' Reloaded: PostgreSQL now reads the updated row last, so the first row is another.
            Assert.Equal(Sql("SELECT ename FROM emp LIMIT 1"), form.TextBox_ename.Text)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateOfARowChangedByAnotherUserRollsEverythingBack()
        Using form = Opened()
            ' This sal is changed after the form read the rows, so the form's update of 7102 no
            ' longer matches its original values.
            Sql("UPDATE emp SET sal = 1900 WHERE empno = 7102")
            Type(form.TextBox_ename, "ABE")
            Press(form.NextRow)
            Type(form.TextBox_ename, "BANDO")
            Assert.Equal({"7102:BANDOのデータが他のユーザーによって変更されています", "すべての変更は反映されていません"},
                         Press(form.UpdateData))
            Assert.Equal("AOKI", Sql("SELECT ename FROM emp WHERE empno = 7101"))
            ' The other user takes the change back: a second 反映 writes both edits.
            Sql("UPDATE emp SET sal = 1800 WHERE empno = 7102")
            Assert.Empty(Press(form.UpdateData))
            Assert.Equal("ABE BANDO", Sql("SELECT string_agg(ename, ' ' ORDER BY empno) FROM emp WHERE empno < 7103"))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateThatTheDatabaseRefusesShowsItsErrorAndWritesNothing()
        Using form = Opened()
            Type(form.TextBox_sal, "999")
            Press(form.NextRow)
            Type(form.TextBox_ename, "BABABABABABABA")
            Dim seen = Press(form.UpdateData)
            Assert.Contains("value too long", seen(0))
            Assert.Equal("更新処理でエラーが発生しました", seen(1))
            ' The refused name belongs to 7102, yet 7101 keeps 3000: the earlier row's change was
            ' rolled back too. Sql gives Object, hence CDec.
            Assert.Equal(3000D, CDec(Sql("SELECT sal FROM emp WHERE empno = 7101")))
        End Using
    End Sub
End Class
