Imports System.Security.Cryptography
Imports System.Text
Public Class frmlisans
    ''' <summary>
    ''' Runs a WMI query for Win32_Processor, joins each ProcessorId behind a dash, then drops the
    ''' first two characters; the result is empty if no rows come back.
    ''' </summary>
    Private Function cpuid() As String
        Dim kontrol As String
        kontrol = "ManagementBaseObject"
        Dim wmi = GetObject("winmgmts:\\" & kontrol & "\root\cimv2")
        Dim mbs = wmi.ExecQuery("Select * From Win32_Processor")
        cpuid = ""
        For Each mb In mbs
            cpuid = cpuid & "-" & mb.ProcessorId
        Next
        If cpuid.Length > 0 Then cpuid = cpuid.Substring(2)
    End Function
    ''' <summary>
    ''' Uses the same joining pattern as cpuid, over the SerialNumber of each Win32_BIOS row.
    ''' </summary>
    Private Function SystemSerialNumber() As String
        Dim wmi = GetObject("Win32_BIOS.Name='Phoenix Technologies LTD 6.00'")
        Dim serinum As String
        serinum = ""
        Dim mbs = wmi.ExecQuery("Select * From Win32_BIOS")
        For Each mb In mbs
            serinum &= "-" & mb.SerialNumber
        Next
        If serinum.Length > 0 Then serinum = serinum.Substring(2)
        Return serinum
    End Function
    ''' <summary>
    ''' Characters outside ASCII become '?' before hashing; "x2" writes each of the 16 bytes as two
    ''' lowercase hex digits, giving 32 characters.
    ''' </summary>
    Public Function MD5_Donustur(ByVal strToHash As String) As String
        Dim md5Obj = New MD5CryptoServiceProvider()
        Dim bytesToHash As Byte() = Encoding.ASCII.GetBytes(strToHash)
        bytesToHash = md5Obj.ComputeHash(bytesToHash)
        Dim strResult As String = ""
        For Each b As Byte In bytesToHash
            strResult += b.ToString("x2")
        Next
        Return strResult
    End Function

    ''' <summary>
    ''' End stops the whole application, not just this form.
    ''' </summary>
    Private Sub btniptal_Click(sender As Object, e As EventArgs) Handles btniptal.Click
        End
    End Sub

    Private Sub btntamam_Click(sender As Object, e As EventArgs) Handles btntamam.Click
        ' The expected key is the uppercased MD5 of "1" + uppercased MD5 of (cpuid & serial) +
        ' "1"; the comparison is case-sensitive, so a lowercase entry fails.
        If txtlisans.Text = MD5_Donustur("1" & MD5_Donustur(cpuid() & SystemSerialNumber()).ToUpper & "1").ToUpper Then
            ' The file is overwritten, not appended to, because the last argument is False.
            My.Computer.FileSystem.WriteAllText(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\ozurlu.ozursuz.lisans.txt", txtlisans.Text, False)
            MsgBox("Uygulama lisansı doğrulandı. Project Eokul yazılımınızı tekrar açınız. Kullandığınız için teşekkür ederiz...", vbInformation, "Bilgilendirme...")
            Form1.Enabled = True
            Me.Close()
        Else
            MsgBox("Ürün anahtarınızdaki hatadan dolayı lisans anahtarını üretemedik. Anahtarınızın doğru olduğundan eminseniz. Nova Yazılım' a ulaşınız...", vbCritical, "Hata mesajı...")
        End If
    End Sub
End Class
