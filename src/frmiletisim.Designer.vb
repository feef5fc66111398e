<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmiletisim
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmiletisim))
        Me.txturunkimligi = New System.Windows.Forms.TextBox()
        Me.pnlcikis = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'txturunkimligi
        '
        Me.txturunkimligi.BackColor = System.Drawing.Color.White
        Me.txturunkimligi.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txturunkimligi.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txturunkimligi.Location = New System.Drawing.Point(109, 122)
        Me.txturunkimligi.Multiline = True
        Me.txturunkimligi.Name = "txturunkimligi"
        Me.txturunkimligi.ReadOnly = True
        Me.txturunkimligi.Size = New System.Drawing.Size(437, 22)
        Me.txturunkimligi.TabIndex = 0
        Me.txturunkimligi.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlcikis
        '
        Me.pnlcikis.BackColor = System.Drawing.Color.Transparent
        Me.pnlcikis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnlcikis.Location = New System.Drawing.Point(525, 251)
        Me.pnlcikis.Name = "pnlcikis"
        Me.pnlcikis.Size = New System.Drawing.Size(119, 35)
        Me.pnlcikis.TabIndex = 1
        '
        'frmiletisim
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.iletişimekranı2
        Me.ClientSize = New System.Drawing.Size(655, 320)
        Me.Controls.Add(Me.pnlcikis)
        Me.Controls.Add(Me.txturunkimligi)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmiletisim"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmiletisim"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txturunkimligi As TextBox
    Friend WithEvents pnlcikis As Panel
End Class
