' Stand-in for Windows' WMI service (System.Management) off Windows, with only the members that
' computerid calls. It answers from this Linux machine, reading under the folder that the
' environment variable WMI_ROOT names, or "/". A value the machine lacks is Nothing.

Public Class ManagementClass
    Private ReadOnly className As String

    Public Sub New(ByVal className As String)
        Me.className = className
    End Sub

    Public Function GetInstances() As ManagementObjectCollection
        Return Machine.Instances(className)
    End Function
End Class

Public Class ManagementObjectSearcher
    Private ReadOnly query As String

    Public Sub New(ByVal query As String)
        Me.query = query
    End Sub

    ' The class is the word after FROM.
    Public Function [Get]() As ManagementObjectCollection
        Dim words = query.Split(" "c)
        ' Only the class after FROM is used; a WHERE clause and the selected properties are
        ' ignored, so every instance of the class comes back, where WMI would filter by the whole
        ' query.
        Return Machine.Instances(words(Array.FindIndex(words, Function(w) w.Equals("FROM", StringComparison.OrdinalIgnoreCase)) + 1))
    End Function
End Class

Public Class ManagementObjectCollection
    Inherits List(Of ManagementObject)
End Class

Public Class ManagementObject
    Private ReadOnly values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    ' Made from name, value pairs.
    Friend Sub New(ByVal ParamArray pairs() As Object)
        For i = 0 To pairs.Length - 1 Step 2
            values(pairs(i)) = pairs(i + 1)
        Next
    End Sub

    Default Public ReadOnly Property Item(ByVal name As String) As Object
        Get
            Dim value As Object = Nothing
            ' A name the instance lacks gives Nothing here, where the ManagementObject indexer in
            ' System.Management throws a ManagementException.
            values.TryGetValue(name, value)
            Return value
        End Get
    End Property

    Public ReadOnly Property Properties(ByVal name As String) As PropertyData
        Get
            ' A missing name likewise gives a PropertyData whose Value is Nothing, rather than an
            ' exception.
            Return New PropertyData With {.Value = Me(name)}
        End Get
    End Property
End Class

Public Class PropertyData
    Public Value As Object
End Class

Friend Module Machine

    Function Instances(ByVal className As String) As ManagementObjectCollection
        Dim found As New ManagementObjectCollection
        Select Case className.ToLowerInvariant()
            Case "win32_processor"
                For Each block In Read("proc/cpuinfo").Split({vbLf & vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    Dim lines = block.Split(vbLf).Where(Function(l) l.Contains(":")).ToLookup(Function(l) l.Split(":"c)(0).Trim(), Function(l) l.Split(":"c)(1).Trim())
                    If lines.Contains("processor") Then found.Add(New ManagementObject("ProcessorId", ProcessorId(lines)))
                Next
            Case "win32_physicalmedia", "win32_diskdrive"
                Dim disks = Directory.GetDirectories(Under("sys/block")).Where(Function(d) Directory.Exists(Path.Combine(d, "device"))).OrderBy(Function(d) d, StringComparer.Ordinal)
                For Each disk In disks
                    found.Add(New ManagementObject("SerialNumber", If(Read(disk & "/serial"), Read(disk & "/device/serial")), "Model", Read(disk & "/device/model")))
                Next
            Case "win32_baseboard"
                If Directory.Exists(Under("sys/class/dmi/id")) Then found.Add(New ManagementObject("SerialNumber", Read("sys/class/dmi/id/board_serial")))
            Case "win32_networkadapterconfiguration"
                For Each adapter In NetworkInterface.GetAllNetworkInterfaces().Where(Function(n) n.NetworkInterfaceType <> NetworkInterfaceType.Loopback)
                    Dim addresses = adapter.GetIPProperties().UnicastAddresses.Select(Function(a) a.Address).OrderBy(Function(a) a.AddressFamily <> AddressFamily.InterNetwork).ToArray()
                    Dim mac = String.Join(":", adapter.GetPhysicalAddress().GetAddressBytes().Select(Function(b) b.ToString("X2")))
                    found.Add(New ManagementObject("IPEnabled", adapter.OperationalStatus = OperationalStatus.Up AndAlso addresses.Any(Function(a) a.AddressFamily = AddressFamily.InterNetwork),
                                                   "IpAddress", addresses.Select(Function(a) a.ToString()).ToArray(), "MacAddress", If(mac = "", Nothing, mac)))
                Next
            Case "win32_computersystem"
                Dim memory = If(Read("proc/meminfo"), "").Split(vbLf).FirstOrDefault(Function(l) l.StartsWith("MemTotal:"))
                found.Add(New ManagementObject("SystemType", If(SystemTypes.ContainsKey(RuntimeInformation.OSArchitecture), SystemTypes(RuntimeInformation.OSArchitecture), Nothing),
                                               "TotalPhysicalMemory", If(memory Is Nothing, Nothing, CObj(CLng(memory.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(1)) * 1024)),
                                               "UserName", Environment.UserDomainName & "\" & Environment.UserName))
        End Select
        Return found
    End Function

    ReadOnly SystemTypes As New Dictionary(Of Architecture, String) From {
        {Architecture.X64, "x64-based PC"}, {Architecture.Arm64, "ARM64-based PC"}, {Architecture.X86, "X86-based PC"}}

    ' Upper-case hex digits of the block's identifying lines: x86's family, model and stepping
    ' (decimal), or Arm's implementer, variant, part and revision.
    Function ProcessorId(ByVal lines As ILookup(Of String, String)) As String
        Dim id = ""
        For Each key In {"cpu family", "model", "stepping", "CPU implementer", "CPU variant", "CPU part", "CPU revision"}
            For Each value In lines(key)
                id &= If(value.StartsWith("0x"), Convert.ToInt64(value, 16), CLng(value)).ToString("X")
            Next
        Next
        Return If(id = "", Nothing, id)
    End Function

    Function Under(ByVal name As String) As String
        Return Path.Combine(If(Environment.GetEnvironmentVariable("WMI_ROOT"), "/"), name)
    End Function

    ' A file's text without its line end, or Nothing where there is no such file.
    Function Read(ByVal name As String) As String
        Dim file = Under(name)
        Return If(System.IO.File.Exists(file), System.IO.File.ReadAllText(file).TrimEnd(vbCr, vbLf), Nothing)
    End Function
End Module
