Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each list comes back from the file that addrules saves it to, one rule a line.
        LoadRules(ListBox1, "清理垃圾.txt")
        LoadRules(ListBox2, "清理痕迹.txt")
        ' This computer's information, one labelled line each.
        Dim id As New computerid
        With id
            .ComputerName = My.Computer.Name
            .CpuID = .GetCpuID()
            .DiskID = .GetDiskID()
            .IpAddress = .GetIPAddress()
            .MacAddress = .GetMacAddress()
            .SystemType = .GetSystemType()
            .TotalPhysicalMemory = .GetTotalPhysicalMemory()
            .LoginUserName = .GetUserName()
            TextBox1.Lines = {"计算机名: " & .ComputerName, "CPU序列号: " & .CpuID, "硬盘序列号: " & .DiskID, "硬盘型号: " & .GetDiskModel(),
                              "主板序列号: " & .GetmainboardID(), "IP地址: " & .IpAddress, "MAC地址: " & .MacAddress, "系统类型: " & .SystemType,
                              "总物理内存: " & .TotalPhysicalMemory, "登录用户名: " & .LoginUserName}
        End With
    End Sub

    Private Sub LoadRules(ByVal list As System.Windows.Forms.ListBox, ByVal file As String)
        If My.Computer.FileSystem.FileExists(file) Then
            list.Items.AddRange(System.IO.File.ReadAllLines(file))
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click
        ' addtext tells addrules which list it saves to: "0" the junk list, "1" the trace list.
        addtext.Text = If(sender Is Button1, "0", "1")
        addrules.ShowDialog()
        ' A new editor each time, so one list's rules are not saved again into the other.
        addrules.Dispose()
    End Sub
End Class
