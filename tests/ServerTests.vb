<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test builds a Server, which copies data.mdb afresh, clears the software\Hdr key and runs
''' Form1 on its own STA thread, and disposing it closes every form and deletes data.mdb and IP.TXT.
''' All tests share those paths and that key, which is why the assembly runs them one at a time.
''' </summary>
Public Class ServerTests

    <Fact>
    Public Sub StartShowsMachineCodeAndLatestRecordOfThisMachine()
        ' Arguments are evaluated before the constructor, so the first ThisMac call starts and
        ' disposes a throwaway Server, deleting data.mdb, before this one copies it. Two rows
        ' carry this machine's MAC and 王五 is added after 张三, so a first grid row of 王五 and a count
        ' of 1 show that only this machine's newest record is listed.
        Using server As New Server({"张三", Server.ThisMac}, {"李四", "00:11:22:33:44:55"}, {"王五", Server.ThisMac})
            ' With the registry key just deleted, the title names the trial edition.
            Assert.Equal("电脑资产管理_服务端(试用版) V2.5", server.Ui(Function() server.Form.Text))
            Assert.NotEqual("", server.Ui(Function() server.Find(Of TextBox)("TextBox2").Text))
            Dim grid = server.Find(Of DataGridView)("DataGridView1")
            Assert.Equal("王五", server.Ui(Function() grid.Rows(0).Cells("使用人").Value))
            Assert.Equal("资产总数:1", server.Ui(Function() server.Find(Of Label)("Label8").Text))
        End Using
    End Sub

    <Fact>
    Public Sub StartServiceListensOnThePortAndWritesIpFile()
        ' Port 0 lets the system pick a free port, which stays bound on all addresses, so the
        ' first start on it must fail.
        Dim busy As New Net.Sockets.TcpListener(Net.IPAddress.Any, 0)
        busy.Start()
        Using server As New Server()
            server.Ui(Sub()
                          server.Find(Of TextBox)("TextBox5").Text = CType(busy.LocalEndpoint, Net.IPEndPoint).Port
                          server.Find(Of Button)("Button1").PerformClick()
                      End Sub)
            ' AnswerMessage waits up to 30 seconds for the box and closes it; any non-empty text
            ' passes.
            Assert.NotEqual("", Server.AnswerMessage())
            Assert.Equal("服务尚未启动", server.Ui(Function() server.Find(Of Label)("Label1").Text))
            busy.Stop()
            ' StartService takes a new free loopback port the same way, frees it and clicks
            ' Button1 with it.
            server.StartService()
            Assert.Equal("服务已经启动！", server.Ui(Function() server.Find(Of Label)("Label1").Text))
            Assert.StartsWith("服务器IP:", server.Ui(Function() server.Find(Of Label)("Label2").Text))
            Assert.False(server.Ui(Function() server.Find(Of TextBox)("TextBox5").Enabled))
            Assert.Contains("Port:" & server.Port, File.ReadAllText(Path.Combine(Application.StartupPath, "IP.TXT")))
            ' The connect succeeds only while something listens on the port; the client is closed
            ' without sending a line.
            Using client As New Net.Sockets.TcpClient
                client.Connect(Net.IPAddress.Loopback, server.Port)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SubmissionOfThisMachineIsLoggedAndStored()
        Using server As New Server()
            server.StartService()
            ' Wait returns once the server has closed the connection, so the row is stored before
            ' the checks.
            server.Submit(Server.ClientLine("张三", server.Form.netid)).Wait()
            Assert.Contains("张三的信息提交", server.Ui(Function() server.Find(Of TextBox)("TextBox1").Text))
            Dim row = Server.Sql(Server.DataFile, "select * from Hardware").Rows.Cast(Of DataRow).Single()
            Assert.Equal({"张三", "财务部", "i5-8400", server.Form.netid, "127.0.0.1", "PC-01", "WPS;CPU-Z;微信", "内存已升级"},
                         {row("使用人"), row("部门"), row("CPU"), row("MAC地址"), row("IP"), row("计算机名"), row("软件列表"), row("备注")})
        End Using
    End Sub

    <Fact>
    Public Sub LineWithoutUserOrMacStoresNothing()
        Using server As New Server()
            server.StartService()
            ' The first line lacks the 使用人 field and the second has an empty MAC; each is waited
            ' on in turn, so both were handled before the checks.
            server.Submit(Server.ClientLine("张三", server.Form.netid).Replace("使用人:张三|", "")).Wait()
            server.Submit(Server.ClientLine("张三", "")).Wait()
            Assert.Empty(Server.Stored())
            Assert.Equal("", server.Ui(Function() server.Find(Of TextBox)("TextBox1").Text))
        End Using
    End Sub

    <Fact>
    Public Sub TrialRefusesAnotherMachineAndTakesThisOne()
        Using server As New Server()
            server.StartService()
            ' The task is kept and waited on only after the refusal box is closed, since the
            ' server answers this line with that box.
            Dim other = server.Submit(Server.ClientLine("李四", "00:11:22:33:44:55"))
            Assert.Equal("收到新信息，注册后可添加非本机信息！", Server.AnswerMessage())
            other.Wait()
            ' After the other MAC is refused, a line from this machine is still stored, and it is
            ' the only row.
            server.Submit(Server.ClientLine("张三", server.Form.netid)).Wait()
            Assert.Equal({"张三"}, Server.Stored())
        End Using
    End Sub

    <Fact>
    Public Sub RefreshReloadsTheTable()
        Using server As New Server()
            server.StartService()
            server.Submit(Server.ClientLine("张三", server.Form.netid)).Wait()
            ' Button3 reloads from data.mdb, picking up the row the submission stored.
            server.Ui(Sub() server.Find(Of Button)("Button3").PerformClick())
            Assert.Equal("张三", server.Ui(Function() server.Find(Of DataGridView)("DataGridView1").Rows(0).Cells("使用人").Value))
            Assert.Equal("资产总数:1", server.Ui(Function() server.Find(Of Label)("Label8").Text))
        End Using
    End Sub

    <Fact>
    Public Sub SaveStoresChangedAddedAndDeletedRows()
        Using server As New Server({"张三", Server.ThisMac})
            ' The grid is bound to a DataTable; its rows are changed on the UI thread through Ui.
            Dim table As DataTable = server.Ui(Function() server.Find(Of DataGridView)("DataGridView1").DataSource)
            server.Ui(Sub()
                          table.Rows(0)("备注") = "已检修"
                          ' Rows.Add() with no values returns the new row, whose 使用人 is set; its
                          ' 备注 stays null.
                          table.Rows.Add()("使用人") = "赵六"
                      End Sub)
            ' ClickLater is used rather than Ui because the save handler waits on a message box,
            ' which AnswerMessage closes from this thread.
            server.ClickLater("Button2")
            Assert.Equal("保存成功", Server.AnswerMessage())
            ' SQLite's || joins the columns and ifnull turns the null 备注 into '', giving "赵六 "
            ' with a trailing space.
            Assert.Equal({"张三 已检修", "赵六 "}, Server.Stored("[使用人] || ' ' || ifnull([备注], '')"))
            server.Ui(Sub() server.Find(Of Button)("Button3").PerformClick())
            ' The table is read again after Button3 so the delete goes to the table the grid now
            ' shows.
            table = server.Ui(Function() server.Find(Of DataGridView)("DataGridView1").DataSource)
            server.Ui(Sub() table.Rows(0).Delete())
            server.ClickLater("Button2")
            Assert.Equal("保存成功", Server.AnswerMessage())
            Assert.Equal({"赵六"}, Server.Stored())
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesHeadersThenRowsTabSeparated()
        Dim target = Path.Combine(Path.GetTempPath(), "资产.xls")
        ' Deleted first so a file left by an earlier run cannot pass.
        File.Delete(target)
        Using server As New Server({"张三", Server.ThisMac})
            server.ClickLater("Button6")
            Server.AnswerFileDialog(target)
            Assert.Equal("导出成功!", Server.AnswerMessage())
        End Using
        ' Read after the Using block has closed every form, in the system's default encoding.
        Dim lines = File.ReadAllLines(target, Text.Encoding.Default)
        Assert.StartsWith("Id" & vbTab & "使用人" & vbTab & "部门" & vbTab, lines(0))
        Assert.StartsWith("1" & vbTab & "张三" & vbTab, lines(1))
    End Sub

    <Fact>
    Public Sub FilterKeepsMatchingRowsAndCounts()
        Using server As New Server({"张三", Server.ThisMac})
            ' This is the filter column; AddRows gave the row the list 'WPS;QQ;微信'.
            server.Ui(Sub() server.Find(Of ComboBox)("ComboBox1").Text = "软件列表")
            For Each word In {"QQ", "Office"}
                server.Ui(Sub()
                              server.Find(Of TextBox)("TextBox4").Text = word
                              server.Find(Of Button)("Button7").PerformClick()
                          End Sub)
                ' QQ is in that list and gives a count of 1; Office is not and gives 0.
                Assert.Equal(If(word = "QQ", "资产总数:1", "资产总数:0"), server.Ui(Function() server.Find(Of Label)("Label8").Text))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickOnSoftwareListShowsOneProgramALine()
        Using server As New Server({"张三", Server.ThisMac})
            server.Ui(Sub()
                          Dim grid = server.Find(Of DataGridView)("DataGridView1")
                          grid.CurrentCell = grid.Rows(0).Cells("软件列表")
                          ' OnDoubleClick is protected, so reflection raises DoubleClick on the
                          ' grid with the software list cell current.
                          GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {EventArgs.Empty})
                      End Sub)
            Dim list = Server.WaitForm("Form2")
            ' The stored 'WPS;QQ;微信' must come back as three CrLf-separated lines in Form2's
            ' TextBox1.
            Assert.Equal({"WPS", "QQ", "微信"}, server.Ui(Function() list.Controls("TextBox1").Text.Split({vbCrLf}, StringSplitOptions.None)))
        End Using
    End Sub

    <Fact>
    Public Sub MergeAddsTheRowsOfAnotherDatabase()
        Dim other = Path.Combine(Path.GetTempPath(), "other.mdb")
        ' A second database made from the shipped file, holding two rows with other MACs.
        Server.AddRows(other, {"李四", "00:11:22:33:44:55"}, {"王五", "00:11:22:33:44:66"})
        Using server As New Server({"张三", Server.ThisMac})
            server.ClickLater("Button8")
            Server.AnswerFileDialog(other)
            ' No message is answered after a good merge, so data.mdb is polled for up to 10
            ' seconds until it holds three rows.
            For i = 1 To 100
                If Server.Stored().Length = 3 Then Exit For
                Thread.Sleep(100)
            Next
            Assert.Equal({"张三", "李四", "王五"}, Server.Stored())
            ' One is subtracted for the grid's blank new-entry row; all three stored rows are
            ' listed.
            Assert.Equal(3, server.Ui(Function() server.Find(Of DataGridView)("DataGridView1").Rows.Count - 1))
            ' From here every insert into Hardware aborts with 'refused', so a second merge must
            ' report that error and add nothing.
            Server.Sql(Server.DataFile, "create trigger refuse before insert on Hardware begin select raise(abort, 'refused'); end")
            server.ClickLater("Button8")
            Server.AnswerFileDialog(other)
            Assert.Contains("refused", Server.AnswerMessage())
            Assert.Equal(3, Server.Stored().Length)
        End Using
    End Sub

    <Fact>
    Public Sub ClientsConnectedAtOnceAreAllTakenAndTheSameMacUpdatesItsRow()
        Using server As New Server()
            server.StartService()
            ' Both clients connect before either sends, and both lines carry this machine's MAC;
            ' 王五, sent second, must replace 张三's row rather than add one.
            server.Submit(Server.ClientLine("张三", server.Form.netid), Server.ClientLine("王五", server.Form.netid)).Wait()
            Assert.Contains("王五的信息提交", server.Ui(Function() server.Find(Of TextBox)("TextBox1").Text))
            Assert.Equal({"王五"}, Server.Stored())
            ' Counts the /proc/self/fd links to data.mdb; zero means no connection kept the file
            ' open after the submissions.
            Assert.Equal(0, Server.OpenHandles())
        End Using
    End Sub

    <Fact>
    Public Sub CopyPutsTheMachineCodeOnTheClipboard()
        Using server As New Server()
            server.Ui(Sub()
                          ' The tab is selected first, since PerformClick does nothing for a
                          ' button that cannot be selected while hidden.
                          server.Find(Of TabControl)("TabControl1").SelectedIndex = 1
                          server.Find(Of Button)("Button4").PerformClick()
                      End Sub)
            ' Both reads run on the UI thread, which is STA as the clipboard requires.
            Assert.Equal(server.Ui(Function() server.Find(Of TextBox)("TextBox2").Text), server.Ui(Function() Clipboard.GetText()))
        End Using
    End Sub

    <Fact>
    Public Sub WrongRegistrationCodeIsRefusedAndNotStored()
        Using server As New Server()
            server.Ui(Sub()
                          server.Find(Of TabControl)("TabControl1").SelectedIndex = 1
                          server.Find(Of TextBox)("TextBox3").Text = "1234567"
                      End Sub)
            server.ClickLater("Button5")
            Assert.Equal("请输入正确的注册码!", Server.AnswerMessage())
            ' The constructor deleted software\Hdr, so OpenSubKey returns a key only because Form1
            ' made it; its reg value must stay empty.
            Assert.Equal("", Microsoft.Win32.Registry.CurrentUser.OpenSubKey("software\Hdr").GetValue("reg"))
            Assert.Equal("电脑资产管理_服务端(试用版) V2.5", server.Ui(Function() server.Form.Text))
        End Using
    End Sub

End Class
