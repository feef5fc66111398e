<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmlisans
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txturunkimlik = New System.Windows.Forms.TextBox()
        Me.txtlisans = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btntamam = New System.Windows.Forms.Button()
        Me.btniptal = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.anahtar
        Me.PictureBox1.Location = New System.Drawing.Point(7, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(110, 90)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(132, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(174, 29)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Ürün Anahtarı"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txturunkimlik
        '
        Me.txturunkimlik.BackColor = System.Drawing.Color.White
        Me.txturunkimlik.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txturunkimlik.Location = New System.Drawing.Point(309, 23)
        Me.txturunkimlik.Multiline = True
        Me.txturunkimlik.Name = "txturunkimlik"
        Me.txturunkimlik.ReadOnly = True
        Me.txturunkimlik.Size = New System.Drawing.Size(349, 29)
        Me.txturunkimlik.TabIndex = 55
        Me.txturunkimlik.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtlisans
        '
        Me.txtlisans.BackColor = System.Drawing.Color.White
        Me.txtlisans.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtlisans.Location = New System.Drawing.Point(309, 58)
        Me.txtlisans.Multiline = True
        Me.txtlisans.Name = "txtlisans"
        Me.txtlisans.Size = New System.Drawing.Size(349, 29)
        Me.txtlisans.TabIndex = 57
        Me.txtlisans.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(132, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(174, 29)
        Me.Label2.TabIndex = 56
        Me.Label2.Text = "Lisans Anahtarı"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btntamam
        '
        Me.btntamam.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btntamam.Location = New System.Drawing.Point(539, 107)
        Me.btntamam.Name = "btntamam"
        Me.btntamam.Size = New System.Drawing.Size(119, 37)
        Me.btntamam.TabIndex = 58
        Me.btntamam.Text = "Tamam"
        Me.btntamam.UseVisualStyleBackColor = True
        '
        'btniptal
        '
        Me.btniptal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btniptal.Location = New System.Drawing.Point(414, 107)
        Me.btniptal.Name = "btniptal"
        Me.btniptal.Size = New System.Drawing.Size(119, 37)
        Me.btniptal.TabIndex = 59
        Me.btniptal.Text = "İptal"
        Me.btniptal.UseVisualStyleBackColor = True
        '
        'frmlisans
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(666, 178)
        Me.Controls.Add(Me.btniptal)
        Me.Controls.Add(Me.btntamam)
        Me.Controls.Add(Me.txtlisans)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txturunkimlik)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "frmlisans"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Uygulama Lisansı"
        Me.TopMost = True
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txturunkimlik As TextBox
    Friend WithEvents txtlisans As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btntamam As Button
    Friend WithEvents btniptal As Button
End Class
