' Starts Form1 as the program does, on a fresh copy of data.mdb and an empty registry key, and plays
' the user and the client: clicks, dialogs and one line over TCP. Form1 keeps its files beside the
' program that runs, here the test host.
Public NotInheritable Class Server
    Implements IDisposable

    Public Shared ReadOnly DataFile As String = Path.Combine(Application.StartupPath, "data.mdb")
    Public Form As 电脑资产管理_服务器端.Form1
    Private Shared thisMachine As String
    Public Port As Integer

    ' Rows given as (使用人, MAC地址) are in data.mdb, with a software list, before the program starts.
    Public Sub New(ParamArray rows As String()())
        AddRows(DataFile, rows)
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("software\Hdr", False)
        Dim shown As New ManualResetEventSlim
        Dim ui As New Thread(Sub()
                                 Form = New 电脑资产管理_服务器端.Form1
                                 AddHandler Form.Shown, Sub() shown.Set()
                                 Application.Run(Form)
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Assert.True(shown.Wait(60000), "Form1 did not open")
    End Sub

    ' This machine's MAC address, as Form1 finds it.
    Public Shared Function ThisMac() As String
        If thisMachine Is Nothing Then
            Using probe As New Server()
                thisMachine = probe.Form.netid
            End Using
        End If
        Return thisMachine
    End Function

    ' A new database file from the shipped data.mdb, holding the given rows.
    Public Shared Sub AddRows(ByVal file As String, ParamArray rows As String()())
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.mdb"), file, True)
        For Each row In rows
            Sql(file, "insert into Hardware ([使用人], [MAC地址], [软件列表]) values (?, ?, 'WPS;QQ;微信')", row)
        Next
    End Sub

    Public Function Find(Of T As Control)(ByVal name As String) As T
        Return CType(Form.Controls.Find(name, True)(0), T)
    End Function

    Public Function Ui(Of T)(ByVal work As Func(Of T)) As T
        Return CType(Form.Invoke(work), T)
    End Function

    Public Sub Ui(ByVal work As Action)
        Form.Invoke(work)
    End Sub

    ' A click whose handler waits on a dialog: the test answers the dialog meanwhile.
    Public Sub ClickLater(ByVal button As String)
        Form.BeginInvoke(New Action(Sub() Find(Of Button)(button).PerformClick()))
    End Sub

    Public Shared Function Sql(ByVal file As String, ByVal text As String, ParamArray values As Object()) As DataTable
        Using cn As New SqliteConnection("Data Source=" & file)
            cn.Open()
            Using cmd As New SqliteCommand(text, cn)
                For Each value In values
                    cmd.Parameters.Add(New SqliteParameter With {.Value = value})
                Next
                Dim table As New DataTable
                table.Load(cmd.ExecuteReader())
                Return table
            End Using
        End Using
    End Function

    ' One column of the rows stored in data.mdb, in the order they were added.
    Public Shared Function Stored(Optional ByVal column As String = "[使用人]") As Object()
        Return Sql(DataFile, "select " & column & " from Hardware order by Id").Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray()
    End Function

    ' How many files this process holds open on data.mdb.
    Public Shared Function OpenHandles() As Integer
        Return Directory.GetFiles("/proc/self/fd").Count(Function(fd) New Mono.Unix.UnixSymbolicLinkInfo(fd).ContentsPath = DataFile)
    End Function

    Public Shared Function WaitForm(ByVal typeName As String) As Form
        For i = 1 To 300
            For Each open As Form In Application.OpenForms
                If open.GetType().Name = typeName Then Return open
            Next
            Thread.Sleep(100)
        Next
        Throw New TimeoutException(typeName & " did not open")
    End Function

    ' Closes the next MessageBox and returns its text.
    Public Shared Function AnswerMessage() As String
        Dim box As Form = WaitForm("MessageBoxForm")
        Dim text As String = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
        box.Invoke(New Action(AddressOf box.Close))
        Return text
    End Function

    ' Types the file name into the next open or save dialog and confirms it.
    Public Shared Sub AnswerFileDialog(ByVal fileName As String)
        Dim dialog As Form = WaitForm("DialogForm")
        dialog.Invoke(New Action(Sub()
                                     Dim controls = dialog.Controls.Cast(Of Control)()
                                     controls.OfType(Of ComboBox)().First(Function(c) c.Name = "" AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                                     controls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
                                 End Sub))
    End Sub

    ' Clicks 启动服务 on a free port.
    Public Sub StartService()
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Ui(Sub()
               Find(Of TextBox)("TextBox5").Text = Port
               Find(Of Button)("Button1").PerformClick()
           End Sub)
    End Sub

    ' Connects a client for each line, all at once, then sends the lines one after another, each
    ' when the server has closed the connection before it; the task ends when the last one is closed.
    Public Function Submit(ParamArray lines As String()) As Tasks.Task
        Return Tasks.Task.Run(Sub()
                                  Dim clients = lines.Select(Function(line) New Net.Sockets.TcpClient).ToArray()
                                  For Each client In clients
                                      For i = 1 To 50
                                          Try
                                              client.Connect(Net.IPAddress.Loopback, Port)
                                              Exit For
                                          Catch ex As Net.Sockets.SocketException
                                              Thread.Sleep(100)
                                          End Try
                                      Next
                                  Next
                                  If clients.Length > 1 Then Thread.Sleep(500)
                                  For i = 0 To lines.Length - 1
                                      Using stream = clients(i).GetStream()
                                          Dim bytes = Text.Encoding.UTF8.GetBytes(lines(i) & vbLf)
                                          stream.Write(bytes, 0, bytes.Length)
                                          stream.ReadTimeout = 30000
                                          stream.Read(New Byte(0) {}, 0, 1)
                                      End Using
                                  Next
                              End Sub)
    End Function

    Public Shared Function ClientLine(ByVal user As String, ByVal mac As String) As String
        Return "使用人:" & user & "|部门:财务部|CPU:i5-8400|主板:B360M|内存:8G|硬盘:500G|显卡:UHD630|显示器:P2419H|操作系统:Windows 10|MAC地址:" & mac & "|IP:127.0.0.1|计算机名:PC-01|软件列表:WPS;CPU-Z;微信|备注:内存已升级"
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each open In Application.OpenForms.Cast(Of Form)().Reverse().ToArray()
            open.Invoke(New Action(AddressOf open.Close))
        Next
        File.Delete(DataFile)
        File.Delete(Path.Combine(Application.StartupPath, "IP.TXT"))
    End Sub
End Class
