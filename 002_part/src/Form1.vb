Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Management
Imports System.Data.OleDb

''' <summary>
''' Main server window. It listens on a TCP port for one-line hardware reports from clients, stores
''' them in the Hardware table of data.mdb, and shows, edits, filters, merges and exports those rows
''' in DataGridView1. Whether the program counts as registered (ZCed) decides two things: whether
''' reports from other machines are stored, and whether the grid shows every row or only this
''' machine's latest row.
''' </summary>
Public Class Form1
    '---------------------变量--------------------
    '-----通讯端口
    Dim iPort As Integer = 8000
    '------读取线程变量
    Dim thThreadRead As System.Threading.Thread
    '-----服务端侦听变量声明
    Dim tlTcpListen As TcpListener
    '-----Bool变量 制作循环
    Dim blistener As Boolean = True
    '-----建立变量传输流
    Dim nsStream As NetworkStream
    '-----读取变量传输流
    Dim srRead As StreamReader
    '-----收发数据程序
    ' ---------对所有侦听到的端口读取变量 同时实现对全部侦听到的端口作同时接收或者发送指定信息--------------------
    Private tcClient As TcpClient
    ''' <summary>
    ''' Filled only by dowork: each accepted client is added, and no code here removes one, so the
    ''' list grows for as long as the listener runs.
    ''' </summary>
    Private lstClient As List(Of TcpClient)
    '-----保存注册码
    Dim ZCed As Boolean
    '-----注册码
    Dim ZC As String
    '-----端口mac地址
    Public netid As String = ""
    '-----端口ip 
    Public ip As String
    '-----监听线程
    Dim thd As System.Threading.Thread
    '-----MD5联系
    Dim Va As String
    ''' <summary>
    ''' Va holds the registry value "reg" (the stored registration code). Varand holds the registry
    ''' value "rand", a random number that stands in as the machine code when no disk serial is
    ''' found.
    ''' </summary>
    Dim Varand As String
    '---------获取MAC信息-------------
    Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("select * from win32_NetworkAdapterConfiguration")
    ''' <summary>
    ''' This adapter list is captured once, when the form is built. Listen queries the searcher
    ''' again on each report, while Button1_Click and Form1_Load reuse this snapshot.
    ''' </summary>
    Dim moc2 As ManagementObjectCollection = searcher.Get()
    ''' <summary>
    ''' Every database operation opens its own connection from this string, which points at data.mdb
    ''' in the program's startup folder.
    ''' </summary>
    Dim cnStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Application.StartupPath + "\data.mdb;Persist Security Info=False"



    '''''开始侦听工作程序
    Private Sub dowork()
        ' Runs on the background thread started by Button1_Click. It accepts clients forever and
        ' hands each one to its own Listen thread.
        Try
            ' The implicit String-to-Integer conversion throws on non-numeric text. The Catch
            ' below handles that the same way as a port that cannot be opened.
            Dim sport As Integer = TextBox5.Text
            tlTcpListen = New TcpListener(IPAddress.Any, sport)   '侦听实例
            tlTcpListen.Start()                                  '开始侦听
        Catch ex As Exception
            ' This is a worker thread, so the UI is touched only through Invoke. The failure path
            ' puts the form back in its not-started state so the user can fix the port and press
            ' Button1 again.
            Me.Invoke(New EventHandler(Sub()
                                           Label1.Text = "服务尚未启动"
                                           Button1.Enabled = True
                                           TextBox5.Enabled = True
                                           MessageBox.Show(ex.Message, "错误")
                                       End Sub))
            Exit Sub
        End Try
        ' A new list is created each time listening starts, so clients from an earlier failed
        ' start are not kept.
        lstClient = New List(Of TcpClient)                   '创建时定义出客户端实例  
        lstClient.Clear()
        Do
            ' AcceptTcpClient blocks until a client connects. The loop has no exit, and because
            ' the thread is a background thread it ends when the process ends.
            tcClient = tlTcpListen.AcceptTcpClient()                              '收到请求 此处代码会一直执行建立一个端口对象 多客户   
            lstClient.Add(tcClient)                              '客户列表第1个
            ' The field thd is overwritten for each client. The client is passed as the thread's
            ' start parameter, so each Listen call works on its own connection rather than on the
            ' shared tcClient field.
            thd = New Thread(AddressOf Listen)                      '每一个线程执行一个过程
            thd.IsBackground = True
            thd.Start(tcClient)
        Loop
    End Sub
    ''' <summary>
    ''' Handles one report per connection. It reads one line, parses the '|'-separated "label:value"
    ''' fields, then updates or inserts the Hardware row keyed by the MAC value. Every path that
    ''' handles a line closes the stream, reader and client, then aborts the thread.
    ''' </summary>
    Private Sub Listen(ByVal tcClient As TcpClient)
        '-----------读完成 建立发送通道
        Dim nsStream As NetworkStream = tcClient.GetStream()                                     '当所有申请的端口都侦听到了，此时本端与所有申请的端口建立了会话chanel

        Dim srRead As StreamReader = New StreamReader(nsStream)
        '-------------------持续读-----------------------------------
        Dim sRead As String
        Do While (blistener)
            '读
            sRead = srRead.ReadLine()
            ' A null line (the peer closed the connection) or a line without the user field marker
            ' is rejected at once, with no database work.
            If sRead Is Nothing OrElse sRead.Contains("使用人") = False Then
                nsStream.Close()
                srRead.Close()
                tcClient.Close()
                Thread.CurrentThread.Abort()
                Exit Sub
            End If
            Dim sysm As String = DateTime.Now.ToShortTimeString()
            ' A line equal to "STOP" or empty goes to the Else branch, which closes the
            ' connection.
            If sRead <> "STOP" And sRead <> "" Then
                ' Listen always runs on a worker thread, so this is normally True. If it were
                ' False, nothing would be parsed and the loop would read the next line.
                If TextBox1.InvokeRequired = True Then
                    Dim Cpu As String
                    Dim userName As String
                    Dim zhuban As String
                    Dim neicun As String
                    Dim yingpan As String
                    Dim xianka As String
                    Dim xianshiqi As String
                    Dim MAC As String
                    Dim clientIP As String
                    Dim Zhuji As String
                    Dim Os As String
                    Dim bumen As String
                    Dim Bz As String
                    Dim ruanjian As String
                    '使用FOR循环得到复数个每一个的值
                    For Each field As String In sRead.Split("|"c)
                        If field.StartsWith("CPU") = True Then
                            Cpu = field.Replace("CPU:", "")
                        ElseIf field.StartsWith("主板:") = True Then
                            zhuban = field.Replace("主板:", "")
                        ElseIf field.StartsWith("内存") = True Then
                            neicun = neicun + field
                        ElseIf field.StartsWith("硬盘") = True Then
                            yingpan = yingpan + field
                        ElseIf field.StartsWith("显卡") = True Then
                            xianka = xianka + field
                        ElseIf field.StartsWith("显示器") = True Then
                            xianshiqi = xianshiqi + field
                        ElseIf field.StartsWith("使用人") = True Then
                            userName = field.Replace("使用人:", "")
                        ElseIf field.StartsWith("部门") = True Then
                            bumen = field.Replace("部门:", "")
                        ElseIf field.StartsWith("MAC地址") = True Then
                            MAC = field.Replace("MAC地址:", "")
                        ElseIf field.StartsWith("操作系统") = True Then
                            Os = field.Replace("操作系统:", "")
                        ElseIf field.StartsWith("IP") = True Then
                            clientIP = field.Replace("IP:", "")
                        ElseIf field.StartsWith("计算机名") = True Then
                            Zhuji = field.Replace("计算机名:", "")
                        ElseIf field.StartsWith("软件列表") = True Then
                            ruanjian = field.Replace("软件列表:", "")
                        ElseIf field.StartsWith("备注") = True Then
                            Bz = field.Replace("备注:", "")
                        End If
                    Next
                    ' In VB, Nothing = "" is True, so a report with no MAC field is also dropped
                    ' here. The MAC is the row key for both update and insert.
                    If MAC = "" Then
                        nsStream.Close()
                        srRead.Close()
                        tcClient.Close()
                        Thread.CurrentThread.Abort()
                        Exit Sub
                    End If
                    ' Longer MAC strings are cut to their first 244 characters. For example, a
                    ' 300-character value keeps characters 1 to 244, so the stored key and the
                    ' exsql lookup always use the same cut value.
                    If MAC.Length >= 244 Then
                        MAC = Strings.Left(MAC, 244)
                    End If
                    Dim msgText As String = sysm & " " & userName & "的信息提交" & vbCrLf

                    Me.Invoke(New EventHandler(Sub() TextBox1.AppendText(msgText)))
                    ' The adapter list is queried again, so netid is the MAC of the first
                    ' IP-enabled adapter at the moment the report arrives.
                    moc2 = searcher.Get()

                    For Each mo As ManagementObject In moc2
                        If CBool(mo("IPEnabled")) = True Then

                            netid = mo("MACAddress")
                            Exit For
                        End If
                    Next

                    'sql有mac地址存在
                    If exsql(MAC) = True Then
                        If ZCed = True Then
                            Dim sqlstr As String = "Update Hardware Set [使用人] = ?,[部门] = ?,[CPU] = ?,[主板] = ?,[内存] = ?,[硬盘] = ?,[显卡] = ?,[显示器] = ?,[操作系统] = ?,[ip] = ?,[计算机名] = ?,[备注] = ?,[软件列表] = ?  WHERE [MAC地址] = ?"
                            Dim CN2 As OleDb.OleDbConnection = New OleDb.OleDbConnection(cnStr)
                            CN2.Open()
                            Dim CMD2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(sqlstr, CN2)
                            ' OleDb parameters bind by position, so this argument order must match
                            ' the "?" order in sqlstr, with MAC last to fill the WHERE clause.
                            AddParameters(CMD2, userName, bumen, Cpu, zhuban, neicun, yingpan, xianka, xianshiqi, Os, clientIP, Zhuji, Bz, ruanjian, MAC)
                            CMD2.ExecuteNonQuery()
                            CN2.Close()
                        Else
                            If MAC.Contains(netid) = True Then
                                Dim sqlstr As String = "Update Hardware Set [使用人] = ?,[部门] = ?,[CPU] = ?,[主板] = ?,[内存] = ?,[硬盘] = ?,[显卡] = ?,[显示器] = ?,[操作系统] = ?,[ip] = ?,[计算机名] = ?,[备注] = ?,[软件列表] = ?  WHERE [MAC地址] = ?"
                                Dim CN2 As OleDb.OleDbConnection = New OleDb.OleDbConnection(cnStr)
                                CN2.Open()
                                Dim CMD2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(sqlstr, CN2)
                                AddParameters(CMD2, userName, bumen, Cpu, zhuban, neicun, yingpan, xianka, xianshiqi, Os, clientIP, Zhuji, Bz, ruanjian, MAC)
                                CMD2.ExecuteNonQuery()
                                CN2.Close()
                            Else
                                ' DefaultDesktopOnly lets this worker thread show the box without
                                ' the form's UI thread. The call blocks this client's thread until
                                ' the box is dismissed.
                                MessageBox.Show("收到新信息，注册后可添加非本机信息！", "温馨提示：", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                            End If
                        End If
                    'sql无mac地址
                    Else
                        If ZCed = True Then
                            ' The whole table is loaded so the command builder can derive an
                            ' INSERT from the SELECT. Only the one added row is sent by Update.
                            Dim da As New OleDb.OleDbDataAdapter("SELECT * from Hardware", cnStr)
                            Dim cBuilder As New OleDb.OleDbCommandBuilder(da)
                            Dim dt As New DataTable

                            da.Fill(dt)
                            ''''''填表代码
                            Dim dRow As DataRow = dt.Rows.Add
                            dRow("使用人") = userName
                            dRow("部门") = bumen
                            dRow("CPU") = Cpu
                            dRow("主板") = zhuban
                            dRow("内存") = neicun
                            dRow("显卡") = xianka
                            dRow("硬盘") = yingpan
                            dRow("显示器") = xianshiqi
                            dRow("操作系统") = Os
                            dRow("计算机名") = Zhuji
                            dRow("MAC地址") = MAC
                            dRow("ip") = clientIP
                            dRow("备注") = Bz
                            dRow("软件列表") = ruanjian
                            da.Update(dt)
                        Else
                            If MAC.Contains(netid) = True Then
                                Dim da As New OleDb.OleDbDataAdapter("SELECT * from Hardware", cnStr)
                                Dim cBuilder As New OleDb.OleDbCommandBuilder(da)
                                Dim dt As New DataTable
                                da.Fill(dt)
                                Dim dRow As DataRow = dt.Rows.Add
                                dRow("使用人") = userName
                                dRow("部门") = bumen
                                ' These column names differ in case from the registered branch.
                                ' DataTable column lookup falls back to a case-insensitive match
                                ' when no exact name exists, so they resolve to the same columns.
                                dRow("cpu") = Cpu
                                dRow("主板") = zhuban
                                dRow("内存") = neicun
                                dRow("显卡") = xianka
                                dRow("硬盘") = yingpan
                                dRow("显示器") = xianshiqi
                                dRow("操作系统") = Os
                                dRow("计算机名") = Zhuji
                                dRow("mac地址") = MAC
                                dRow("ip") = clientIP
                                dRow("备注") = Bz
                                dRow("软件列表") = ruanjian
                                da.Update(dt)
                            Else
                                MessageBox.Show("收到新信息，注册后可添加非本机信息！", "温馨提示：", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                            End If

                        End If
                    End If
                    ' After one report the connection is always closed and the thread aborted, so
                    ' the Do loop never runs a second pass.
                    nsStream.Close()
                    srRead.Close()
                    tcClient.Close()
                    Thread.CurrentThread.Abort()
                    Exit Sub
                End If

            Else
                nsStream.Close()
                srRead.Close()
                tcClient.Close()
                Thread.CurrentThread.Abort()
                Exit Sub
            End If

        Loop
    End Sub
    ''' <summary>
    ''' Adds each value as a positional "?" parameter in argument order. Nothing becomes "", so
    ''' fields missing from a report are stored as empty strings rather than failing to bind.
    ''' </summary>
    Private Sub AddParameters(ByVal cmd As OleDb.OleDbCommand, ByVal ParamArray values() As String)
        For Each v As String In values
            cmd.Parameters.AddWithValue("?", If(v, ""))
        Next
    End Sub
    ''' <summary>
    ''' Returns True when at least one Hardware row has exactly this MAC value. It opens and closes
    ''' its own connection on each call.
    ''' </summary>
    Private Function exsql(ByVal mac As String) As Boolean
        Dim sql As String, cn As OleDb.OleDbConnection, cm As OleDb.OleDbCommand, dr As OleDb.OleDbDataReader
        sql = "Select [MAC地址] from Hardware where [MAC地址] = ?"
        cn = New OleDb.OleDbConnection(cnStr)
        cn.Open()
        cm = New OleDb.OleDbCommand(sql, cn)
        AddParameters(cm, mac)
        dr = cm.ExecuteReader
        If dr.Read = True Then
            exsql = True
        Else
            exsql = False
        End If
        dr.Close()
        cn.Close()
    End Function
    '''''开始侦听按钮
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Uses the first adapter with IP enabled. Its MAC goes to netid, and the first entry of
        ' its address array is shown as the server IP and written to IP.TXT.
        For Each mo As ManagementObject In moc2
            If CBool(mo("IPEnabled")) = True Then
                '-----保存MAC地址
                netid = mo("MACAddress")
                '-----保存IP地址
                ip = mo("IpAddress")(0)
                Exit For
            End If
        Next
        '启动侦听线程
        thThreadRead = New Thread(AddressOf Me.dowork)
        thThreadRead.IsBackground = True
        thThreadRead.Start()
        Button1.Enabled = False
        Label1.Text = "服务已经启动！"
        Label2.Text = "服务器IP:" + ip
        Label1.ForeColor = Color.Red
        '-------------建立IP txt文件
        Dim sw As StreamWriter = New StreamWriter(Application.StartupPath + "\IP.TXT")
        sw.WriteLine("**此文件为客户端IP配置文件**" & vbCrLf & "**请在下方输入服务器IP地址****" & vbCrLf & "IP:" + ip + vbCrLf & "**请在下方填写端口号默认为8000**" & vbCrLf & "Port:" + TextBox5.Text)
        sw.Close()
        ' The port box is locked because dowork has already read it. It is only unlocked again if
        ' opening the listener fails.
        TextBox5.Enabled = False
    End Sub
    '''''关闭窗体释放内存
    Private Sub Form1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Closing errors are swallowed so the rest of disposal still runs.
        Try
            nsStream.Close()
            srRead.Close()
            tcClient.Close()
        Catch
        End Try
        If Me.Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Me.Disposing)
    End Sub
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Returns -1 when the file exists and 0 otherwise.
    ''' </summary>
    Private Function FileExist(ByVal sFileName As String) As Integer
        Dim fso As FileInfo
        fso = New FileInfo(sFileName)
        If fso.Exists Then
            FileExist = -1
        Else
            FileExist = 0
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Shows the row count in Label8. RowCount includes the blank new-record row, so 1 is
    ''' subtracted: RowCount 6 shows "资产总数:5", and 1 or 0 shows 0. Under a RowFilter, only visible
    ''' rows are counted.
    ''' </summary>
    Public Function CMCont() As String

        If DataGridView1.RowCount > 1 Then
            Label8.Text = "资产总数:" & DataGridView1.RowCount - 1
        Else
            Label8.Text = "资产总数:" & "0"
        End If

    End Function

    ''' <summary>
    ''' Returns the serial number of the first Win32_DiskDrive with a non-empty serial, or Nothing
    ''' when there is none.
    ''' </summary>
    Public Function GetCpuid() As String
        Dim disks As String
        Dim DiskSearcher As ManagementObjectSearcher = New ManagementObjectSearcher("Select * From Win32_DiskDrive")
        For Each Disk As ManagementObject In DiskSearcher.Get
            disks = Disk.Item("serialnumber")
            If disks <> "" Then
                Exit For
            End If
        Next Disk
        Return disks
    End Function

    '''''启动窗体获得IP,读取数据库
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '------------检查是否为映射文件测试软件
        If Environment.CurrentDirectory.Contains("//") Or Environment.CurrentDirectory.Contains("\\") Then
            MessageBox.Show("请复制到本机!", "温馨提示:")
            End
        End If
        ComboBox1.Text = "使用人"
        TextBox5.Text = iPort

        '-----------------注册合法性判断
        Dim iprd As New Random()
        Dim randValue As String
        randValue = iprd.Next.ToString

        '先检测注册表中是否有该项
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\Hdr", "reg", Nothing) Is Nothing Then
            Dim regkey1 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
            Dim newkey1 As Microsoft.Win32.RegistryKey = regkey1.CreateSubKey("software\Hdr")
            newkey1.SetValue("reg", "", Microsoft.Win32.RegistryValueKind.String)
        End If
        Dim reg As String = "Software\Hdr" '软件的基本注册表项，自己定
        Va = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(reg, True).GetValue("reg")
        ' "rand" may not exist yet, so Varand can be Nothing here. The branches below create it
        ' and read it again.
        Varand = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(reg, True).GetValue("rand")
        '再检测注册表中是否有该项

        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\Hdr", "rand", Nothing) Is Nothing Then
            Dim regkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
            Dim newkey As Microsoft.Win32.RegistryKey = regkey.CreateSubKey("software\Hdr")
            newkey.SetValue("rand", randValue, Microsoft.Win32.RegistryValueKind.String)
            Varand = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(reg, True).GetValue("rand")
        Else
            If Varand = "" Then
                Dim regkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
                Dim newkey As Microsoft.Win32.RegistryKey = regkey.CreateSubKey("software\Hdr")
                ' An existing but empty "rand" is replaced with at most the first 7 digits of the
                ' new random number.
                newkey.SetValue("rand", Strings.Left(randValue, 7), Microsoft.Win32.RegistryValueKind.String)
                Varand = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(reg, True).GetValue("rand")
            End If
        End If

        Dim localMachine As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
        '-----------------------------------------------
        TextBox2.Text = Strings.Right(GetCpuid(), 3) & Strings.Left(GetCpuid(), 4)
        If TextBox2.Text = "" Then
            TextBox2.Text = Varand
        End If
        ZC = TextBox2.Text
        ' The expected registration code is built as follows: MD5 hex of the machine code, keep
        ' its last 8 characters in upper case, append "CXW", take the MD5 hex again, and keep its
        ' last 7 characters in upper case. Button5_Click_1 uses the same derivation when it stores
        ' "reg".
        If Va = Strings.Right(funcMD5(Strings.Right(funcMD5(ZC), 8).ToUpper + "CXW"), 7).ToUpper Then
            ZCed = True
            ' Registered: the second tab page is detached, and the grid loads every Hardware row.
            TabControl1.TabPages(1).Parent = Nothing
            '''''
            Dim CN3 As OleDb.OleDbConnection = New OleDb.OleDbConnection(cnStr)
            Dim sql5 As String = "select * from Hardware "
            Dim da5 As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(sql5, CN3)
            Dim ds5 As DataSet = New DataSet
            '将SQL检索到的字段(使用da5),填充到ds5 数据集,数据暂存在ds5中
            da5.Fill(ds5, "Hardware")
            '数据集中的内容(ds5.table[Hardware]当然也可以是根据用户权限过滤过的内容)
            '按照DataGridView1中的列(字段),一一分配到dataGridview1中，作为输出.
            DataGridView1.DataSource = ds5.Tables(0)
            ' The first column is hidden in every grid load in this form.
            DataGridView1.Columns(0).Visible = False
            DataGridView1.RowHeadersWidth = 13
            Me.Text = "电脑资产管理_服务端V2.5"
        Else

            '获取本地注册信息
            For Each mo As ManagementObject In moc2
                If CBool(mo("IPEnabled")) = True Then
                    '-----保存MAC地址
                    netid = mo("MACAddress")
                    '-----保存IP地址
                    ip = mo("IpAddress")(0)
                    Exit For
                End If
            Next
            Dim CN3 As OleDb.OleDbConnection = New OleDb.OleDbConnection(cnStr)
            Dim sql5 As String = "select top 1 * from Hardware  where [MAC地址] like ?  order by Id desc "
            Dim da5 As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(sql5, CN3)
            ' The LIKE pattern is "%" + MAC + "%", so the match is a substring match. It is passed
            ' as a parameter, not joined into the SQL text.
            AddParameters(da5.SelectCommand, "%" & netid & "%")
            Dim ds5 As DataSet = New DataSet
            '将SQL检索到的字段(使用da5),填充到ds5 数据集,数据暂存在ds5中
            da5.Fill(ds5, "Hardware")
            '数据集中的内容(ds5.table[Hardware]当然也可以是根据用户权限过滤过的内容)
            '按照DataGridView1中的列(字段),一一分配到dataGridview1中，作为输出.
            DataGridView1.DataSource = ds5.Tables(0)
            DataGridView1.RowHeadersWidth = 13
            DataGridView1.Columns(0).Visible = False

        End If
        CMCont()
    End Sub
    '''''''''''''''''''保存文件
    Private Function Save_Data() As Boolean
        Try
            '将DataGridVirew1中的记录现实成数据结构。
            Dim dt As DataTable
            dt = DataGridView1.DataSource
            ' "where 1=2" returns no rows but still gives the command builder the table schema.
            ' The builder needs it to generate the INSERT, UPDATE and DELETE commands that Update
            ' uses.
            Dim da As New OleDb.OleDbDataAdapter("select * from Hardware where 1=2", cnStr)
            Dim cBuilder As New OleDb.OleDbCommandBuilder(da)
            da.Update(dt)
            MessageBox.Show("保存成功", "温馨提示：")
            Return True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Save_Data()
        CMCont()
    End Sub
    '''''''刷新数据
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Reloads the grid with the same query rule as Form1_Load: only the newest row for this
        ' machine's MAC when unregistered, and all rows when registered. Unsaved edits and any
        ' RowFilter are discarded with the old table.
        Dim CN3 As OleDb.OleDbConnection = New OleDb.OleDbConnection(cnStr)
        Dim da5 As OleDb.OleDbDataAdapter
        Dim ds5 As DataSet = New DataSet
        Dim sql5 As String
        If ZCed = False Then
            sql5 = "select top 1 * from Hardware  where [MAC地址] like ? order by ID desc"
            da5 = New OleDb.OleDbDataAdapter(sql5, CN3)
            AddParameters(da5.SelectCommand, "%" & netid & "%")
            '将SQL检索到的字段(使用da5),填充到ds5 数据集,数据暂存在ds5中
            da5.Fill(ds5, "Hardware")
            '数据集中的内容(ds5.table[Hardware]当然也可以是根据用户权限过滤过的内容)
            '按照DataGridView1中的列(字段),一一分配到dataGridview1中，作为输出.
            DataGridView1.DataSource = ds5.Tables(0)
            DataGridView1.Columns(0).Visible = False
        Else
            '将查询字符串保存到sql5变量中
            sql5 = "select * from Hardware"
            da5 = New OleDb.OleDbDataAdapter(sql5, CN3)
            '将SQL检索到的字段(使用da5),填充到ds5 数据集,数据暂存在ds5中
            da5.Fill(ds5, "Hardware")
            '数据集中的内容(ds5.table[Hardware]当然也可以是根据用户权限过滤过的内容)
            '按照DataGridView1中的列(字段),一一分配到dataGridview1中，作为输出.
            DataGridView1.DataSource = ds5.Tables(0)
            DataGridView1.Columns(0).Visible = False
        End If

        CMCont()
    End Sub
    '''''MD5加密
    Public Function funcMD5(ByVal str As String) As String
        Using md5Hash As MD5 = MD5.Create()
            Dim hash As String = GetMd5Hash(md5Hash, str)
            Return hash
        End Using
    End Function
    Public Function GetMd5Hash(ByVal md5Hash As MD5, ByVal input As String) As String
        Dim data As Byte() = md5Hash.ComputeHash(Encoding.UTF8.GetBytes(input))
        Dim sBuilder As New StringBuilder()
        Dim i As Integer
        ' "x2" writes each byte as two lowercase hex digits, so 16 bytes become 32 characters.
        For i = 0 To data.Length - 1
            sBuilder.Append(data(i).ToString("x2"))
        Next i
        Return sBuilder.ToString()
    End Function

    '''''''''''''导出Excel
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            Dim sf As New SaveFileDialog
            sf.Filter = "Execl files (*.xls)|*.xls"
            sf.OverwritePrompt = True
            sf.RestoreDirectory = True
            sf.InitialDirectory = "d:\"
            sf.ShowDialog()
            ' A cancelled dialog leaves FileName empty, and nothing is written.
            If sf.FileName = "" Then
            Else
                ' GetEncoding(0) selects the system's default code page, not UTF-8.
                Dim writer As StreamWriter = New StreamWriter(sf.OpenFile, System.Text.Encoding.GetEncoding(0))
                Dim s As String = ""
                Dim i As Short
                For i = 0 To DataGridView1.Columns.Count - 1
                    s += DataGridView1.Columns(i).HeaderCell.Value.ToString & vbTab
                Next
                s += vbCrLf
                For Each dr As DataGridViewRow In DataGridView1.Rows
                    For i = 0 To DataGridView1.Columns.Count - 1
                        If dr.IsNewRow = False Then
                            s += dr.Cells(i).Value.ToString() & vbTab
                        End If
                    Next
                    s += vbCrLf
                Next
                writer.Write(s)
                writer.Close()
                MessageBox.Show("导出成功!", "温馨提示：")
            End If
        Catch MyE As Exception
            System.Windows.Forms.MessageBox.Show(MyE.Message, "错误")
        End Try
    End Sub
    ''' <summary>
    ''' Checks the typed code against the derivation used in Form1_Load. On a match it stores the
    ''' code as "reg", so the next start is registered too, and it unlocks the current session
    ''' immediately.
    ''' </summary>
    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim localMachine As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
        Dim currentUser As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
        Dim hdrKey As Microsoft.Win32.RegistryKey = currentUser.CreateSubKey("software\Hdr")
        ZC = TextBox2.Text
        If TextBox3.Text = Strings.Right(funcMD5(Strings.Right(funcMD5(TextBox2.Text), 8).ToUpper + "CXW"), 7).ToUpper Then
            hdrKey.SetValue("reg", TextBox3.Text, Microsoft.Win32.RegistryValueKind.String)
            MessageBox.Show("注册成功!", "温馨提示：")
            ZCed = True
            TabControl1.TabPages(1).Parent = Nothing
            Me.Text = "电脑资产管理_服务端 V2.5"
        Else
            MessageBox.Show("请输入正确的注册码!", "温馨提示：")
        End If
    End Sub
    '复制按钮
    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Copies the machine code so it can be sent off to obtain a registration code.
        If TextBox2.Text <> "" Then
            My.Computer.Clipboard.SetText(TextBox2.Text)
        End If
    End Sub

    '''''筛选
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Filters the grid's DataTable view rather than the database: the column name comes from
        ' ComboBox1, and single quotes in the search text are doubled. For example, 使用人 and O'Neil
        ' give "使用人 like '%O''Neil%'".
        Dim dt As DataTable = DataGridView1.DataSource
        Dim rowFilter As String
        rowFilter = ComboBox1.Text & " like '%" & TextBox4.Text.Replace("'", "''") & "%'"
        dt.DefaultView.RowFilter = rowFilter
        CMCont()
    End Sub
    '双击单元格弹出对话框
    Private Sub DataGridView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        ' Only cells in the software-list column open Form2, with each ";" turned into a line
        ' break. Errors while opening are ignored.
        If DataGridView1.Columns(DataGridView1.CurrentCell.ColumnIndex).Name = "软件列表" Then
            Try
                Form2.Show()
                Form2.TextBox1.Text = Convert.ToString(DataGridView1.CurrentCell.Value).Replace(";", vbCrLf)
            Catch c As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Merges another .mdb file. Every row of that file's Hardware table is copied, column by
    ''' column, into the grid's DataTable as a new row, and the grid table is then saved to
    ''' data.mdb.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim F As OpenFileDialog = New OpenFileDialog
        F.Filter = "mdb|*mdb"

        If F.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim mdbPath As String = Path.GetFullPath(F.FileName)

            'OLe 连接
            Dim mergeCnStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbPath & ";Persist Security Info=False"
            Dim cn As OleDb.OleDbConnection = New OleDb.OleDbConnection(mergeCnStr)
            cn.Open()
            Dim SQL As String = "Select * From Hardware"
            Dim da As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(SQL, cn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds, "Hardware")
            'insert
            Dim com As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(da)
            da.InsertCommand = com.GetInsertCommand()
            '添加
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                ' The grid's DataSource is used late-bound as a DataTable. The Id column is not
                ' copied, so the saved rows get new keys in data.mdb.
                Dim R As Object = DataGridView1.DataSource.Rows.Add
                R("使用人") = ds.Tables(0).Rows(i).Item("使用人") '通过select将dateset循环
                R("部门") = ds.Tables(0).Rows(i).Item("部门")
                R("CPU") = ds.Tables(0).Rows(i).Item("CPU")
                R("主板") = ds.Tables(0).Rows(i).Item("主板")
                R("内存") = ds.Tables(0).Rows(i).Item("内存")
                R("硬盘") = ds.Tables(0).Rows(i).Item("硬盘")
                R("显卡") = ds.Tables(0).Rows(i).Item("显卡")
                R("显示器") = ds.Tables(0).Rows(i).Item("显示器")
                R("操作系统") = ds.Tables(0).Rows(i).Item("操作系统")
                R("MAC地址") = ds.Tables(0).Rows(i).Item("MAC地址")
                R("IP") = ds.Tables(0).Rows(i).Item("IP")
                R("计算机名") = ds.Tables(0).Rows(i).Item("计算机名")
                R("软件列表") = ds.Tables(0).Rows(i).Item("软件列表")
                R("备注") = ds.Tables(0).Rows(i).Item("备注")
            Next
            cn.Close()
            '更新
            Try
                Dim dt As DataTable
                dt = DataGridView1.DataSource
                ' The same "where 1=2" schema-only query as Save_Data lets the command builder
                ' generate the insert commands for the merged rows.
                Dim da2 As New OleDb.OleDbDataAdapter("select * from Hardware where 1=2", cnStr)
                Dim cBuilder2 As New OleDb.OleDbCommandBuilder(da2)
                da2.Update(dt)

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Shows how many Hardware rows have the fixed MAC value written in the query.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim s4 As String = "select count(*) from hardware where [mac地址] = '222222'"
        Dim cn4 As OleDb.OleDbConnection = New OleDb.OleDbConnection(cnStr)
        cn4.Open()
        Dim com4 As OleDb.OleDbCommand = New OleDb.OleDbCommand(s4, cn4)
        MsgBox(com4.ExecuteScalar())
        cn4.Close()
    End Sub
    Private Sub TabPage1_Click(sender As System.Object, e As System.EventArgs) Handles TabPage1.Click

    End Sub
End Class
