Imports System.IO

' The start, the licence check at start, the licence screen and the school name.
Public Class StartTests
    ''' <summary>
    ''' Uses the program's default Form1; showing it runs its Load, which does the licence check.
    ''' </summary>
    Private Shared Function Start() As Form1
        Dim f = My.MyProject.Forms.Form1
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' With the key file deleted, start brings up the licence screen; Single fails unless exactly
    ''' one is open.
    ''' </summary>
    Private Shared Function LicenceScreen() As frmlisans
        File.Delete(KeyFile)
        Start()
        Return Application.OpenForms.OfType(Of frmlisans)().Single()
    End Function

    <Fact>
    Public Sub RefusedLicenceShowsContactScreenAndLoadEnds()
        Ui.Run(Sub()
                   ' A key file holding text that is not a key is refused: the contact screen
                   ' opens, Form1 stays disabled and the file is deleted, as the asserts below
                   ' check.
                   File.WriteAllText(KeyFile, "not a key")
                   Dim f = Start()
                   Dim iletisim = Application.OpenForms.OfType(Of frmiletisim)().Single()
                   Assert.True(iletisim.Visible)
                   ' The product id is 32 uppercase hex digits, and the contact screen shows the
                   ' same id.
                   Assert.Matches("^[0-9A-F]{32}$", f.txturunkimlik.Text)
                   Assert.Equal(f.txturunkimlik.Text, iletisim.txturunkimligi.Text)
                   Assert.False(f.Enabled)
                   Assert.False(File.Exists(KeyFile))
                   Assert.StartsWith("Eokul Özürsüz Devamsızlık v1.0 ", f.Text)
                   ' The title carries the primary screen's size as WIDTHxHEIGHT, with a space on
                   ' each side.
                   Assert.Contains(" " & Screen.PrimaryScreen.Bounds.Width & "x" & Screen.PrimaryScreen.Bounds.Height & " ", f.Text)
                   Assert.Equal("http://www.license-server.example/ayar.php", f.lbladres.Text)
                   Assert.True(f.tmrkontrol.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub UnreachableServerShowsLicenceScreen()
        Ui.Run(Sub()
                   ' With no server, http_proxy points at a port nobody listens on, so the licence
                   ' screen opens instead of the contact screen.
                   Dim lisans = LicenceScreen(), f = My.MyProject.Forms.Form1
                   Assert.True(lisans.Visible)
                   Assert.Equal(f.txturunkimlik.Text, lisans.txturunkimlik.Text)
                   Assert.False(f.Enabled)
                   Assert.True(f.tmrkontrol.Enabled)
               End Sub, withServer:=False)
    End Sub

    <Fact>
    Public Sub TypedKeyDoesNotEnableForm1()
        Ui.Run(Sub()
                   Dim lisans = LicenceScreen(), f = My.MyProject.Forms.Form1
                   ' A well-formed key typed by hand still leaves Form1 disabled; OK answers the
                   ' message the button raises, and any exception from the click is swallowed, so
                   ' only the end state counts.
                   lisans.txtlisans.Text = "0123456789ABCDEF0123456789ABCDEF"
                   Using New Dialogs(Dialogs.Press("OK"))
                       Try
                           lisans.btntamam.PerformClick()
                       Catch ex As Exception
                       End Try
                   End Using
                   Assert.False(f.Enabled)
               End Sub, withServer:=False)
    End Sub

    <Fact>
    Public Sub SchoolNameIsSavedOnCloseAndReadAtStart()
        Ui.Run(Sub()
                   Dim f = Start()
                   ' The ticks make the name unique, so a name saved by an earlier run cannot pass
                   ' this test.
                   f.txtokuladi.Text = "GAZİ LİSESİ " & Now.Ticks
                   Dim okul = f.txtokuladi.Text
                   ' Closing saves the name; Start then shows a new default Form1, because VB's
                   ' default instance is created again once the old one is disposed.
                   f.Close()
                   Assert.Equal(okul, Start().txtokuladi.Text)
               End Sub, withServer:=False)
    End Sub

    <Fact>
    Public Sub SchoolNameLettersGoUpperCase()
        Ui.Run(Sub()
                   Dim f = My.MyProject.Forms.Form1
                   f.txtokuladi.Text = "GAZİ "
                   ' The caret goes to the end so the typed letter follows the existing text.
                   f.txtokuladi.SelectionStart = f.txtokuladi.TextLength
                   ' Lowercase ş sent through OnKeyPress is expected to arrive as Ş.
                   Ui.Raise(f.txtokuladi, "OnKeyPress", New KeyPressEventArgs("ş"c))
                   Assert.Equal("GAZİ Ş", f.txtokuladi.Text)
               End Sub, withServer:=False)
    End Sub
End Class
