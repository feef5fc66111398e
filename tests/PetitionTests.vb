Imports System.IO

' The petition for the ticked days, its preview and its print on the default printer (cups-pdf).
Public Class PetitionTests
    ''' <summary>
    ''' Lists the absences through Ui.Listed and ticks rows 0 and 2, the days 01.10.2026 and
    ''' 05.10.2026 that the print test later looks for in the PDF text.
    ''' </summary>
    Private Shared Function Ticked() As Form1
        Dim f = Ui.Listed()
        Ui.ClickRow(f, 0)
        Ui.ClickRow(f, 2)
        Return f
    End Function

    <Fact>
    Public Sub PetitionShowsPreviewThenEnablesPosting()
        Ui.Run(Sub()
                   Dim f = Ticked()
                   Dim onizleme As PrintPreviewDialog = Nothing
                   ' Catches the first modal window that opens and closes it at once, so the click
                   ' returns and the assertions can inspect what was caught.
                   Using New Dialogs(Sub(p)
                                         onizleme = DirectCast(p, PrintPreviewDialog)
                                         p.Close()
                                     End Sub)
                       Ui.Click(f.btndilekceolustur)
                   End Using
                   ' Assert.Same checks that the preview shown is the form's own
                   ' PrintPreviewDialog1.
                   Assert.Same(f.PrintPreviewDialog1, onizleme)
                   Assert.Contains("Yazdır", onizleme.Controls.OfType(Of ToolStrip)().SelectMany(Function(s) s.Items.Cast(Of ToolStripItem)()).Select(Function(i) i.Text))
                   ' Posting is enabled once the petition's preview has been shown and closed.
                   Assert.True(f.btnozurluyap.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub YazdirPrintsThePetition()
        Ui.Run(Sub()
                   Dim f = Ticked()
                   f.txtokuladi.Text = "GAZİ LİSESİ"
                   ' The count of PDFs taken before the click lets the wait below tell a new file
                   ' from the earlier ones.
                   Dim klasor = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
                   Dim pdfler = Function() If(Directory.Exists(klasor), Directory.GetFiles(klasor, "*.pdf"), {})
                   Dim once = pdfler().Length
                   ' The first window is the preview, where the print button is pressed and the
                   ' preview is then closed; the next modal window that opens is answered with OK.
                   Using New Dialogs(Sub(p)
                                         Dialogs.Press("Yazdır")(p)
                                         p.Close()
                                     End Sub, Dialogs.Press("OK"))
                       Ui.Click(f.btndilekceolustur)
                   End Using
                   ' Printing finishes outside the test, so this polls for a new file for up to
                   ' Until's 60 seconds.
                   Ui.Until(Function() pdfler().Length > once)
                   ' The file with the latest write time is taken as this print's output.
                   Dim pdf = pdfler().OrderBy(Function(x) File.GetLastWriteTime(x)).Last()
                   ' Waits a second so the file is finished before it is read.
                   Threading.Thread.Sleep(1000)
                   ' With "-" as its output, pdftotext writes the text to standard output, which
                   ' is read here to the end.
                   Dim metin = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
                   ' The school name with the heading's suffix, the class, the student number, the
                   ' name and both ticked dates must all appear.
                   For Each parca In {"GAZİ LİSESİ DEKAN/MÜDÜRLÜĞÜNE", "9-A", "1234", "AYŞE NUR YILMAZ", "01.10.2026", "05.10.2026"}
                       Assert.Contains(parca, metin)
                   Next
               End Sub)
    End Sub
End Class
