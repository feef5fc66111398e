' Stand-in for Windows Management Instrumentation (WMI), which Mono lacks: GetObject("winmgmts:…") and
' ManagementObjectSearcher answer the program's queries with this machine's own display, processor and disks.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Public Module Wmi
    Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
        Dim m = Regex.Match(If(PathName, ""), "^winmgmts:(\\\\([^\\]+))?(\\root\\cimv2)?$", RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant)
        If Not m.Success Then Throw New COMException("Invalid syntax", &H800401E4)
        Dim host = m.Groups(2).Value
        If host <> "" AndAlso host <> "." AndAlso Not host.Equals("localhost", StringComparison.OrdinalIgnoreCase) AndAlso Not host.Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase) Then
            Throw New COMException("The RPC server is unavailable.", &H800706BA)
        End If
        Return New SWbemServices
    End Function
End Module

Public Class SWbemServices
    Public Function ExecQuery(strQuery As String) As Object
        Select Case Regex.Match(strQuery, "\bfrom\s+(\w+)", RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant).Groups(1).Value.ToLowerInvariant()
            Case "win32_processor" : Return Win32_Processor.All()
            Case "win32_diskdrive" : Return Win32_DiskDrive.All()
        End Select
        Throw New COMException("Invalid class", &H80041010)
    End Function
End Class

Public Class Win32_Processor
    Private Shared ReadOnly EdxFlags() As String = Split("fpu vme de pse tsc msr pae mce cx8 apic - sep mtrr pge mca cmov pat pse36 pn clflush - dts acpi mmx fxsr sse sse2 ss ht tm ia64 pbe")
    Public Property ProcessorId As String

    ' One processor a physical package, as /proc/cpuinfo lists them: CPUID(1) EDX and EAX on x86, MIDR on Arm.
    Public Shared Function All() As List(Of Win32_Processor)
        Dim list As New List(Of Win32_Processor), seen As New HashSet(Of String)
        For Each block In Regex.Split(File.ReadAllText("/proc/cpuinfo"), "\n\s*\n")
            Dim f As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each line In block.Split(ControlChars.Lf)
                Dim i = line.IndexOf(":"c)
                If i > 0 Then f(line.Substring(0, i).Trim()) = line.Substring(i + 1).Trim()
            Next
            Dim pkg = If(f.ContainsKey("physical id"), f("physical id"), "0")
            If f.Count = 0 OrElse Not seen.Add(pkg) Then Continue For
            Dim id As ULong
            If f.ContainsKey("cpu family") Then
                Dim family = CInt(f("cpu family")), model = CInt(f("model")), stepping = CInt(Val(f("stepping")))
                Dim eax = stepping Or (model And 15) << 4 Or (Math.Min(family, 15) << 8) Or ((model >> 4) And 15) << 16 Or (Math.Max(family - 15, 0) << 20)
                Dim edx As UInteger = 0
                Dim flags = Split(If(f.ContainsKey("flags"), f("flags"), ""))
                For b = 0 To 31
                    If Array.IndexOf(flags, EdxFlags(b)) >= 0 Then edx = edx Or (1UI << b)
                Next
                id = CULng(edx) << 32 Or CULng(eax)
            ElseIf f.ContainsKey("CPU implementer") Then
                Dim hex = Function(k As String) Convert.ToInt64(f(k), 16)
                id = CULng(hex("CPU implementer") << 24 Or hex("CPU variant") << 20 Or (CLng(Val(f("CPU architecture"))) And 15) << 16 Or hex("CPU part") << 4 Or CLng(Val(f("CPU revision"))))
            Else
                Continue For
            End If
            list.Add(New Win32_Processor With {.ProcessorId = id.ToString("X16")})
        Next
        Return list
    End Function
End Class

Public Class Win32_DiskDrive
    Public Property SerialNumber As String

    ' The block devices backed by a device, with the serial that Linux reads from them.
    Public Shared Function All() As List(Of Win32_DiskDrive)
        Dim list As New List(Of Win32_DiskDrive)
        For Each dev In Directory.GetDirectories("/sys/block").OrderBy(Function(d) d)
            If Not Directory.Exists(Path.Combine(dev, "device")) Then Continue For
            Dim serial = {"device/serial", "serial", "device/wwid"}.Select(Function(p) Path.Combine(dev, p)).FirstOrDefault(AddressOf File.Exists)
            list.Add(New Win32_DiskDrive With {.SerialNumber = If(serial Is Nothing, Nothing, File.ReadAllText(serial).Trim())})
        Next
        Return list
    End Function
End Class

Public Class ManagementObjectSearcher
    Private ReadOnly className As String

    Public Sub New(queryString As String)
        className = Regex.Match(queryString, "(\w+)\s*$").Groups(1).Value
    End Sub

    Public Function [Get]() As List(Of ManagementObject)
        If Not className.Equals("Win32_VideoController", StringComparison.OrdinalIgnoreCase) Then Throw New COMException("Invalid class", &H80041010)
        Return Screen.AllScreens.Select(Function(s) New ManagementObject(New Dictionary(Of String, Object) From {{"CurrentHorizontalResolution", CUInt(s.Bounds.Width)}, {"CurrentVerticalResolution", CUInt(s.Bounds.Height)}})).ToList()
    End Function
End Class

Public Class ManagementObject
    Public ReadOnly Property Properties As New Dictionary(Of String, PropertyData)

    Public Sub New(values As Dictionary(Of String, Object))
        For Each v In values
            Properties(v.Key) = New PropertyData With {.Value = v.Value}
        Next
    End Sub
End Class

Public Class PropertyData
    Public Property Value As Object
End Class
