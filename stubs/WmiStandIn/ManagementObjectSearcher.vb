' Stand-in for WMI (System.Management), a Windows service that Mono does not implement. It holds
' only the members the programs call, and answers their queries from this machine's /proc and
' /sys: Win32_Processor from /proc/cpuinfo (and cpufreq), Win32_VideoController from /sys/class/drm/cardN.
Namespace System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly queryString As String

        Public Sub New(ByVal queryString As String)
            Me.queryString = queryString
        End Sub

        Public Sub New(ByVal scope As String, ByVal queryString As String)
            Me.New(queryString)
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim className = queryString.Substring(queryString.ToUpperInvariant().LastIndexOf(" FROM ") + 6).Trim().ToLowerInvariant()
            If className = "win32_processor" Then Return New ManagementObjectCollection(Processors())
            If className = "win32_videocontroller" Then Return New ManagementObjectCollection(VideoControllers())
            Return New ManagementObjectCollection(New List(Of ManagementObject))
        End Function

        ' One row per physical package ("physical id"), or a single row where no block names one.
        Private Shared Function Processors() As List(Of ManagementObject)
            Dim rows As New List(Of ManagementObject)
            Dim packages As New HashSet(Of String)
            For Each block In File.ReadAllText("/proc/cpuinfo").Split({vbLf & vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim fields As New Dictionary(Of String, String)
                For Each line In block.Split(ControlChars.Lf)
                    Dim colon = line.IndexOf(":"c)
                    If colon > 0 Then fields(line.Substring(0, colon).Trim()) = line.Substring(colon + 1).Trim()
                Next
                If Not fields.ContainsKey("processor") Then Continue For
                Dim package As String = Nothing
                fields.TryGetValue("physical id", package)
                If packages.Add(If(package, "")) Then
                    rows.Add(New ManagementObject(New Dictionary(Of String, Object) From {
                        {"Name", If(fields.ContainsKey("model name"), fields("model name"), "")},
                        {"MaxClockSpeed", MaxClockSpeed(fields)}}))
                End If
            Next
            Return rows
        End Function

        ' In MHz: the package's first processor's "cpu MHz", else its cpufreq maximum, else 0.
        Private Shared Function MaxClockSpeed(ByVal fields As Dictionary(Of String, String)) As Integer
            If fields.ContainsKey("cpu MHz") Then Return CInt(Val(fields("cpu MHz")))
            Dim cpufreq = "/sys/devices/system/cpu/cpu" & fields("processor") & "/cpufreq/cpuinfo_max_freq"
            If File.Exists(cpufreq) Then Return CInt(File.ReadAllText(cpufreq).Trim()) \ 1000
            Return 0
        End Function

        ' One row per /sys/class/drm/cardN directory (N digits only): the name of its device's
        ' driver, and its video memory where the driver reports it, else Nothing, as WMI leaves it.
        Private Shared Function VideoControllers() As List(Of ManagementObject)
            Dim rows As New List(Of ManagementObject)
            If Not Directory.Exists("/sys/class/drm") Then Return rows
            For Each card In Directory.GetDirectories("/sys/class/drm", "card*")
                Dim number = Path.GetFileName(card).Substring(4)
                If number = "" OrElse Not number.All(AddressOf Char.IsDigit) Then Continue For
                Dim driver = ""
                Dim uevent = Path.Combine(card, "device", "uevent")
                If File.Exists(uevent) Then
                    driver = File.ReadAllLines(uevent).Where(Function(l) l.StartsWith("DRIVER=")).Select(Function(l) l.Substring(7)).FirstOrDefault()
                End If
                Dim vram = Path.Combine(card, "device", "mem_info_vram_total")
                rows.Add(New ManagementObject(New Dictionary(Of String, Object) From {
                    {"Name", If(driver, "")},
                    {"AdapterRAM", If(File.Exists(vram), CObj(CLng(File.ReadAllText(vram).Trim())), Nothing)}}))
            Next
            Return rows
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable

        Private ReadOnly rows As List(Of ManagementObject)

        Friend Sub New(ByVal rows As List(Of ManagementObject))
            Me.rows = rows
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return rows.GetEnumerator()
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly properties As Dictionary(Of String, Object)

        Friend Sub New(ByVal properties As Dictionary(Of String, Object))
            Me.properties = properties
        End Sub

        Public Function GetPropertyValue(ByVal propertyName As String) As Object
            Return properties(propertyName)
        End Function
    End Class

End Namespace
