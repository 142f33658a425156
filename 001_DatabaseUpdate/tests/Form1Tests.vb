Imports System.Reflection
Imports System.Data.SqlClient
Imports FirebirdSql.Data.FirebirdClient
Imports DatabaseUpdate
Imports Xunit

' Form1 reads Application.StartupPath\StoredProcedure: under dotnet test that is the test host's
' folder, where each test writes the files it needs and removes them afterwards.
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Application.StartupPath, "StoredProcedure")
    ''' <summary>
    ''' xUnit creates a new instance of the class for each test, so the captured message texts and
    ''' the answer start fresh in every test and are read back in the order the boxes appeared.
    ''' </summary>
    Private ReadOnly messages As New List(Of String)
    ''' <summary>
    ''' The result given to every box; a test changes it before clicking when the form asks a
    ''' question, for example Yes in the PAP test.
    ''' </summary>
    Private answer As DialogResult = DialogResult.OK
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread, and it keeps ticking while a modal message box
    ''' runs its own loop, so a box opened inside a button click is still answered about 100 ms
    ''' later and the click can return.
    ''' </summary>
    Private WithEvents boxes As New Timer With {.Interval = 100, .Enabled = True}

    ''' <summary>
    ''' Scripts come in name and content pairs. Ten arguments give i = 0, 2, 4, 6, 8, which writes
    ''' five files, each named by scripts(i) and holding scripts(i + 1). A null conf leaves conf.ini
    ''' unwritten.
    ''' </summary>
    Private Function Start(ByVal conf As String, ByVal list As String, ByVal ParamArray scripts() As String) As Form1
        Directory.CreateDirectory(folder)
        If conf IsNot Nothing Then File.WriteAllText(Path.Combine(folder, "conf.ini"), conf)
        File.WriteAllText(Path.Combine(folder, "list.txt"), list)
        File.WriteAllText(Path.Combine(folder, "user_access.txt"), "ADMIN" & vbCrLf & "CLERK" & vbCrLf)
        For i As Integer = 0 To scripts.Length - 1 Step 2
            File.WriteAllText(Path.Combine(folder, scripts(i)), scripts(i + 1))
        Next
        Dim form As New Form1
        ' Showing the form runs its startup work, which reads the files written above, before the
        ' test touches any control.
        form.Show()
        Return form
    End Function

    ' Answers each message box that the form shows, and keeps its text (Mono's message box form holds it in msgbox_text).
    Private Sub boxes_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles boxes.Tick
        For Each open As Form In Application.OpenForms
            ' The check on DialogResult skips a box that has already been answered but is not yet
            ' closed, so it is not recorded twice.
            If Not TypeOf open Is Form1 AndAlso open.DialogResult = DialogResult.None Then
                messages.Add(open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(open))
                open.DialogResult = answer
                ' Only one box is handled per tick; the next one is found on a later tick.
                Exit For
            End If
        Next
    End Sub

    Private Shared Function Find(ByVal form As Form1, ByVal name As String) As Object
        ' Searches nested containers and takes the first match. It returns Object, so callers use
        ' controls through late binding without casts, and an unknown name fails on index 0 of the
        ' empty result.
        Return form.Controls.Find(name, True)(0)
    End Function

    Private Shared Function Cells(ByVal grid As DataGridView, ByVal column As Integer) As String()
        Dim values As New List(Of String)
        For Each row As DataGridViewRow In grid.Rows
            ' The grid's placeholder row for new entries is skipped. Check box values come out as
            ' "True" or "False", which is how the tests compare the exclusion column.
            If Not row.IsNewRow Then values.Add(row.Cells(column).Value.ToString)
        Next
        Return values.ToArray
    End Function

    Private Shared Function ResultRows(ByVal form As Form1) As String()
        Dim rows As New List(Of String)
        For Each item As ListViewItem In Find(form, "ListView2").Items
            ' Joins the file name and its status into rows such as "001_CREATE.sql - Updated".
            rows.Add(item.SubItems(1).Text & " - " & item.SubItems(2).Text)
        Next
        Return rows.ToArray
    End Function

    <Fact>
    Public Sub StartTakesTitleFromConfAndListsExclusionsAndTodaysUserCodes()
        ' Two list entries: the grid is expected to show SP_UPDATE_A unchecked and SP_RESET_B
        ' checked in column 1.
        Dim form As Form1 = Start("type=SQL" & vbCrLf & "version=2.5.1" & vbCrLf & "product=Payroll", "SP_UPDATE_A" & vbCrLf & "SP_RESET_B")
        Assert.Equal("Database Update - Payroll v2.5.1", form.Text)
        Assert.Equal("EWBData", Find(form, "txtDatabase").Text)
        Assert.False(Find(form, "btnDialect").Visible)
        Assert.Equal({"False", "True"}, Cells(Find(form, "DGV_list"), 1))
        Dim today As String = Date.Now.ToString("yyyyMMdd")
        Assert.Equal({"ADMIN", "CLERK"}, Cells(Find(form, "DGV_useraccess"), 0))
        ' The expected code for each user comes from the generator applied to today's yyyyMMdd
        ' digits followed by the user name, the same input the form is expected to use.
        Assert.Equal({RandomPassword.Generate.GeneratePassword(today & "ADMIN"), RandomPassword.Generate.GeneratePassword(today & "CLERK")},
                     Cells(Find(form, "DGV_useraccess"), 2))
        ' With no product key the product part is empty, so the title keeps both spaces around it.
        Assert.Equal("Database Update -  v2.5.1", Start("version=2.5.1", "").Text)
    End Sub

    Private Shared Sub Click(ByVal form As Form1, ByVal name As String)
        CType(Find(form, name), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub UpdateOnSqlServerRunsScriptsInNameOrderSkipsExcludedAndStampsVersion()
        ' A fresh database name on each run keeps tests from seeing each other's data.
        Dim database As String = "Test" & Guid.NewGuid().ToString("N")
        ' Scripts are written out of name order to show that the form sorts them. 003 lacks its
        ' closing parenthesis, and 004 is listed for exclusion.
        Dim form As Form1 = Start("type=SQL" & vbCrLf & "version=2.5.1", "004_RESET_ITEMS" & vbCrLf & "005_MORE",
            "005_MORE.sql", "INSERT INTO [dbo].[ITEMS] VALUES ('two')",
            "004_RESET_ITEMS.sql", "DELETE FROM [dbo].[ITEMS]",
            "003_BROKEN.sql", "INSERT INTO [dbo].[ITEMS] VALUES ('three'",
            "002_INSERT_ITEMS.sql", "INSERT INTO [dbo].[ITEMS] VALUES ('one')",
            "001_CREATE.sql", "CREATE TABLE SEC_LU_CMSSETUP ([UserAccess] TEXT, [Version] TEXT, [LastUpdate] TEXT);" & vbCrLf &
                              "INSERT INTO SEC_LU_CMSSETUP VALUES ('', '', NULL);" & vbCrLf & "CREATE TABLE [dbo].[ITEMS] ([Name] TEXT);")
        Find(form, "txtDatabase").Text = database
        Click(form, "Button1")

        Dim results() As String = ResultRows(form)
        ' Five rows are 001, 002, the failed 003, 005 and the closing Access row; the excluded 004
        ' never appears.
        Assert.Equal(5, results.Length)
        Assert.Equal({"001_CREATE.sql - Updated", "002_INSERT_ITEMS.sql - Updated"}, results.Take(2).ToArray)
        Assert.StartsWith("003_BROKEN.sql - ", results(2))
        Assert.Contains("incomplete input", results(2))
        Assert.Equal({"005_MORE.sql - Updated", "Access - Updated"}, results.Skip(3).ToArray)
        Assert.StartsWith("Update Done.", messages.Single)
        Using check As New SqlConnection("Data Source=localhost;Initial Catalog=" & database & ";User ID=sa;Password=YOUR_PASSWORD")
            check.Open()
            ' The UPDATE changes nothing, but its row count of 1 proves that exactly one setup row
            ' now carries version 2.5.1 and a LastUpdate value.
            Assert.Equal(1, New SqlCommand("UPDATE [dbo].[SEC_LU_CMSSETUP] SET [Version] = [Version] WHERE [Version] = '2.5.1' AND [LastUpdate] IS NOT NULL", check).ExecuteNonQuery())
            ' Two rows remain, 'one' and 'two', because 004, which would have emptied the table,
            ' was skipped and 003 inserted nothing.
            Assert.Equal(2, New SqlCommand("DELETE FROM [dbo].[ITEMS]", check).ExecuteNonQuery())
        End Using

        Dim list As ListView = Find(form, "ListView2")
        list.FocusedItem = list.Items(2)
        ' OnMouseDoubleClick is protected, so it is invoked through reflection to act as a
        ' double-click on the focused third row.
        GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
        ' The message shown for the double-clicked row must equal that row's "name - status" text.
        Assert.Equal(results(2), messages.Last)
    End Sub

    <Fact>
    Public Sub UpdateWithWrongPasswordShowsLoginFailureRunsNothingAndEnablesForm()
        ' No conf.ini is written, so this run relies on the form's defaults.
        Dim form As Form1 = Start(Nothing, "", "001_CREATE.sql", "CREATE TABLE ITEMS ([Name] TEXT)")
        Find(form, "txtPassword").Text = "wrong"
        Click(form, "Button1")
        ' Only the first line of the message is compared; splitting on line feed and trimming
        ' drops any carriage return.
        Assert.Equal("Login failed for user 'sa'.", messages.Single.Split(ChrW(10))(0).Trim)
        Assert.Empty(ResultRows(form))
        Assert.True(Find(form, "Button1").Enabled)
        ' After the failure both the button and the input group must be usable again.
        Assert.True(Find(form, "grpTxt").Enabled)
    End Sub

    <Fact>
    Public Sub PapServerExcludesOnlyOvertimeAndStopsWhenItIsNotExcluded()
        Dim form As Form1 = Start("type=SQL" & vbCrLf & "IPAddress=127.0.0.1", "SP_RESET_OVERTIME_TABLE" & vbCrLf & "SP_RESET_LEAVE" & vbCrLf & "SP_UPDATE",
                                  "SP_UPDATE.sql", "CREATE TABLE ITEMS ([Name] TEXT)")
        Find(form, "txtServerName").Text = "127.0.0.1"
        ' Moving focus from the server box to the database box lets the form react to the changed
        ' server name before the grid is read.
        Find(form, "txtServerName").Select()
        Find(form, "txtDatabase").Select()
        Dim grid As DataGridView = Find(form, "DGV_list")
        ' With the server matching IPAddress, only the overtime reset is checked; the other reset
        ' entry stays unchecked.
        Assert.Equal({"True", "False", "False"}, Cells(grid, 1))

        grid.Rows(0).Cells(1).Value = False
        ' Unchecking overtime leads to a question, answered Yes, and then a second message. No
        ' script runs, so the result list stays empty.
        answer = DialogResult.Yes
        Click(form, "Button1")
        Assert.Equal(2, messages.Count)
        Assert.StartsWith("PAP Database detected.", messages(0))
        Assert.Equal("Please check the EXCLUDE Column for the resetting of Overtime Table.", messages(1))
        Assert.Empty(ResultRows(form))
    End Sub

    <Fact>
    Public Sub UpdateOnFirebirdRunsScriptsAndListsFirebirdErrors()
        Dim database As String = Path.Combine(Path.GetTempPath(), "Test" & Guid.NewGuid().ToString("N") & ".fdb")
        Dim connect As String = "User=SYSDBA;Password=masterkey;DataSource=localhost;Database=" & database
        FbConnection.CreateDatabase(connect)
        ' A leftover cmd.bat in the working directory is expected to be deleted when the form
        ' starts.
        File.WriteAllText("cmd.bat", "stale")
        Dim form As Form1 = Start("type=FB", "",
            "003_BROKEN.sql", "INSERT INTO MISSING VALUES (1)",
            "002_INSERT.sql", "INSERT INTO ITEMS VALUES ('one')",
            "001_CREATE.sql", "CREATE TABLE ITEMS (NAME VARCHAR(10))")
        Assert.True(Find(form, "btnDialect").Visible)
        Assert.Equal("SYSDBA", Find(form, "txtUserName").Text)
        Assert.False(File.Exists("cmd.bat"))
        Find(form, "txtDatabase").Text = database
        Click(form, "Button1")

        Dim results() As String = ResultRows(form)
        Assert.Equal({"001_CREATE.sql - Updated", "002_INSERT.sql - Updated"}, results.Take(2).ToArray)
        Assert.Contains("Table unknown", results(2))
        ' The Firebird path adds no Access row, so three rows cover the three scripts.
        Assert.Equal(3, results.Length)
        Using check As New FbConnection(connect)
            check.Open()
            Assert.Equal(1, New FbCommand("SELECT COUNT(*) FROM ITEMS", check).ExecuteScalar())
        End Using
        ' Pooled connections would keep the database open and make the drop fail.
        FbConnection.ClearAllPools()
        FbConnection.DropDatabase(connect)
    End Sub

    ' Starts a program on the given X display.
    Private Shared Function Run(ByVal program As String, ByVal arguments As String, ByVal display As String, Optional ByVal folder As String = "") As Process
        ' Output is redirected so Xvfb's display number can be read. An empty folder keeps the
        ' current working directory.
        Dim start As New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = folder}
        start.EnvironmentVariables("DISPLAY") = display
        Return Process.Start(start)
    End Function

    Private Shared Sub Xdotool(ByVal display As String, ByVal arguments As String)
        Using tool As Process = Run("xdotool", arguments, display)
            ' Waiting for each xdotool call keeps the steps of a test in order.
            tool.WaitForExit()
        End Using
    End Sub

    ' Dialect 3 ends the program, so the program runs as the user starts it, on a display of its own,
    ' where xdotool enters the database, clicks Dialect 3 and answers the message.
    <Fact>
    Public Sub Dialect3RunsGfixOnTheEnteredDatabaseAndExits()
        Dim database As String = Path.Combine(Path.GetTempPath(), "dialect" & Guid.NewGuid().ToString("N") & ".fdb")
        Dim connect As String = "User=SYSDBA;Password=masterkey;DataSource=localhost;Database=" & database
        ' The database starts in dialect 1, so reaching dialect 3 can only come from the program's
        ' gfix call.
        FbConnection.CreateDatabase(connect & ";Dialect=1")
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DatabaseUpdate.exe")
        Dim programFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "StoredProcedure")
        File.WriteAllText(Path.Combine(programFolder, "conf.ini"), "type=FB")
        ' The program runs in its own empty folder, which is where cmd.bat is expected to appear.
        Dim work As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        ' -displayfd 1 makes Xvfb write its display number to standard output once it is ready;
        ' the next line reads it.
        Dim screen As Process = Run("Xvfb", "-displayfd 1 -screen 0 1280x1024x24", "")
        Try
            Dim display As String = ":" & screen.StandardOutput.ReadLine
            Using program As Process = Run("mono", """" & exe & """", display, work)
                ' --sync blocks until the main window is visible, so the following clicks have a
                ' target.
                Xdotool(display, "search --sync --onlyvisible --name ""^Database Update - """)
                ' Clicks the box showing localhost, tabs to the next field and types the database
                ' path there.
                Xdotool(display, "search --onlyvisible --name ""^localhost$"" mousemove --window %1 5 5 click 1 key Tab type " & database)
                Xdotool(display, "search --onlyvisible --name ""^Dialect 3$"" mousemove --window %1 5 5 click 1")
                Xdotool(display, "search --sync --onlyvisible --name ""^OK$"" mousemove --window %1 5 5 click 1")
                ' Thirty seconds covers the click on OK and the exit that Dialect 3 causes.
                Assert.True(program.WaitForExit(30000))
            End Using
            Assert.Contains("gfix -user ""SYSDBA"" -password ""masterkey"" ""localhost:" & database & """ -sql_dialect 3", File.ReadAllText(Path.Combine(work, "cmd.bat")))
            ' Gives gfix time to finish, since it may still be running after the program has
            ' exited.
            Threading.Thread.Sleep(3000)
            Using check As New FbConnection(connect)
                check.Open()
                Assert.Equal(3, New FbCommand("SELECT MON$SQL_DIALECT FROM MON$DATABASE", check).ExecuteScalar())
            End Using
        Finally
            ' Xvfb is stopped, and the files are removed, whether the assertions pass or fail.
            screen.Kill()
            File.Delete(Path.Combine(programFolder, "conf.ini"))
            Directory.Delete(work, True)
        End Try
        FbConnection.ClearAllPools()
        FbConnection.DropDatabase(connect)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer is stopped first so that no tick runs while the forms are disposed.
        boxes.Dispose()
        ' OpenForms is copied first because disposing a form removes it from that collection
        ' during the loop.
        For Each open As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            open.Dispose()
        Next
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
    End Sub
End Class
