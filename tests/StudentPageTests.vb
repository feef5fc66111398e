' Listing, ticking, posting and showing excused days on the stand-in school site's student, behind the licence check.
Public Class StudentPageTests
    ''' <summary>
    ''' Column 1 holds each row's date as dd.MM.yyyy text.
    ''' </summary>
    Private Shared Function Dates(f As Form1) As List(Of String)
        Return f.dgliste.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)).ToList()
    End Function

    <Fact>
    Public Sub ListsAbsencesAndTotals()
        Ui.Run(Sub()
                   Dim f = Listed()
                   Assert.Equal("1234 AYŞE NUR YILMAZ", f.lblogrencibilgi.Text)
                   ' There are 14 absence rows; row 2 is a half day.
                   Assert.Equal(14, f.dgliste.RowCount)
                   Dim r = f.dgliste.Rows(2)
                   Assert.Equal({"3", "05.10.2026", "Yarım Gün"}, {r.Cells(0).Value, r.Cells(1).Value, r.Cells(2).Value})
                   ' The totals are label text: 13 unexcused plus 18.5 excused makes 31.5.
                   Assert.Equal({"13", "18.5", "31.5"}, {f.lbltoplamozursuz.Text, f.lblozurlu.Text, f.lbltoplam.Text})
               End Sub)
    End Sub

    <Fact>
    Public Sub TickingRecomputesTotalsAndColours()
        Ui.Run(Sub()
                   Dim f = Listed()
                   ' Checks the three totals and which labels are red; the total is 31.5 and red
                   ' in every call.
                   Dim check = Sub(ozursuz As String, ozurlu As String, ozursuzRed As Boolean, ozurluRed As Boolean)
                                   Assert.Equal({ozursuz, ozurlu, "31.5"}, {f.lbltoplamozursuz.Text, f.lblozurlu.Text, f.lbltoplam.Text})
                                   Assert.Equal({ozursuzRed, ozurluRed, True}, {f.lbltoplamozursuz.BackColor = Color.Red, f.lblozurlu.BackColor = Color.Red, f.lbltoplam.BackColor = Color.Red})
                               End Sub
                   check("13", "18.5", True, False)
                   ' Ticking row 0, a full day, and row 2, a half day, moves 1.5: 13 − 1.5 = 11.5
                   ' and 18.5 + 1.5 = 20.
                   Ui.ClickRow(f, 0)
                   Ui.ClickRow(f, 2)
                   ' Column 3 holds each row's tick.
                   Assert.True(CBool(f.dgliste.Rows(2).Cells(3).Value))
                   check("11.5", "20", True, False)
                   ' Row 1 moves one more day, 10.5 and 21; the excused label turns red at 21 but
                   ' not at 20.
                   Ui.ClickRow(f, 1)
                   check("10.5", "21", True, True)
                   ' A second click on the same row removes its tick.
                   Ui.ClickRow(f, 1)
                   Assert.False(CBool(f.dgliste.Rows(1).Cells(3).Value))
                   ' cbhepsi ticks every row, so all 13 move over and the unexcused label is no
                   ' longer red; clearing it brings back the starting state.
                   f.cbhepsi.Checked = True
                   check("0", "31.5", False, True)
                   f.cbhepsi.Checked = False
                   check("13", "18.5", True, False)
               End Sub)
    End Sub

    <Fact>
    Public Sub PostsTickedDaysAsExcused()
        Ui.Run(Sub()
                   Dim f = Listed()
                   Ui.ClickRow(f, 0)
                   Ui.ClickRow(f, 2)
                   ' Yes confirms the posting and OK closes the report; the first message names
                   ' the 2 ticked rows.
                   Using d As New Dialogs(Dialogs.Press("Yes"), Dialogs.Press("OK"))
                       Ui.Click(f.btnozurluyap)
                       Assert.StartsWith("Eokul Özürsüz Devamsızlık|2 tane satır seçili.", d.Seen(0))
                       Assert.StartsWith("Eokul Özürsüz Devamsızlık Yap|Seçilen günlerin", d.Seen(1))
                   End Using
                   ' The program's own new list finds the pane on the excuse page and does nothing: the clerk lists again.
                   Ui.OnStudentPage(f)
                   ' Listing again drops the two posted days: 14 − 2 = 12 rows, and 18.5 + 1.5 =
                   ' 20 excused.
                   Ui.Click(f.btndevamsizlikal)
                   Assert.Equal(12, f.dgliste.RowCount)
                   Assert.DoesNotContain("01.10.2026", Dates(f))
                   Assert.DoesNotContain("05.10.2026", Dates(f))
                   Assert.Equal("20", f.lblozurlu.Text)
                   ' Every day left excused too: the site lists none, and the grid keeps none of the last list.
                   f.cbhepsi.Checked = True
                   Ui.OnStudentPage(f)
                   Using New Dialogs(Dialogs.Press("Yes"), Dialogs.Press("OK"))
                       Ui.Click(f.btnozurluyap)
                   End Using
                   Ui.OnStudentPage(f)
                   Ui.Click(f.btndevamsizlikal)
                   Assert.Equal(0, f.dgliste.RowCount)
                   Assert.Equal({"0", "31.5"}, {f.lbltoplamozursuz.Text, f.lblozurlu.Text})
               End Sub)
    End Sub

    <Fact>
    Public Sub ShowsExcusedDays()
        Ui.Run(Sub()
                   Dim f = Ui.OnStudentPage()
                   Ui.Click(f.btnozurlubak)
                   ' Waits up to 60 seconds for the pane to reach the page the button opens.
                   Ui.Until(Function() f.lbladres.Text = "http://www.e-okul.meb.gov.tr/iov/iovbs/addon/hesaplamalar/ozur_durumu_rtf.aspx")
               End Sub)
    End Sub

    <Fact>
    Public Sub RefusesWithoutTickedRowsOrForAnotherStudent()
        Ui.Run(Sub()
                   Dim f = Listed()
                   ' There is one OK for each refusal: with nothing ticked, both the petition and
                   ' the posting refuse with the same message.
                   Using d As New Dialogs(Dialogs.Press("OK"), Dialogs.Press("OK"))
                       Ui.Click(f.btndilekceolustur)
                       Ui.Click(f.btnozurluyap)
                       Assert.Equal(2, d.Seen.Count)
                       Assert.All(d.Seen, Sub(s) Assert.StartsWith("Eokul Özürsüz Devamsızlık Yaptır|Hiçbir satır seçilmedi.", s))
                   End Using
                   Ui.ClickRow(f, 0)
                   ' Reflection puts another number in the private ogrencinoliste field, so the
                   ' student on the page no longer matches the listed one.
                   f.GetType().GetField("ogrencinoliste", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, "4321")
                   Using d As New Dialogs(Dialogs.Press("OK"), Dialogs.Press("OK"))
                       Ui.Click(f.btndilekceolustur)
                       Ui.Click(f.btnozurluyap)
                       Assert.Equal(2, d.Seen.Count)
                       Assert.All(d.Seen, Sub(s) Assert.StartsWith("Eokul Özürsüz Devamsızlık|Sayfadaki öğrenci ile eski öğrenci aynı değil.", s))
                   End Using
                   ' After these refusals, posting stays disabled.
                   Assert.False(f.btnozurluyap.Enabled)
                   Ui.OnStudentPage(f)
                   Ui.Click(f.btndevamsizlikal)
                   ' Listing the page's student again brings back all 14 rows.
                   Assert.Equal(14, f.dgliste.RowCount)
               End Sub)
    End Sub
End Class
