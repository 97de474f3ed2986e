' computerid through the WMI stand-in, on a machine made under the test folder.
Partial Public Class ProgramTests

    Private Sub Make(ByVal name As String, ByVal ParamArray lines() As String)
        Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(folder, name)))
        File.WriteAllText(Path.Combine(folder, name), String.Join(vbLf, lines) & vbLf)
    End Sub

    ' Two processors (x86, then Arm), two disks, a board and 16 kB of memory.
    Private Sub MakeMachine()
        ' The x86 block would give the ID 69EA (6, 158 as 9E, 10 as A), and the Arm block gives
        ' 410D0C1 (41, 0, D0C, 1).
        Make("proc/cpuinfo", "processor	: 0", "cpu family	: 6", "model		: 158", "model name	: x", "stepping	: 10", "",
             "processor	: 1", "CPU implementer	: 0x41", "CPU variant	: 0x0", "CPU part	: 0xd0c", "CPU revision	: 1")
        ' The serial is stored with spaces, but the form is expected to show it without them.
        Make("sys/block/sda/serial", " A B1")
        Make("sys/block/sda/device/model", "Disk One")
        Make("sys/block/sdb/device/serial", "C2")
        Make("sys/block/sdb/device/model", "Disk Two")
        Make("sys/class/dmi/id/board_serial", "B 7")
        Make("proc/meminfo", "MemTotal:       16 kB", "MemFree:        8 kB")
    End Sub

    <Fact>
    Public Sub Form1ShowsTheMadeMachine()
        MakeMachine()
        Forms.Form1.Show()
        Dim lines = Forms.Form1.TextBox1.Lines
        ' The expected CPU ID is the Arm block's, and the expected model is sdb's, which the stub
        ' lists after sda.
        Assert.Equal({"CPU序列号: 410D0C1", "硬盘序列号: AB1", "硬盘型号: Disk Two", "主板序列号: B7"}, lines.Skip(1).Take(4))
        ' The meminfo line holds 16 kB, and 16 × 1024 gives 16384 bytes.
        Assert.Equal("总物理内存: 16384", lines(8))
    End Sub

    <Fact>
    Public Sub DiskModelsComeFromTheLastAndTheFirstDrive()
        MakeMachine()
        Dim id As New WINzhushou.computerid
        Assert.Equal("Disk Two", id.GetDiskModel())
        Assert.Equal("Disk One", id.GetFirstDiskModel())
    End Sub

    <Fact>
    Public Sub ALackingValueIsUnknowAndNoInstanceIsEmpty()
        Dim id As New WINzhushou.computerid
        ' The id is made before any files exist, and each call still sees the files, since the
        ' stub reads the folder afresh every time.
        Make("proc/cpuinfo", "")
        Directory.CreateDirectory(Path.Combine(folder, "sys/block"))
        ' With an empty cpuinfo, an empty sys/block and no dmi folder there are no instances at
        ' all, and each call gives "".
        Assert.Equal({"", "", ""}, {id.GetCpuID(), id.GetDiskID(), id.GetmainboardID()})
        Directory.CreateDirectory(Path.Combine(folder, "sys/block/sda/device"))
        Directory.CreateDirectory(Path.Combine(folder, "sys/class/dmi/id"))
        ' Now there is a disk and a board, but without serial, model or meminfo files, so each
        ' value is Nothing and reads as "unknow".
        Assert.Equal({"unknow", "unknow", "unknow", "unknow"}, {id.GetDiskID(), id.GetDiskModel(), id.GetmainboardID(), id.GetTotalPhysicalMemory()})
    End Sub
End Class
