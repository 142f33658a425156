Imports System.IO
Imports System.Data.SqlClient
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Windows form that runs every .sql script in the StoredProcedure folder beside the executable
''' against a SQL Server or Firebird database, depending on conf.ini. Scripts run in file-name
''' order, skipping those ticked in the exclusion grid, and each outcome is logged as a row in
''' ListView2.
''' </summary>
Public Class Form1
    Public L_PassCode As String
    Public count As Integer
    Public ex_SP As String
    Public dRow As DataRow
    ''' <summary>
    ''' SQLType() fills this during Form1_Load, and Button1_Click branches on it afterwards. Only
    ''' the exact text "SQL" selects SQL Server; any other value selects the Firebird path.
    ''' </summary>
    Public SQLTyp As String = ""

    ''' <summary>
    ''' The three input areas are disabled for the whole run and re-enabled in Finally, so they come
    ''' back even when a check below throws.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        grpTxt.Enabled = False
        grid_panel.Enabled = False
        Button1.Enabled = False

        Dim di As New IO.DirectoryInfo(Application.StartupPath & "\StoredProcedure")
        Dim aryFi As IO.FileInfo() = di.GetFiles("*.sql")
        ' GetFiles gives no guaranteed order, so sorting by name fixes the execution order,
        ' case-insensitively; for example "01_tables.sql" runs before "02_Procs.sql".
        Array.Sort(aryFi, Function(a, b) String.Compare(a.Name, b.Name, StringComparison.OrdinalIgnoreCase))
        Dim fi As IO.FileInfo
        Dim vUserAccess As String = ""

        Try
            'Reset SQL Exceptions
            If txtServerName.Text.Trim = GetPAPServer() Then
                ' This runs only when the trimmed server box equals the IPAddress entry of
                ' conf.ini. An unticked OVERTIME_TABLE row then prompts the user, and answering
                ' Yes throws, which aborts the run in the Catch below before any script executes.
                ' Answering No falls through and the run continues.
                For Each Row As DataGridViewRow In DGV_list.Rows
                    If Row.Cells(0).Value.ToString.Contains("OVERTIME_TABLE") Then
                        If Row.Cells(1).Value = False Then
                            If MessageBox.Show("PAP Database detected." & vbCrLf & _
                                               "Do you want to EXCLUDE the resetting of Overtime Table?", "DatabaseUpdate", _
                                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            Else
                                Throw New Exception("Please check the EXCLUDE Column for the resetting of Overtime Table.")
                            End If
                        End If
                    End If
                Next
            End If
            'EndReset

            Dim lngCount As Integer = 0
            Dim lv1 As ListViewItem
            Dim strItems(5) As String

            ListView1.Items.Clear()
            ' ListView1 lists the sorted files with a 1-based number. The execution loop reads
            ' file names back from it by index, so this list order is the execution order, and
            ' lngCount ends as the file count.
            For Each fi In aryFi
                lngCount += 1
                strItems(0) = lngCount
                strItems(1) = fi.Name
                lv1 = New ListViewItem(strItems)
                ListView1.Items.Add(lv1)
            Next

            di = Nothing
            aryFi = Nothing
            fi = Nothing

            Dim lngCnt As Integer
            Dim s_sp As String = ""

            ListView2.Items.Clear()

            'Execute Connection
            If SQLTyp = "SQL" Then
                ' Opening a connection once up front means bad credentials or an unreachable
                ' server throw into the Catch, stopping the run before any script is attempted.
                ConnectionTest()
            Else
                ConnectionTestFB()
            End If

            Dim boolAccess As Boolean = False
            ' Finds ticked rows whose EncryptCode equals the typed access code and keeps that
            ' row's Username for the final SEC_LU_CMSSETUP stamp. If several rows match, the last
            ' one wins; if none match, vUserAccess stays empty.
            For Each grvRW As DataGridViewRow In DGV_useraccess.Rows
                If Not String.IsNullOrEmpty(grvRW.Cells(1).Value) Then
                    If Boolean.Parse(grvRW.Cells(1).Value.ToString) = True Then
                        If txtUserAccess.Text = grvRW.Cells(2).Value.ToString Then
                            boolAccess = True
                            vUserAccess = grvRW.Cells(0).Value.ToString
                        End If
                    End If
                End If
            Next

            If True Then
                For lngCnt = 0 To lngCount - 1
                    s_sp = ListView1.Items(lngCnt).SubItems(1).Text
                    ' This local shadows the class field of the same name, which this method never
                    ' sets.
                    Dim ex_SP As String = Application.StartupPath & "\StoredProcedure\" & s_sp
                    Dim sWhole As String = ""

                    Dim i As Integer = 1
                    Dim boolExclude As Boolean = False
                    For Each grvR As DataGridViewRow In DGV_list.Rows
                        If Not String.IsNullOrEmpty(grvR.Cells(1).Value) Then
                            If Boolean.Parse(grvR.Cells(1).Value.ToString) = True Then
                                ' The text before the first dot of the file name must equal a
                                ' list.txt entry exactly, including case. For example,
                                ' "RESET_OVERTIME_TABLE.sql" compares as "RESET_OVERTIME_TABLE",
                                ' and "a.b.sql" compares as just "a".
                                If s_sp.Split(".")(0) = grvR.Cells(0).Value.ToString Then
                                    boolExclude = True
                                End If
                            End If
                        End If
                    Next

                    If boolExclude = False Then
                        If File.Exists(ex_SP) Then
                            Using sr As New StreamReader(ex_SP)
                                ' The file is rejoined with CRLF endings and sent as one command
                                ' text, so the whole script executes as a single batch.
                                While sr.Peek <> -1
                                    sWhole += sr.ReadLine & vbCrLf
                                End While
                            End Using
                            TextBox5.Text = sWhole
                            If SQLTyp = "SQL" Then
                                ' UpdateData and UpdateDataFB catch their own exceptions and log
                                ' them in ListView2, so one failing script does not stop the
                                ' remaining ones.
                                UpdateData(sWhole, s_sp, lngCnt + 1)
                            Else
                                UpdateDataFB(sWhole, s_sp, lngCnt + 1)
                            End If
                            sWhole = ""
                        Else
                            MsgBox(s_sp & " Does Not Exist")
                            Application.DoEvents()
                        End If
                    End If
                    s_sp = Nothing
                Next

                ' After the For loop lngCnt equals lngCount, so this stamp is logged with record
                ' number lngCount + 1; with 5 scripts it shows as 6. Single quotes are doubled, so
                ' a user O'Neil is written as 'O''NEIL'. The UPDATE has no WHERE clause and
                ' therefore touches every row of the table.
                If SQLTyp = "SQL" Then
                    'For update only
                    UpdateData("UPDATE [dbo].[SEC_LU_CMSSETUP] SET [UserAccess] = '" & vUserAccess.ToUpper.Replace("'", "''") _
                               & "', [Version] = '" & CStr(GetVersion()).Replace("'", "''") & "', [LastUpdate] = GetDate()", "Access", lngCnt + 1)
                End If

                MsgBox("Update Done." & vbCrLf & vbCrLf & _
                       "Reminder:" & vbCrLf & _
                       "Please delete this Database Update after client update.")
            Else
                MsgBox("Incorrect User Access.")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            grpTxt.Enabled = True
            grid_panel.Enabled = True
            Button1.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Opens and immediately closes a connection only to prove the settings work; any failure
    ''' surfaces as an exception to the caller. The connection string matches the one UpdateData
    ''' builds from the same trimmed boxes.
    ''' </summary>
    Private Sub ConnectionTest()
        Dim myCon As SqlConnection
        Dim myConnectString As String
        myConnectString = "Data Source=" & Trim(txtServerName.Text) & _
                          ";Initial Catalog=" & Trim(txtDatabase.Text) & _
                          ";User ID=" & Trim(txtUserName.Text) & _
                          ";Password=" & Trim(txtPassword.Text) & ""

        myCon = New SqlConnection(myConnectString)

        If myCon.State = ConnectionState.Closed Then myCon.Open()
        myCon.Close()
        myCon.Dispose()
    End Sub

    ''' <summary>
    ''' A new connection is made per script and closed in Finally. Success logs "Updated", failure
    ''' logs the exception text, and both add one ListView2 row. DoEvents lets the form repaint
    ''' between long scripts, and the affected-row count is not used.
    ''' </summary>
    Private Sub UpdateData(ByVal vText As String, ByVal vSP_File As String, ByVal vRecNo As Integer)
        Dim myCmd As New SqlCommand
        Dim myCon As SqlConnection
        Dim myConnectString As String
        myConnectString = "Data Source=" & Trim(txtServerName.Text) & _
                          ";Initial Catalog=" & Trim(txtDatabase.Text) & _
                          ";User ID=" & Trim(txtUserName.Text) & _
                          ";Password=" & Trim(txtPassword.Text) & ""

        myCon = New SqlConnection(myConnectString)

        Dim ds As New DataSet
        Dim lv1 As ListViewItem
        Dim lngRow As Integer
        Dim strItems(5) As String

        Try
            If myCon.State = ConnectionState.Closed Then myCon.Open()
            myCmd = New SqlCommand(vText, myCon)
            ' CommandTimeout is in seconds, so 36000 allows a single script up to ten hours.
            myCmd.CommandTimeout = 36000
            lngRow = myCmd.ExecuteNonQuery()
            strItems(0) = vRecNo
            strItems(1) = vSP_File
            strItems(2) = "Updated"
            myCmd.Dispose()
            lv1 = New ListViewItem(strItems)
            ListView2.Items.Add(lv1)
            ListView2.EnsureVisible(ListView2.Items.Count - 1)
            Application.DoEvents()
        Catch ex As Exception
            strItems(0) = vRecNo
            strItems(1) = vSP_File
            strItems(2) = ex.Message

            lv1 = New ListViewItem(strItems)
            ListView2.Items.Add(lv1)
            ListView2.EnsureVisible(ListView2.Items.Count - 1)
            Application.DoEvents()
        Finally
            myCon.Close()
            myCon.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Firebird counterpart of ConnectionTest. It uses the same boxes, with txtDatabase passed as
    ''' the Database value, plus a fixed port, dialect 3 and no character set.
    ''' </summary>
    Private Sub ConnectionTestFB()
        Dim myCon As FbConnection
        Dim strConnect As String

        strConnect = "User=" & Trim(txtUserName.Text) & _
                          ";Password=" & Trim(txtPassword.Text) & _
                          ";Database=" & Trim(txtDatabase.Text) & _
                          ";DataSource=" & Trim(txtServerName.Text) & _
                          ";Port=3050;Dialect=3;Charset=NONE;Role=;Connection lifetime=0;Connection timeout=15;Pooling=True;Packet Size=8192;Server Type=0"

        myCon = New FbConnection(strConnect)

        If myCon.State = ConnectionState.Closed Then myCon.Open()
        myCon.Close()
        myCon.Dispose()
    End Sub

    ''' <summary>
    ''' Same logging contract as UpdateData, but no CommandTimeout is set, so the provider's default
    ''' applies to each script.
    ''' </summary>
    Private Sub UpdateDataFB(ByVal vText As String, ByVal vSP_File As String, ByVal vRecNo As Integer)
        Dim myCmd As New FbCommand
        Dim myCon As FbConnection
        Dim strConnect As String

        strConnect = "User=" & Trim(txtUserName.Text) & _
                  ";Password=" & Trim(txtPassword.Text) & _
                  ";Database=" & Trim(txtDatabase.Text) & _
                  ";DataSource=" & Trim(txtServerName.Text) & _
                  ";Port=3050;Dialect=3;Charset=NONE;Role=;Connection lifetime=0;Connection timeout=15;Pooling=True;Packet Size=8192;Server Type=0"

        myCon = New FbConnection(strConnect)

        Dim ds As New DataSet
        Dim lv1 As ListViewItem
        Dim lngRow As Integer
        Dim strItems(5) As String

        Try
            If myCon.State = ConnectionState.Closed Then myCon.Open()
            myCmd = New FbCommand(vText, myCon)
            lngRow = myCmd.ExecuteNonQuery()
            strItems(0) = vRecNo
            strItems(1) = vSP_File
            strItems(2) = "Updated"
            myCmd.Dispose()
            lv1 = New ListViewItem(strItems)
            ListView2.Items.Add(lv1)
            ListView2.EnsureVisible(ListView2.Items.Count - 1)
            Application.DoEvents()
        Catch ex As Exception
            strItems(0) = vRecNo
            strItems(1) = vSP_File
            strItems(2) = ex.Message

            lv1 = New ListViewItem(strItems)
            ListView2.Items.Add(lv1)
            ListView2.EnsureVisible(ListView2.Items.Count - 1)
            Application.DoEvents()
        Finally
            myCon.Close()
            myCon.Dispose()
        End Try

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' SQLType must run first because it is what fills SQLTyp, which Button1_Click relies on.
        ' Each branch fills in default login values for its database type.
        If SQLType() = "SQL" Then
            txtDatabase.Text = "EWBData"
            txtUserName.Text = "sa"
            txtPassword.Text = "YOUR_PASSWORD"
            btnDialect.Visible = False
        Else
            txtServerName.Text = "localhost"
            txtUserName.Text = "SYSDBA"
            txtPassword.Text = "masterkey"
            btnDialect.Visible = True
            ' The relative path resolves against the current directory, not StartupPath. This
            ' removes a batch file left behind by btnDialect_Click on an earlier run.
            If File.Exists(".\cmd.bat") Then File.Delete(".\cmd.bat")
        End If

        Label6.Hide()
        txtUserAccess.Hide()
        DGV_list.Hide()

        tipMessage.SetToolTip(txtUserAccess, "Please get your access on Password Generator.")

        ' These calls read conf.ini, user_access.txt and list.txt from the StoredProcedure folder.
        ' A missing list file makes StreamReader throw during Load.
        InitializeList()
        u_access()
        read_txt()
        Me.Text = "Database Update - " & GetProduct() & " v" & GetVersion()
    End Sub

    Private Sub InitializeList()
        ' ListView2's three columns line up with strItems indices 0 to 2 filled by UpdateData and
        ' UpdateDataFB.
        ListView2.Columns.Add("Rec. No", 80, HorizontalAlignment.Left)
        ListView2.Columns.Add("Script Name", 150, HorizontalAlignment.Left)
        ListView2.Columns.Add("Query Result", 380, HorizontalAlignment.Left)

        ListView1.Columns.Add("Rec. No", 50, HorizontalAlignment.Left)
        ListView1.Columns.Add("Script Name", 250, HorizontalAlignment.Left)
    End Sub

    Private Sub ListView2_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView2.MouseDoubleClick
        If ListView2.Items.Count > 0 Then
            ' Shows the script name and full result text, which the narrow column may cut off.
            MsgBox(ListView2.Items(ListView2.FocusedItem.Index).SubItems(1).Text & " - " & ListView2.Items(ListView2.FocusedItem.Index).SubItems(2).Text)
        End If
    End Sub

    ''' <summary>
    ''' Appends every line containing "type=" and then strips that marker, so two such lines merge;
    ''' "type=FB" and "type=X" give "FBX". Because SQLTyp is appended to rather than reset, a second
    ''' call would add to the earlier value. Without conf.ini the result is "SQL".
    ''' </summary>
    Private Function SQLType()
        Dim ini_path As String

        Dim sLine As String = ""

        ini_path = Application.StartupPath & "\StoredProcedure\conf.ini"

        'Check CONFIG. file
        If File.Exists(ini_path) Then
            Using sr As New StreamReader(ini_path)
                While sr.Peek <> -1
                    sLine = sr.ReadLine
                    If sLine.IndexOf("type=") <> -1 Then
                        SQLTyp &= sLine
                    End If
                End While
                SQLTyp = Trim(SQLTyp.Replace("type=", ""))
            End Using
        Else
            SQLTyp = "SQL"
        End If
        Return SQLTyp
    End Function

    ''' <summary>
    ''' Uses the same scan-and-strip approach as SQLType, but in a local variable. It returns
    ''' "1.0.0" only when conf.ini is absent; a file without a "version=" line yields "".
    ''' </summary>
    Private Function GetVersion()
        Dim strVersion As String = ""
        Dim sLine As String = ""

        Dim ini_path As String = Application.StartupPath & "\StoredProcedure\conf.ini"

        'Check CONFIG. file
        If File.Exists(ini_path) Then
            Using sr As New StreamReader(ini_path)
                While sr.Peek <> -1
                    sLine = sr.ReadLine
                    If sLine.IndexOf("version=") <> -1 Then
                        strVersion &= sLine
                    End If
                End While
                strVersion = Trim(strVersion.Replace("version=", ""))
            End Using
        Else
            strVersion = "1.0.0"
        End If
        Return strVersion
    End Function

    ''' <summary>
    ''' Returns "" when conf.ini or its "product=" line is absent, which leaves the window title as
    ''' "Database Update -  v" followed by the version.
    ''' </summary>
    Private Function GetProduct()
        Dim strProduct As String = ""
        Dim sLine As String = ""

        Dim ini_path As String = Application.StartupPath & "\StoredProcedure\conf.ini"

        'Check CONFIG. file
        If File.Exists(ini_path) Then
            Using sr As New StreamReader(ini_path)
                While sr.Peek <> -1
                    sLine = sr.ReadLine
                    If sLine.IndexOf("product=") <> -1 Then
                        strProduct &= sLine
                    End If
                End While
                strProduct = Trim(strProduct.Replace("product=", ""))
            End Using
        End If
        Return strProduct
    End Function

    ''' <summary>
    ''' Returns "" when conf.ini or its "IPAddress=" line is absent. Both PAP checks compare the
    ''' trimmed server box against this value.
    ''' </summary>
    Private Function GetPAPServer()
        Dim strServer As String = ""
        Dim sLine As String = ""

        Dim ini_path As String = Application.StartupPath & "\StoredProcedure\conf.ini"

        'Check CONFIG. file
        If File.Exists(ini_path) Then
            Using sr As New StreamReader(ini_path)
                While sr.Peek <> -1
                    sLine = sr.ReadLine
                    If sLine.IndexOf("IPAddress=") <> -1 Then
                        strServer &= sLine
                    End If
                End While
                strServer = Trim(strServer.Replace("IPAddress=", ""))
            End Using
        End If
        Return strServer
    End Function

    ''' <summary>
    ''' Builds the exclusion grid from list.txt, one row per line including blank lines. Names
    ''' containing "RESET" start ticked, so reset scripts are skipped unless unticked. Column 0 is
    ''' what Button1_Click compares file names against.
    ''' </summary>
    Sub read_txt()
        Dim dt_records As New DataTable
        Dim sLine As String

        Using dc As New DataColumn
            dc.ColumnName = "Script Name"
            dc.DataType = System.Type.GetType("System.String")
            dt_records.Columns.Add(dc)
        End Using

        Using sr As New StreamReader(Application.StartupPath & "\StoredProcedure\list.txt")
            sLine = sr.ReadLine

            While Not sLine Is Nothing
                dRow = dt_records.NewRow()
                dRow(0) = sLine.Trim
                dt_records.Rows.Add(dRow)
                sLine = sr.ReadLine
            End While
        End Using

        dt_records.Columns.Add("EXCLUDE ?", System.Type.GetType("System.Boolean"))

        For Each dRW As DataRow In dt_records.Rows
            If dRW(0).ToString.Contains("RESET") Then
                dRW(1) = True
            Else
                dRW(1) = False
            End If
        Next
        DGV_list.DataSource = dt_records
        DGV_list.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DGV_list.EnableHeadersVisualStyles = False
        DGV_list.Columns(0).Width = 450
        DGV_list.Columns(0).ReadOnly = True
        DGV_list.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DGV_list.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DGV_list.Columns(1).HeaderCell.Style.BackColor = Color.SkyBlue
        DGV_list.Columns(1).HeaderCell.Style.Font = New Font(DGV_list.Columns(1).HeaderCell.DataGridView.DefaultCellStyle.Font, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Builds the access grid from user_access.txt. Each name is ticked and paired with
    ''' GeneratePassword of the current date as yyyyMMdd followed by the name, so the expected code
    ''' changes each calendar day. The codes are computed once here, so a form left open past
    ''' midnight still expects the previous day's codes.
    ''' </summary>
    Sub u_access()
        Dim dt_records As New DataTable
        Dim sLine As String

        Using dc As New DataColumn
            dc.ColumnName = "Username"
            dc.DataType = System.Type.GetType("System.String")
            dt_records.Columns.Add(dc)
        End Using

        Using sr As New StreamReader(Application.StartupPath & "\StoredProcedure\user_access.txt")
            sLine = sr.ReadLine

            While Not sLine Is Nothing
                dRow = dt_records.NewRow()
                dRow(0) = sLine.Trim
                dt_records.Rows.Add(dRow)
                sLine = sr.ReadLine
            End While
        End Using

        dt_records.Columns.Add("Include", System.Type.GetType("System.Boolean"))
        dt_records.Columns.Add("EncryptCode", System.Type.GetType("System.String"))

        For Each dRW As DataRow In dt_records.Rows
            dRW(1) = True
            dRW(2) = RandomPassword.Generate.GeneratePassword(Date.Now.ToString("yyyyMMdd") & dRW(0).ToString)
        Next
        DGV_useraccess.DataSource = dt_records
        DGV_useraccess.Columns(0).ReadOnly = True
    End Sub

    ''' <summary>
    ''' Wraps the value in double quotes for cmd after removing embedded quotes and doubling percent
    ''' signs, so cmd does not expand them as variables; pa%th"x becomes "pa%%thx".
    ''' </summary>
    Private Function BatchArg(ByVal value As String) As String
        Return """" & value.Replace("""", "").Replace("%", "%%") & """"
    End Function

    Private Sub btnDialect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDialect.Click
        ' The batch goes to the current directory. It moves to the Firebird bin folder on the
        ' Windows drive (cd %WINDIR% then cd.. reaches the drive root) and runs gfix to set
        ' dialect 3 on server:database.
        Dim writer As IO.TextWriter = File.CreateText(".\cmd.bat")
        writer.WriteLine("cd %WINDIR%")
        writer.WriteLine("cd..")
        writer.WriteLine("cd ""Program Files\Firebird\Firebird_2_1\bin""")
        writer.WriteLine("gfix -user " & BatchArg(txtUserName.Text) & " -password " & BatchArg(txtPassword.Text) & " " & BatchArg(txtServerName.Text & ":" & txtDatabase.Text) & " -sql_dialect 3")

        writer.Flush()
        writer.Close()
        ' Shell starts the batch hidden and does not wait, so it runs as its own process. The form
        ' then ends itself, and the next Load deletes the batch file.
        Shell(".\cmd.bat", AppWinStyle.Hide, False)
        MessageBox.Show("System will exit to apply the changes.", "DatabaseUpdate", MessageBoxButtons.OK, MessageBoxIcon.Information)
        System.Diagnostics.Process.GetCurrentProcess.Kill()
    End Sub

    ''' <summary>
    ''' On leaving the server box with the PAP address, ticks only OVERTIME_TABLE rows and unticks
    ''' every other row, replacing the RESET defaults from read_txt. Other server names leave the
    ''' grid as it was.
    ''' </summary>
    Private Sub txtServerName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServerName.Leave
        'Reset SQL Exceptions
        If txtServerName.Text.Trim = GetPAPServer() Then
            For Each Row As DataGridViewRow In DGV_list.Rows
                If Row.Cells(0).Value.ToString.Contains("OVERTIME_TABLE") Then
                    Row.Cells(1).Value = True
                Else
                    Row.Cells(1).Value = False
                End If
            Next
        End If
        'EndReset
    End Sub

    ''' <summary>
    ''' Empty handler; the server name is only acted on by the Leave handler and Button1_Click.
    ''' </summary>
    Private Sub txtServerName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtServerName.TextChanged

    End Sub

    ''' <summary>
    ''' Empty handler; the access code is only read when Button1_Click runs.
    ''' </summary>
    Private Sub txtUserAccess_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserAccess.TextChanged

    End Sub
End Class
