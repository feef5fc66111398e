''' <summary>
''' Copies the product identity from Form1 into this form and disables Form1 while this form is
''' open; clicking the exit panel ends the whole application.
''' </summary>
Public Class frmiletisim
    Private Sub pnlcikis_Click(sender As Object, e As EventArgs) Handles pnlcikis.Click
        End
    End Sub

    Private Sub pnlcikis_Paint(sender As Object, e As PaintEventArgs) Handles pnlcikis.Paint

    End Sub

    Private Sub frmiletisim_Load(sender As Object, e As EventArgs) Handles Me.Load
        txturunkimligi.Text = Form1.txturunkimlik.Text
        Form1.Enabled = False
        pnlcikis.Select()
    End Sub
End Class
