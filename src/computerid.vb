' Reads hardware and system identifiers from WMI through System.Management and returns each one as
' a string. Every Get method runs its own query, picks one instance from the result and hands back
' a single property. Any exception inside a method is caught, so callers get "unknow" instead of
' an error. If a query finds no instance at all, the result is an empty string rather than
' "unknow". The methods share no state and can be called in any order.
Imports System.Management
Public Class computerid
    ''' <summary>
    ''' None of the methods shown here assigns these public fields, so they hold Nothing until
    ''' outside code fills them.
    ''' </summary>
    Public ComputerName As String             ''计算机名
    Public CpuID As String                    ''CpuID
    Public DiskID As String                   ''硬盘ID
    Public IpAddress As String                ''IP地址
    Public LoginUserName As String            ''登录用户名
    Public MacAddress As String               ''MAC地址
    Public SystemType As String               ''系统类型
    Public TotalPhysicalMemory As String      ''总物理内存
#Region "获取CPU序列号"
    ''CPU序列号

    Function GetCpuID() As String
        ' The catch-all also covers a property whose Value is Nothing, because calling ToString on
        ' it throws and the method then returns "unknow".
        Try
            Dim cpu_ID As String = ""
            Dim oClass As New ManagementClass("Win32_Processor")
            Dim oObjects As ManagementObjectCollection = oClass.GetInstances()
            For Each oObject As ManagementObject In oObjects
                ' There is no Exit For, so on a machine with two processors the second one's
                ' ProcessorId wins.
                cpu_ID = oObject.Properties("ProcessorId").Value.ToString()
            Next
            oObjects = Nothing
            Return cpu_ID
        Catch
            Return "unknow"
        End Try
    End Function

#End Region
#Region "获取硬盘序列号"
    ''硬盘序列号
    Function GetDiskID() As String
        Try

            Dim HDID As String = ""

            Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("SELECT * FROM Win32_PhysicalMedia")
            For Each wmi_HD As ManagementObject In searcher.Get()
                ' Only the first Win32_PhysicalMedia row is read, because of the Exit For below.
                HDID = wmi_HD.Properties("SerialNumber").Value.ToString()

                ' Removing spaces means a serial reported as " AB12 CD34" comes back as
                ' "AB12CD34".
                HDID = HDID.Replace(" ", "")
                Exit For
            Next
            Return HDID
        Catch
            Return "unknow"
        End Try



    End Function

    Function GetDiskModel() As String
        Try
            Dim model As String = ""

            Dim oClass As New ManagementClass("Win32_DiskDrive")

            Dim oObjects As ManagementObjectCollection = oClass.GetInstances

            ' Returns the model of the last drive enumerated; GetFirstDiskModel stops at the first.
            For Each oObject As ManagementObject In oObjects
                model = oObject.Properties("Model").Value.ToString()

            Next
            oObjects = Nothing
            Return model
        Catch
            Return "unknow"
        End Try

    End Function

    Function GetFirstDiskModel() As String
        Try
            Dim model As String = ""

            Dim oClass As New ManagementClass("Win32_DiskDrive")

            Dim oObjects As ManagementObjectCollection = oClass.GetInstances

            For Each oObject As ManagementObject In oObjects
                ' The loop leaves after the first drive the enumeration yields, unlike
                ' GetDiskModel's loop.
                model = oObject.Properties("Model").Value.ToString()
                Exit For
            Next
            oObjects = Nothing
            oClass = Nothing
            Return model
        Catch
            Return "unknow"
        End Try


    End Function


#End Region
#Region "获取主板ID"
    Function GetmainboardID() As String
        Try


            Dim BaseBoardID As String = ""
            Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher("Select * FROM Win32_BaseBoard")
            For Each wmi_Board As ManagementObject In searcher.Get()
                BaseBoardID = wmi_Board.Properties("SerialNumber").Value.ToString()
                ' As with the disk serial, inner spaces are dropped too, so "12 34" becomes
                ' "1234".
                BaseBoardID = BaseBoardID.Replace(" ", "")
                Exit For
            Next
            Return BaseBoardID
        Catch
            Return "unknow"
        End Try


    End Function
    Function GetIPAddress() As String
        Try
            Dim IPAddress As String = ""


            Dim oClass As New ManagementClass("Win32_NetworkAdapterConfiguration")

            Dim oObjects As ManagementObjectCollection = oClass.GetInstances

            For Each oObject As ManagementObject In oObjects
                ' Only adapters whose IPEnabled flag is true count, so disabled or virtual
                ' adapters without IP are skipped and the first enabled one is used.
                If CBool(oObject("IPEnabled")) Then

                    ' If IpAddress is Nothing, the cast yields Nothing and GetValue throws, so the
                    ' method returns "unknow"; an empty array also throws.
                    Dim arrIpAddress As Array = DirectCast(oObject.Properties("IpAddress").Value, Array)
                    ' Only element 0 is taken, even when the adapter lists several addresses.
                    IPAddress = arrIpAddress.GetValue(0).ToString()
                    Exit For
                End If
            Next
            oObjects = Nothing
            Return IPAddress

        Catch
            Return "unknow"
        End Try
    End Function

    Function GetMacAddress() As String
        Try
            Dim mac As String = ""

            Dim oClass As New ManagementClass("Win32_NetworkAdapterConfiguration")

            Dim oObjects As ManagementObjectCollection = oClass.GetInstances

            For Each oObject As ManagementObject In oObjects
                If CBool(oObject("IPEnabled")) Then
                    ' The MAC comes from the same first IP-enabled adapter that GetIPAddress
                    ' picks, so both describe one adapter.
                    mac = oObject("MacAddress").ToString()
                    Exit For
                End If
            Next
            oObjects = Nothing
            Return mac
        Catch
            Return "unknow"
        End Try

    End Function

    Function GetSystemType() As String
        Try
            Dim strSysType As String = ""
            Dim oClass As New ManagementClass("Win32_ComputerSystem")
            Dim oObjects As ManagementObjectCollection = oClass.GetInstances
            Dim _ManagementObject As ManagementObject
            For Each _ManagementObject In oObjects
                ' If several instances come back, the loop keeps the last one's value.
                strSysType = _ManagementObject("SystemType").ToString()
            Next
            oObjects = Nothing
            Return strSysType
        Catch
            Return "unknow"
        End Try
    End Function

    Function GetTotalPhysicalMemory() As String
        Try
            Dim strMemory As String = ""
            Dim oClass As New ManagementClass("Win32_ComputerSystem")
            Dim oObjects As ManagementObjectCollection = oClass.GetInstances
            Dim _ManagementObject As ManagementObject
            For Each _ManagementObject In oObjects
                ' The value is the byte count as text, so 8 GiB of RAM reads "8589934592", not a
                ' figure in MB.
                strMemory = _ManagementObject("TotalPhysicalMemory").ToString()
            Next
            oObjects = Nothing
            Return strMemory
        Catch
            Return "unknow"
        End Try
    End Function

    Function GetUserName() As String
        Try
            Dim strUserName As String = ""
            Dim oClass As New ManagementClass("Win32_ComputerSystem")
            Dim oObjects As ManagementObjectCollection = oClass.GetInstances
            Dim _ManagementObject As ManagementObject
            For Each _ManagementObject In oObjects
                ' UserName can be Nothing when no user is logged on, and then ToString throws and
                ' "unknow" is returned.
                strUserName = _ManagementObject("UserName").ToString()
            Next
            oObjects = Nothing
            Return strUserName
        Catch
            Return "unknow"
        End Try
    End Function
#End Region
End Class
