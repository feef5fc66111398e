' Stand-in for the licence server (www.license-server.example) and the school site (www.e-okul.meb.gov.tr).
' The program reaches it through http_proxy; it answers absolute-form requests on 127.0.0.1 by their host.
' Usage: mono Server.exe [port]   (8642 by default)
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web

Module Server
    Const Okul = "www.e-okul.meb.gov.tr"
    Dim ogrenci() As String
    Dim ozurlu As Double
    ReadOnly devamsizlik As New List(Of String())

    Sub Main(args() As String)
        For Each line In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ogrenci.txt"))
            If line.StartsWith("#") OrElse line.Trim() = "" Then Continue For
            If ogrenci Is Nothing Then ogrenci = line.Split(";"c) Else devamsizlik.Add(line.Split(";"c))
        Next
        ozurlu = Double.Parse(ogrenci(4), CultureInfo.InvariantCulture)
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:" & If(args.Length > 0, args(0), "8642") & "/")
        listener.Start()
        Do
            Dim context = listener.GetContext()
            Dim status = 200, page As String
            Try
                page = Answer(context.Request)
            Catch ex As Exception
                page = Nothing
            End Try
            If page Is Nothing Then status = 404 : page = "<html><body>404</body></html>"
            Dim body = Encoding.UTF8.GetBytes(page)
            context.Response.StatusCode = status
            context.Response.ContentType = "text/html; charset=utf-8"
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub

    Function Answer(request As HttpListenerRequest) As String
        Dim host = request.Url.Host.ToLowerInvariant(), yol = request.Url.AbsolutePath.ToLowerInvariant()
        If host = "www.license-server.example" AndAlso yol = "/lisans.php" Then Return "^lk1b^ :: Lisansiniz Yok*"
        If host = "www.license-server.example" AndAlso yol = "/ayar.php" Then Return Sayfa("Ayarlar", "<p>Eokul Özürsüz Devamsızlık</p>")
        If host <> Okul Then Return Nothing
        Select Case yol
            Case "/iov/iovbs/iovbs.aspx"
                Return Sayfa("Öğrenci Bilgileri", Girdi("gor_ogr_no", ogrenci(0)) & Girdi("gor_ogr_adi", ogrenci(1)) & Girdi("gor_ogr_soyadi", ogrenci(2)) &
                    "<font size=2><span class=""value"">" & ogrenci(3) & "*</span></font>")
            Case "/iov/iovbs/addon/hesaplamalar/rtf/ozur_olmayan_say_rtf.aspx"
                Dim satirlar As New StringBuilder("<table id=""okun2""><tr><td></td><td>Sıra</td><td>Tarih</td><td>Gün</td></tr>")
                For i = 0 To devamsizlik.Count - 1
                    satirlar.AppendFormat("<tr><td></td><td>{0}</td><td>{1}</td><td>{2}</td></tr>", i + 1, devamsizlik(i)(0), devamsizlik(i)(1))
                Next
                Return Sayfa("Özürsüz Devamsızlık", satirlar.Append("</table>").ToString())
            Case "/iov/iovbs/addon/hesaplamalar/ozur_durumu_rtf.aspx"
                If request.HttpMethod = "POST" Then OzurIsle(request)
                Return Sayfa("Özür Durumu", "<form method=""post"" action=""ozur_durumu_rtf.aspx""><table id=""okun1""><tr><td>" &
                    "<select name=""ctl00$ContentPlaceHolder1$as_ddl_OzurDurumSecimi"" id=""ctl00_ContentPlaceHolder1_as_ddl_OzurDurumSecimi""><option value=""False"">Seçiniz</option><option value=""True"">Özür Ekle</option></select>" &
                    "<textarea name=""ctl00$ContentPlaceHolder1$as_txt_tarih"" id=""ctl00_ContentPlaceHolder1_as_txt_tarih""></textarea>" &
                    "<textarea name=""ctl00$ContentPlaceHolder1$rd_tam_gun"" id=""ctl00_ContentPlaceHolder1_rd_tam_gun""></textarea>" &
                    "<button type=""submit"" name=""ctl00$ContentPlaceHolder1$Button1"" id=""ctl00_ContentPlaceHolder1_Button1"" value=""Ekle"">Ekle</button>" &
                    "</td></tr></table></form><table><tbody id=""okun3""><tr><td>Özürlü Devamsızlık: Toplam Özürlü Gün Sayısı " &
                    ozurlu.ToString(CultureInfo.InvariantCulture) & "</td></tr></tbody></table>")
        End Select
        Return Nothing
    End Function

    ' A posted excuse for a listed day takes it off the unexcused list and adds it to the excused total.
    Sub OzurIsle(request As HttpListenerRequest)
        Dim form = HttpUtility.ParseQueryString(New StreamReader(request.InputStream, Encoding.UTF8).ReadToEnd(), Encoding.UTF8)
        If form("ctl00$ContentPlaceHolder1$as_ddl_OzurDurumSecimi") <> "True" Then Return
        Dim gun = {"Yarım Gün", "Tam Gün"}.ToList().IndexOf(Trim(form("ctl00$ContentPlaceHolder1$rd_tam_gun")))
        Dim satir = devamsizlik.Find(Function(d) d(0) = Trim(form("ctl00$ContentPlaceHolder1$as_txt_tarih")))
        If gun < 0 OrElse satir Is Nothing Then Return
        devamsizlik.Remove(satir)
        ozurlu += If(gun = 1, 1, 0.5)
    End Sub

    Function Girdi(ad As String, deger As String) As String
        Return String.Format("<input name=""ctl00$ContentPlaceHolder1${0}"" id=""ctl00_ContentPlaceHolder1_{0}"" value=""{1}"">", ad, HttpUtility.HtmlAttributeEncode(deger))
    End Function

    Function Sayfa(baslik As String, govde As String) As String
        Return "<html><head><title>" & baslik & "</title></head><body>" & govde & "</body></html>"
    End Function
End Module
