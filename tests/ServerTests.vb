<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ServerTests

    <Fact>
    Public Sub StartShowsMachineCodeAndLatestRecordOfThisMachine()
        Dim mac As String
        Using probe As New Server()
            mac = probe.Form.netid
        End Using
        Using server As New Server({"张三", mac}, {"李四", "00:11:22:33:44:55"}, {"王五", mac})
            Assert.Equal("电脑资产管理_服务端(试用版) V2.5", server.Ui(Function() server.Form.Text))
            Assert.NotEqual("", server.Ui(Function() server.Find(Of TextBox)("TextBox2").Text))
            Dim grid = server.Find(Of DataGridView)("DataGridView1")
            Assert.Equal("王五", server.Ui(Function() grid.Rows(0).Cells("使用人").Value))
            Assert.Equal("资产总数:1", server.Ui(Function() server.Find(Of Label)("Label8").Text))
        End Using
    End Sub

End Class
