Imports System.Net
Imports System.IO
Imports System.Globalization
Imports System.Management
Imports Microsoft.Win32


''' <summary>
''' Drives a web-based school records system through the embedded WebBrowser to list a student's
''' absences, total them, print a petition for the checked days and enter those days into the
''' system's absence-status form. On load it gathers system details, sets the browser emulation
''' level, restores the school name, forces dot decimals, derives a hardware ID and checks a cached
''' activation code or asks a remote server before loading a page and starting a timer that keeps
''' injecting a script. Every navigation is synchronous: callers set completed to False, call
''' Navigate, and pump messages with DoEvents until DocumentCompleted sets it True. So each step
''' must wait before reading the page. The buttons depend on order: fetch absences, check rows,
''' preview the petition (which enables submitting), then submit.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Wait flag shared by every navigation loop; only DocumentCompleted sets it True, so a loop
    ''' entered without a later page load never exits.
    ''' </summary>
    Dim completed = False
    ''' <summary>
    ''' Print button added to the preview dialog's toolbar by btndilekceolustur_Click; clicking it
    ''' runs PDB_Click1.
    ''' </summary>
    Private WithEvents PDB As New ToolStripButton("Yazdır")
    ''' <summary>
    ''' Count of excused absence read from the status page; hesapla adds it to two of the totals,
    ''' and it stays 0 if reading fails.
    ''' </summary>
    Dim ozurlu As Double = 0
    ''' <summary>
    ''' Student number captured when absences are fetched; both submitting and printing compare the
    ''' currently open student against it.
    ''' </summary>
    Dim ogrencinoliste As String = ""
    Dim ogrencinosite As String = ""
    ''' <summary>
    ''' OS, resolution and browser version text built by sistembilgi, shown in the title and sent to
    ''' the licence query.
    ''' </summary>
    Dim sisteminfo As String = ""
    Dim talep As HttpWebRequest
    Dim cevap As HttpWebResponse
    Dim okuyucu As StreamReader
    Dim kaynakkodu As String
    ''' <summary>
    ''' First line of the cached activation file, compared with the expected hash in Form1_Load.
    ''' </summary>
    Dim kontrol
    Dim script As String = ""
    Dim sira As Integer = 1
    Dim dgsatirno As Integer = 0
    Dim satir As Integer = 1
    ''' <summary>
    ''' Petition fields filled by btndilekceolustur_Click and read by PrintDocument1_PrintPage and
    ''' PDB_Click1.
    ''' </summary>
    Dim okulno As String = ""
    Dim adi As String = ""
    Dim soyadi As String = ""
    Dim sinifi As String = ""

    ''' <summary>
    ''' Queries WMI through late binding and joins the ProcessorId of every processor with ", ",
    ''' then drops the two leading characters; two processors A and B give ", A, B" then "A, B", and
    ''' no processors give "".
    ''' </summary>
    Private Function cpuid() As String
        Dim strComputer As String = "."
        Dim objWMIService As Object
        objWMIService = GetObject("winmgmts:\\" & strComputer & "\root\CIMV2")
        Dim colInstances As Object
        colInstances = objWMIService.ExecQuery("SELECT * FROM Win32_Processor")
        Dim objItem As Object
        Dim info As String = ""
        For Each objItem In colInstances
            info = info & ", " & objItem.ProcessorId
        Next
        If info.Length > 0 Then info = info.Substring(2)
        Return info
    End Function

    ''' <summary>
    ''' Same joining as cpuid, but over the SerialNumber of every Win32_DiskDrive.
    ''' </summary>
    Private Function SystemSerialNumber() As String
        Dim objWMIService As Object
        objWMIService = GetObject("winmgmts:\\.\root\CIMV2")

        Dim colItems As Object
        Dim sngd As String = ""
        colItems = objWMIService.ExecQuery("Select * from Win32_DiskDrive")
        For Each objItem In colItems
            sngd &= ", " & objItem.SerialNumber
        Next
        If sngd.Length > 0 Then sngd = sngd.Substring(2)
        Return sngd
    End Function

    ''' <summary>
    ''' Hashes the ASCII bytes of the input, so non-ASCII characters become "?" before hashing, and
    ''' returns 32 lower-case hex digits; callers upper-case it where needed.
    ''' </summary>
    Public Function MD5_Donustur(ByVal strToHash As String) As String
        Dim md5Obj As New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim bytesToHash() As Byte = System.Text.Encoding.ASCII.GetBytes(strToHash)
        bytesToHash = md5Obj.ComputeHash(bytesToHash)
        Dim hashValue As String = ""
        For Each b As Byte In bytesToHash
            hashValue &= b.ToString("x2")
        Next
        Return hashValue
    End Function
    ''' <summary>
    ''' The hardware ID is the upper-case MD5 of the CPU IDs followed directly by the disk serials;
    ''' it is shown to the user and sent to the licence server.
    ''' </summary>
    Public Sub urunkimligi()
        txturunkimlik.Text = MD5_Donustur(cpuid() & SystemSerialNumber()).ToUpper
    End Sub

    ''' <summary>
    ''' Builds sisteminfo and writes a FEATURE_BROWSER_EMULATION value named after this executable,
    ''' first under the current user and then the local machine, choosing the DWORD from the
    ''' installed WebBrowser major version.
    ''' </summary>
    Public Sub sistembilgi()
        Dim ScreenSize As String = ""
        Dim scope As String = "Win32_VideoController"
        Dim searcher As New ManagementObjectSearcher(scope)
        Dim major, version As Integer

        ' With several video controllers, only the last one's resolution is kept.
        For Each queryObj As ManagementObject In searcher.Get()
            ScreenSize = queryObj.Properties.Item("CurrentHorizontalResolution").Value & "x" & queryObj.Properties.Item("CurrentVerticalResolution").Value
        Next

        Try
            Dim wb As New WebBrowser()
            major = wb.Version.Major
            ' Mapping: 11 or above gives 11001, 10 gives 10001, 9 gives 9999, 8 gives 8888,
            ' anything else 7000.
            If major >= 11 Then
                version = 11001
            Else
                If major = 10 Then
                    version = 10001
                Else
                    If major = 9 Then
                        version = 9999
                    Else
                        If major = 8 Then
                            version = 8888
                        Else
                            version = 7000
                        End If
                    End If
                End If
            End If

            Dim rk As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION", RegistryKeyPermissionCheck.ReadWriteSubTree)
            rk.SetValue(Process.GetCurrentProcess().ProcessName & ".exe", version, RegistryValueKind.DWord)
            rk.Close()

            ' Writing under LocalMachine usually needs administrator rights; if it throws, the
            ' catch swallows it after the current-user value is already saved, and major keeps its
            ' value for sisteminfo.
            rk = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION", RegistryKeyPermissionCheck.ReadWriteSubTree)
            rk.SetValue(Process.GetCurrentProcess().ProcessName & ".exe", version, RegistryValueKind.DWord)
            rk.Close()
        Catch ex As Exception

        End Try

        ' For example "Microsoft Windows 10 Pro" with 1920x1080 and version 11 gives " Windows 10
        ' Pro 1920x1080 11".
        sisteminfo = Replace(My.Computer.Info.OSFullName, "Microsoft", "") & " " & ScreenSize & " " & major
    End Sub
    ''' <summary>
    ''' Saves only the school name as plain text, overwriting the file; called from FormClosing.
    ''' </summary>
    Public Sub ayarkaydet()
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/Ayarlar.json", txtokuladi.Text, False)
    End Sub
    ''' <summary>
    ''' Reads back the first line; a missing or unreadable file is ignored and the textbox keeps its
    ''' designer text.
    ''' </summary>
    Public Sub ayargetir()
        Try
            Dim klasorayar As New IO.StreamReader(New IO.FileStream(Application.StartupPath & "/Ayarlar.json", IO.FileMode.Open))
            txtokuladi.Text = klasorayar.ReadLine()
            klasorayar.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Keeps Turkish culture but uses "." as decimal separator and no group separator on this
    ''' thread, so string-to-Double conversions such as ozurlu = ozurlu1 and the label totals use
    ''' dots; it also makes Char.ToUpper in txtokuladi_KeyPress use Turkish casing.
    ''' </summary>
    Public Sub bolgesel()
        System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("tr-TR")
        System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator = "."
        System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyGroupSeparator = ""
        System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator = "."
        System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberGroupSeparator = ""
        System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.PercentDecimalSeparator = "."
        System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.PercentGroupSeparator = ""
    End Sub
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        sistembilgi()
        Me.Text = "Eokul Özürsüz Devamsızlık v" & Mid(My.Application.Info.Version.ToString, 1, 3) & " " & sisteminfo
        ayargetir()
        bolgesel()
        urunkimligi()

        ' Fast path: the cache file holds the upper-case MD5 of "+" & hardware ID & "+"; when it
        ' matches, the server query is skipped, the settings page loads, the script is injected,
        ' the timer starts and Load returns.
        Try
            Dim loWrite As New IO.StreamReader(New IO.FileStream(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "/ozurlu_ozursuz.json", IO.FileMode.Open))
            kontrol = loWrite.ReadLine()
            loWrite.Close()
            If kontrol = MD5_Donustur("+" & MD5_Donustur(cpuid() & SystemSerialNumber()).ToUpper & "+").ToUpper Then
                completed = False
                WebBrowser1.Navigate("http://www.license-server.example/ayar.php")
                Do While Not completed
                    Application.DoEvents()
                Loop
                scriptyolla()
                tmrkontrol.Start()
                Me.Text = Me.Text + ("--Nihai Kod: " & kontrol & "")
                Exit Sub
            End If
        Catch ex As Exception

        End Try
        Try
            ' Query string values are concatenated without encoding, so spaces in sisteminfo or
            ' the date go out as-is.
            talep = WebRequest.Create("http://www.license-server.example/lisans.php?id=" & txturunkimlik.Text & "&bilgi=" & sisteminfo & "&tarih=" & Now.ToShortDateString)
            cevap = talep.GetResponse()
            okuyucu = New StreamReader(cevap.GetResponseStream, System.Text.Encoding.UTF8)
            kaynakkodu = okuyucu.ReadToEnd()
            Dim Text1 As String = ""
            Dim Text2 As String = ""

            ' Takes text starting 10 characters after the start of the first marker up to the
            ' first "*"; with no "*", InStr gives 0, Mid gets length -1 and throws, which sends
            ' control to the offline catch below.
            Text1 = Mid(kaynakkodu, InStr(kaynakkodu, "^lk1b^") + 10, kaynakkodu.Length)
            Text1 = Mid(Text1, 1, InStr(Text1, "*") - 1)
            ' A refusal deletes any cached code and opens the contact form, but Load still goes on
            ' to load the settings page.
            If Text1 = "Lisansiniz Yok" Then
                Try
                    Kill(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "/ozurlu_ozursuz.json")
                Catch ex As Exception

                End Try
                frmiletisim.Show()

            Else
                ' Otherwise the text after the second marker is saved as the cached code that the
                ' fast path compares on later starts.
                Text2 = Mid(kaynakkodu, InStr(kaynakkodu, "^nk2k^") + 11, kaynakkodu.Length)
                Text2 = Mid(Text2, 1, InStr(Text2, "*") - 1)
                My.Computer.FileSystem.WriteAllText(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "/ozurlu_ozursuz.json", Text2, False)
                Me.Text = Me.Text & "  Nihai Kod: " & Text2 & ""
            End If
        Catch ex As Exception
            If System.IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "/ozurlu_ozursuz.json") Then
                Dim loubuWrite As New IO.StreamReader(New IO.FileStream(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "/ozurlu_ozursuz.json", IO.FileMode.Open))
                Dim lo
                lo = loubuWrite.ReadLine()
                loubuWrite.Close()
                If lo <> MD5_Donustur("+" & MD5_Donustur(cpuid() & SystemSerialNumber()).ToUpper & "+").ToUpper Then
                    frmlisans.txturunkimlik.Text = txturunkimlik.Text
                    Me.Enabled = False
                    frmlisans.Show()
                End If
                Me.Text = Me.Text + ("--Nihai Kod: " & lo & "")
            Else
                frmlisans.txturunkimlik.Text = txturunkimlik.Text
                Me.Enabled = False
                frmlisans.Show()
            End If
        End Try
        ' Reached after the online or fallback checks; loads the settings page, waits, injects the
        ' script and starts the timer.
        WebBrowser1.Navigate("http://www.license-server.example/ayar.php")

        Do While Not completed
            Application.DoEvents()
        Loop
        scriptyolla()
        tmrkontrol.Start()
    End Sub


    ''' <summary>
    ''' Ends any wait loop and shows the URL; the label's TextChanged handler then restarts
    ''' tmrkontrol.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        completed = True
        lbladres.Text = WebBrowser1.Url.ToString
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        WebBrowser1.Document.All("come_in_btn").InvokeMember("click")
    End Sub

    ''' <summary>
    ''' Runs only while the browser is on the student page; the second test compares from the second
    ''' character, so any first character of the scheme passes.
    ''' </summary>
    Private Sub btndevamsizlikal_Click(sender As Object, e As EventArgs) Handles btndevamsizlikal.Click


        If Mid(WebBrowser1.Url.ToString, 1, 49) = "http://www.e-okul.meb.gov.tr/iov/iovbs/iovbs.aspx" Or Mid(WebBrowser1.Url.ToString, 2, 48) = "ttp://www.e-okul.meb.gov.tr/iov/iovbs/iovbs.aspx" Then
            ' Clears the previous student's data and totals and lets the UI repaint before the
            ' blocking navigations.
            okulno = ""
            adi = ""
            soyadi = ""
            ozurlu = 0
            dgliste.Rows.Clear()
            lbltoplamozursuz.Text = ""
            lblozurlu.Text = ""
            lbltoplam.Text = ""
            lbltoplamozursuz.BackColor = Color.White
            lblozurlu.BackColor = Color.White
            lbltoplamozursuz.BackColor = Color.White
            Application.DoEvents()

            completed = False
            WebBrowser1.Navigate("http://www.e-okul.meb.gov.tr/iov/iovbs/iovbs.aspx")
            Do While Not completed
                Application.DoEvents()
            Loop

            ' Number and name come from the student page's input values; the number is kept in
            ' ogrencinoliste for later same-student checks.
            ogrencinoliste = WebBrowser1.Document.All("ctl00_ContentPlaceHolder1_gor_ogr_no").GetAttribute("value")
            adi = WebBrowser1.Document.All("ctl00_ContentPlaceHolder1_gor_ogr_adi").GetAttribute("value")
            soyadi = WebBrowser1.Document.All("ctl00_ContentPlaceHolder1_gor_ogr_soyadi").GetAttribute("value")

            lblogrencibilgi.Text = ogrencinoliste & " " & adi & " " & soyadi
            completed = False
            WebBrowser1.Navigate("http://www.e-okul.meb.gov.tr/iov/iovbs/addon/hesaplamalar/rtf/ozur_olmayan_say_rtf.aspx?kno=&ktnno=6")
            Do While Not completed
                Application.DoEvents()
            Loop
            dgliste.Rows.Clear()

            Try
                Dim dgvHeaderNames() As String = {"GuneID", "Tarih", "Durum"}
                Dim dgvImportHeader As Boolean = True
                Dim dgvKolonlar() As Integer = {1, 2, 3}

                ' Parses table "okun2" through a DataTable bound to the hidden DataGridView1, then
                ' copies three values per row into dgliste, leaving its fourth (check) column
                ' unset.
                Dim ht As HtmlElement = WebBrowser1.Document.GetElementById("okun2")
                Dim Trler As HtmlElementCollection = ht.GetElementsByTagName("tr")
                Dim Tdler As HtmlElementCollection
                Dim dt As DataTable = New DataTable
                Dim dr As DataRow
                dt.Clear()
                For Each dgv_header In dgvHeaderNames
                    dt.Columns.Add(dgv_header)
                Next


                ' Because dgvImportHeader is True, row 0 is skipped as the header.
                For i = If(dgvImportHeader = True, 1, 0) To Trler.Count - 1

                    Tdler = Trler(i).GetElementsByTagName("td")

                    dr = dt.NewRow

                    For j = 0 To dgvKolonlar.Length - 1
                        Dim Indis As Integer = dgvKolonlar(j)
                        ' Column j takes td index dgvKolonlar(j), so td 0 is ignored; a row with
                        ' fewer than four cells throws, and since DataSource is set after the
                        ' loop, no rows appear.
                        dr(j) = Tdler.Item(Indis).InnerText
                    Next
                    dt.Rows.Add(dr)
                Next
                DataGridView1.DataSource = dt

                For sh As Integer = 0 To DataGridView1.RowCount - 1
                    dgliste.Rows.Add(DataGridView1.Rows(sh).Cells(0).Value, DataGridView1.Rows(sh).Cells(1).Value, DataGridView1.Rows(sh).Cells(2).Value)
                Next
            Catch ex As Exception

            End Try
            Try
                completed = False
                WebBrowser1.Navigate("http://www.e-okul.meb.gov.tr/iov/iovbs/addon/hesaplamalar/ozur_durumu_rtf.aspx?kno=&ktnno=6")
                Do While Not completed
                    Application.DoEvents()
                Loop
                Dim ozurlu1 As String = ""
                ' Ends with ozurlu1 holding the text of the first td in tbody "okun3"; Exit For
                ' only leaves the innermost loop.
                For Each element As HtmlElement In WebBrowser1.Document.GetElementsByTagName("tbody")
                    If element.Id = "okun3" Then
                        For Each element2 As HtmlElement In element.GetElementsByTagName("tr")
                            For Each hucre As HtmlElement In element.GetElementsByTagName("td")
                                ozurlu1 = hucre.InnerText
                                Exit For
                            Next
                        Next
                    End If
                Next

                ' Keeps the text from 27 characters past ": " (position 27 when ": " is absent),
                ' strips commas and trims; if the result is not a number, the assignment throws
                ' and ozurlu stays at the 0 set earlier.
                ozurlu1 = Mid(ozurlu1, InStr(ozurlu1, ": ") + 27, ozurlu1.Length)
                ozurlu1 = Trim(Replace(ozurlu1, ",", ""))
                ozurlu = ozurlu1
            Catch ex As Exception

            End Try

            ' Unchecking cbhepsi clears all checks and recalculates only if it was checked; the
            ' submit button stays disabled until a petition preview has been shown.
            hesapla()
            cbhepsi.Checked = False
            btnozurluyap.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Counts each row as 1 day when its status starts with "X", otherwise 0.5; checked rows also
    ''' add to ozursuz and turn red. Example: rows X, X, half with the first checked and ozurlu 3
    ''' give devamsizlik 2.5 and ozursuz 1, so the labels read 1.5, 4 and 5.5. Checking a row moves
    ''' its amount between the first two labels, while the third stays the same.
    ''' </summary>
    Public Sub hesapla()
        Dim devamsizlik As Double = 0
        Dim ozursuz As Double = 0
        For xx = 0 To dgliste.RowCount - 1
            If Mid(dgliste.Rows(xx).Cells(2).Value, 1, 1) = "X" Then
                devamsizlik += 1
            Else
                devamsizlik += 0.5
            End If
            ' An unset check cell is Nothing, which compares as False, so new rows count as
            ' unchecked.
            If dgliste.Rows(xx).Cells(3).Value = True Then
                dgliste.Rows(xx).DefaultCellStyle.BackColor = Color.Red
                dgliste.Rows(xx).DefaultCellStyle.ForeColor = Color.White
                If Mid(dgliste.Rows(xx).Cells(2).Value, 1, 1) = "X" Then
                    ozursuz += 1
                Else
                    ozursuz += 0.5
                End If

            Else
                dgliste.Rows(xx).DefaultCellStyle.BackColor = Color.White
                dgliste.Rows(xx).DefaultCellStyle.ForeColor = Color.Black
            End If
        Next

        Try
            ' Throws when there is no current row, which is ignored.
            dgliste.CurrentRow.Selected = False
        Catch ex As Exception

        End Try

        lbltoplamozursuz.Text = devamsizlik - ozursuz
        lblozurlu.Text = ozurlu + ozursuz
        lbltoplam.Text = devamsizlik + ozurlu
        ' Each label turns red above its own limit: 10, 20 and 30.
        If ((devamsizlik - ozursuz) > 10) Then
            lbltoplamozursuz.BackColor = Color.Red
            lbltoplamozursuz.ForeColor = Color.White
        Else
            lbltoplamozursuz.BackColor = Color.White
            lbltoplamozursuz.ForeColor = Color.Black
        End If

        If (ozurlu + ozursuz > 20) Then
            lblozurlu.BackColor = Color.Red
            lblozurlu.ForeColor = Color.White
        Else
            lblozurlu.BackColor = Color.White
            lblozurlu.ForeColor = Color.Black
        End If

        If (devamsizlik + ozurlu > 30) Then
            lbltoplam.BackColor = Color.Red
            lbltoplam.ForeColor = Color.White
        Else
            lbltoplam.BackColor = Color.White
            lbltoplam.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Re-opens the student page and refuses to continue if the student number differs from the one
    ''' whose absences are listed, so changes cannot go to another student.
    ''' </summary>
    Private Sub btnozurluyap_Click(sender As Object, e As EventArgs) Handles btnozurluyap.Click
        If Mid(WebBrowser1.Url.ToString, 1, 49) = "http://www.e-okul.meb.gov.tr/iov/iovbs/iovbs.aspx" Or Mid(WebBrowser1.Url.ToString, 2, 48) = "ttp://www.e-okul.meb.gov.tr/iov/iovbs/iovbs.aspx" Then
            If dgliste.RowCount = 0 Then
                Exit Sub
            End If
            completed = False
            WebBrowser1.Navigate("http://www.e-okul.meb.gov.tr/iov/iovbs/iovbs.aspx")
            Do While Not completed
                Application.DoEvents()
            Loop
            If ogrencinoliste <> WebBrowser1.Document.All("ctl00_ContentPlaceHolder1_gor_ogr_no").GetAttribute("value") Then
                MsgBox("Sayfadaki öğrenci ile eski öğrenci aynı değil. İşlem yapamazsınız.", MsgBoxStyle.Critical, "Eokul Özürsüz Devamsızlık")
                Exit Sub
            End If
            Dim topsec As Integer = 0
            For i = 0 To dgliste.RowCount - 1
                If dgliste.Rows(i).Cells(3).Value = True Then
                    topsec += 1
                End If
            Next
            If topsec = 0 Then
                MsgBox("Hiçbir satır seçilmedi. Özürsüz devamsız yapmak istediğiniz satırları işaretleyip hesap yapınız.", MsgBoxStyle.Critical, "Eokul Özürsüz Devamsızlık Yaptır")
                Exit Sub
            End If
            If MsgBox(topsec & " tane satır seçili. Bu satırları özürsüz devamsız olarak yapmak istediğinizden eminmisiniz?", MsgBoxStyle.YesNo, "Eokul Özürsüz Devamsızlık") = MsgBoxResult.Yes Then
                ' For each checked row: open the status form, set the select, enter the row's date
                ' and full or half day (same "X" rule as hesapla), inject the script, call the
                ' page's listele twice, and wait for a new page load after each call.
                For i = 0 To dgliste.RowCount - 1
                    If dgliste.Rows(i).Cells(3).Value = True Then
                        completed = False
                        WebBrowser1.Navigate("http://www.e-okul.meb.gov.tr/iov/iovbs/addon/hesaplamalar/ozur_durumu_rtf.aspx")
                        Do While Not completed
                            Application.DoEvents()
                        Loop

                        For Each secim As HtmlElement In WebBrowser1.Document.All("okun1").GetElementsByTagName("select")
                            If secim.GetAttribute("id") = "ctl00_ContentPlaceHolder1_as_ddl_OzurDurumSecimi" Then
                                ' The Boolean is passed as the string "True".
                                secim.SetAttribute("value", True)
                                Application.DoEvents()
                                Exit For
                            End If
                        Next

                        WebBrowser1.Document.GetElementById("ctl00_ContentPlaceHolder1_as_txt_tarih").InnerText = dgliste.Rows(i).Cells(1).Value

                        If Mid(dgliste.Rows(i).Cells(2).Value, 1, 1) = "X" Then
                            WebBrowser1.Document.GetElementById("ctl00_ContentPlaceHolder1_rd_tam_gun").InnerText = "Tam Gün"

                        Else
                            WebBrowser1.Document.GetElementById("ctl00_ContentPlaceHolder1_rd_tam_gun").InnerText = "Yarım Gün"
                        End If
                        WebBrowser1.Document.GetElementById("ctl00_ContentPlaceHolder1_Button1").InnerText = "Ekle"

                        scriptyolla()
                        WebBrowser1.Document.InvokeScript("listele")
                        ' completed is reset after InvokeScript, so the wait ends only on a
                        ' DocumentCompleted that fires after this point.
                        completed = False
                        Do While Not completed
                            Application.DoEvents()
                        Loop
                        scriptyolla()
                        WebBrowser1.Document.InvokeScript("listele")
                        completed = False
                        Do While Not completed
                            Application.DoEvents()
                        Loop

                        Application.DoEvents()

                    End If
                Next
                ' Re-runs the fetch so the grid and totals reflect the saved changes.
                btndevamsizlikal.PerformClick()
                MsgBox("Seçilen günlerin özürsüzleştirmesi yapıldı.", MsgBoxStyle.Information, "Eokul Özürsüz Devamsızlık Yap")

            End If
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub dgliste_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgliste.CellContentClick

    End Sub

    ''' <summary>
    ''' A click anywhere on a data row toggles that row's check; header clicks have RowIndex -1 and
    ''' are ignored. An unset value equals False, so the first click checks the row.
    ''' </summary>
    Private Sub dgliste_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgliste.CellClick
        If dgliste.RowCount = 0 Or e.RowIndex < 0 Then Exit Sub
        If dgliste.CurrentRow.Cells(3).Value = False Then
            dgliste.CurrentRow.Cells(3).Value = True
        Else
            dgliste.CurrentRow.Cells(3).Value = False
        End If
        hesapla()

    End Sub

    ''' <summary>
    ''' Opens the status page for viewing only, without waiting.
    ''' </summary>
    Private Sub btnozurlubak_Click(sender As Object, e As EventArgs) Handles btnozurlubak.Click
        If Mid(WebBrowser1.Url.ToString, 1, 49) = "http://www.e-okul.meb.gov.tr/iov/iovbs/iovbs.aspx" Or Mid(WebBrowser1.Url.ToString, 2, 48) = "ttp://www.e-okul.meb.gov.tr/iov/iovbs/iovbs.aspx" Then
            WebBrowser1.Navigate("http://www.e-okul.meb.gov.tr/iov/iovbs/addon/hesaplamalar/ozur_durumu_rtf.aspx")
        End If
    End Sub

    ''' <summary>
    ''' StandardPrintController prints without the progress window; the document name combines the
    ''' petition fields.
    ''' </summary>
    Private Sub PDB_Click1(sender As Object, e As EventArgs) Handles PDB.Click
        If DialogResult.OK = PrintDialog1.ShowDialog() Then
            PrintDocument1.DocumentName = okulno & " " & adi & " " & soyadi & "- Dilekçe"
            PrintDocument1.PrintController = New Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Applies the same guards as submitting (at least one checked row and the same student), then
    ''' reads the petition fields from the student page.
    ''' </summary>
    Private Sub btndilekceolustur_Click(sender As Object, e As EventArgs) Handles btndilekceolustur.Click
        If Mid(WebBrowser1.Url.ToString, 1, 49) = "http://www.e-okul.meb.gov.tr/iov/iovbs/iovbs.aspx" Or Mid(WebBrowser1.Url.ToString, 2, 48) = "ttp://www.e-okul.meb.gov.tr/iov/iovbs/iovbs.aspx" Then
            If dgliste.RowCount = 0 Then
                Exit Sub
            End If
            Dim topsec As Integer = 0
            For i = 0 To dgliste.RowCount - 1
                If dgliste.Rows(i).Cells(3).Value = True Then
                    topsec += 1
                End If
            Next
            If topsec = 0 Then
                MsgBox("Hiçbir satır seçilmedi. Özürsüz devamsız yapmak istediğiniz satırları işaretleyip hesap yapınız.", MsgBoxStyle.Critical, "Eokul Özürsüz Devamsızlık Yaptır")
                Exit Sub
            End If
            completed = False
            WebBrowser1.Navigate("http://www.e-okul.meb.gov.tr/iov/iovbs/iovbs.aspx")
            Do While Not completed
                Application.DoEvents()
            Loop
            If ogrencinoliste <> WebBrowser1.Document.All("ctl00_ContentPlaceHolder1_gor_ogr_no").GetAttribute("value") Then
                MsgBox("Sayfadaki öğrenci ile eski öğrenci aynı değil. İşlem yapamazsınız.", MsgBoxStyle.Critical, "Eokul Özürsüz Devamsızlık")
                Exit Sub
            End If
            okulno = WebBrowser1.Document.All("ctl00_ContentPlaceHolder1_gor_ogr_no").GetAttribute("value")
            adi = WebBrowser1.Document.All("ctl00_ContentPlaceHolder1_gor_ogr_adi").GetAttribute("value")
            soyadi = WebBrowser1.Document.All("ctl00_ContentPlaceHolder1_gor_ogr_soyadi").GetAttribute("value")
            Dim yerlestirim As String
            yerlestirim = WebBrowser1.Document.Body.InnerHtml
            ' Class text: from "<font size=2>", then from the next "value", take what follows the
            ' next ">" up to the first "*".
            yerlestirim = Mid(yerlestirim, InStr(yerlestirim, "<font size=2>"), yerlestirim.Length)
            yerlestirim = Mid(yerlestirim, InStr(yerlestirim, "value"), yerlestirim.Length)
            yerlestirim = Mid(yerlestirim, InStr(yerlestirim, ">") + 1, yerlestirim.Length)
            yerlestirim = Mid(yerlestirim, 1, InStr(yerlestirim, "*") - 1)
            sinifi = yerlestirim
            ' Print layout counters start fresh for each preview.
            sira = 1
            satir = 1
            dgsatirno = 0
            Me.PrintPreviewDialog1.Document = Me.PrintDocument1
            PrintDialog1.Document = PrintDocument1
            ' Uses the preview dialog's own toolbar when it has one, otherwise adds a new
            ' ToolStrip, and puts the print button on it.
            Dim arac = PrintPreviewDialog1.Controls.OfType(Of ToolStrip)().FirstOrDefault()
            If arac Is Nothing Then arac = New ToolStrip : PrintPreviewDialog1.Controls.Add(arac)
            arac.Items.Add(PDB)
            PrintPreviewDialog1.Width = My.Computer.Screen.Bounds.Width
            PrintPreviewDialog1.Height = My.Computer.Screen.Bounds.Height
            PrintPreviewDialog1.PrintPreviewControl.Zoom = 1
            PrintPreviewDialog1.ShowDialog()
            ' Submitting becomes possible only after the petition preview has been shown and
            ' closed.
            btnozurluyap.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Draws a single page: the centred heading with the school name at y 100, the body from x 50
    ''' at y 160, the date right-aligned at y 250, and the numbered list of checked rows from y 400,
    ''' each line "     1) Tarih: ... Gün: ...". The rectangles are sized from the default paper
    ''' size.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim str As String = "     "
        Dim tekrarlar As String = ""
        Dim x As Integer = 1
        For i = 0 To dgliste.RowCount - 1
            If dgliste.Rows(i).Cells(3).Value = True Then
                tekrarlar += str & x & ") Tarih: " & dgliste.Rows(i).Cells(1).Value & " Gün: " & dgliste.Rows(i).Cells(2).Value & "" & vbNewLine
                x = x + 1
            End If
        Next

        Dim stringFormat As New StringFormat()
        stringFormat.Alignment = StringAlignment.Center

        Dim f As New Font("Arial", 12, FontStyle.Bold)
        Dim f1 As New Font("Arial", 12, FontStyle.Regular)

        Dim r As New Rectangle(0, 100, Me.PrintDocument1.DefaultPageSettings.PaperSize.Width, Me.PrintDocument1.DefaultPageSettings.PaperSize.Height)
        e.Graphics.DrawString(txtokuladi.Text & " DEKAN/MÜDÜRLÜĞÜNE", f, Brushes.Black, r, stringFormat)

        stringFormat.Alignment = StringAlignment.Near
        Dim r2 As New Rectangle(50, 160, Me.PrintDocument1.DefaultPageSettings.PaperSize.Width - 60, Me.PrintDocument1.DefaultPageSettings.PaperSize.Height)
        e.Graphics.DrawString(str & "Okulunuz " & sinifi & " sınıfında öğrenim gören " & okulno & " numaralı " & adi & " " & soyadi & " isimli öğrenciyim. Aşağıda sıraladığım " & vbNewLine & str & "tarihler ve saatler sebebiyle boş geçirilen günlerin özürsüz devamsız olarak işaretlenmesini istiyorum." & vbNewLine & vbNewLine & "Gereğini saygılarımla arz ederim." & vbNewLine & vbNewLine, f1, Brushes.Black, r2, stringFormat)

        stringFormat.Alignment = StringAlignment.Far
        Dim r3 As New Rectangle(0, 250, Me.PrintDocument1.DefaultPageSettings.PaperSize.Width - 100, Me.PrintDocument1.DefaultPageSettings.PaperSize.Height)
        e.Graphics.DrawString(vbNewLine & Now.ToShortDateString & vbNewLine & vbNewLine, f1, Brushes.Black, r3, stringFormat)
        stringFormat.Alignment = StringAlignment.Near


        Dim r1 As New Rectangle(50, 400, Me.PrintDocument1.DefaultPageSettings.PaperSize.Width - 60, Me.PrintDocument1.DefaultPageSettings.PaperSize.Height)
        e.Graphics.DrawString(tekrarlar, f1, Brushes.Black, r1, stringFormat)
        stringFormat.Dispose()
        f.Dispose()
        f1.Dispose()
    End Sub

    Private Sub PrintPreviewDialog1_Load(sender As Object, e As EventArgs) Handles PrintPreviewDialog1.Load

    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ayarkaydet()
    End Sub

    Private Sub txtokuladi_TextChanged(sender As Object, e As EventArgs) Handles txtokuladi.TextChanged

    End Sub

    ''' <summary>
    ''' Upper-cases each lower-case key as typed by replacing the selection; under the Turkish
    ''' culture set by bolgesel, "i" becomes "İ".
    ''' </summary>
    Private Sub txtokuladi_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtokuladi.KeyPress
        If [Char].IsLower(e.KeyChar) Then
            txtokuladi.SelectedText = [Char].ToUpper(e.KeyChar)
            e.Handled = True
        End If
    End Sub

    Private Sub tmrogrencikontrol_Tick(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Checks or unchecks every row, then recalculates once.
    ''' </summary>
    Private Sub cbhepsi_CheckedChanged(sender As Object, e As EventArgs) Handles cbhepsi.CheckedChanged
        If cbhepsi.Checked Then
            For i = 0 To dgliste.RowCount - 1
                dgliste.Rows(i).Cells(3).Value = True
            Next
        Else
            For i = 0 To dgliste.RowCount - 1
                dgliste.Rows(i).Cells(3).Value = False
            Next
        End If
        hesapla()
    End Sub

    ''' <summary>
    ''' Stopping before injecting keeps ticks from stacking while the injection runs; each tick
    ''' appends another script element.
    ''' </summary>
    Private Sub tmrkontrol_Tick(sender As Object, e As EventArgs) Handles tmrkontrol.Tick
        tmrkontrol.Stop()
        scriptyolla()
        tmrkontrol.Start()
    End Sub

    ''' <summary>
    ''' Appends a new script element holding the text of yukle.js to the page head; a missing file,
    ''' page or head is ignored.
    ''' </summary>
    Public Sub scriptyolla()
        Try
            Dim elem As HtmlElement = WebBrowser1.Document.GetElementsByTagName("head")(0)
            Dim scriptEl As HtmlElement = WebBrowser1.Document.CreateElement("script")

            Using sr As New StreamReader(Application.StartupPath & "/yukle.js")
                scriptEl.SetAttribute("text", sr.ReadToEnd)
            End Using
            elem.AppendChild(scriptEl)

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Every URL change restarts the timer, so injection resumes on each new page.
    ''' </summary>
    Private Sub lbladres_TextChanged(sender As Object, e As EventArgs) Handles lbladres.TextChanged
        tmrkontrol.Start()
    End Sub
    ''' <summary>
    ''' Injects yukle1.js once; unlike scriptyolla, errors here are not caught.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        Dim elem As HtmlElement = WebBrowser1.Document.GetElementsByTagName("head")(0)
        Dim scriptEl As HtmlElement = WebBrowser1.Document.CreateElement("script")

        Using sr As New StreamReader(Application.StartupPath & "/yukle1.js")
            scriptEl.SetAttribute("text", sr.ReadToEnd)
        End Using
        elem.AppendChild(scriptEl)
    End Sub


End Class
