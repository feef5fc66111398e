<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lbladres = New System.Windows.Forms.Label()
        Me.cbhepsi = New System.Windows.Forms.CheckBox()
        Me.lblogrencibilgi = New System.Windows.Forms.Label()
        Me.txturunkimlik = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtokuladi = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbltoplam = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblozurlu = New System.Windows.Forms.Label()
        Me.btndilekceolustur = New System.Windows.Forms.Button()
        Me.btnozurlubak = New System.Windows.Forms.Button()
        Me.lbladi = New System.Windows.Forms.Label()
        Me.lbltoplamozursuz = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnozurluyap = New System.Windows.Forms.Button()
        Me.btndevamsizlikal = New System.Windows.Forms.Button()
        Me.dgliste = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.tmrkontrol = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgliste, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.Location = New System.Drawing.Point(313, 5)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(486, 508)
        Me.WebBrowser1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.lbladres)
        Me.GroupBox1.Controls.Add(Me.cbhepsi)
        Me.GroupBox1.Controls.Add(Me.lblogrencibilgi)
        Me.GroupBox1.Controls.Add(Me.txturunkimlik)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtokuladi)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lbltoplam)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblozurlu)
        Me.GroupBox1.Controls.Add(Me.btndilekceolustur)
        Me.GroupBox1.Controls.Add(Me.btnozurlubak)
        Me.GroupBox1.Controls.Add(Me.lbladi)
        Me.GroupBox1.Controls.Add(Me.lbltoplamozursuz)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.btnozurluyap)
        Me.GroupBox1.Controls.Add(Me.btndevamsizlikal)
        Me.GroupBox1.Controls.Add(Me.dgliste)
        Me.GroupBox1.Location = New System.Drawing.Point(4, -3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(303, 516)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(57, 157)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 58
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'lbladres
        '
        Me.lbladres.AutoSize = True
        Me.lbladres.Location = New System.Drawing.Point(8, 12)
        Me.lbladres.Name = "lbladres"
        Me.lbladres.Size = New System.Drawing.Size(43, 13)
        Me.lbladres.TabIndex = 57
        Me.lbladres.Text = "lbladres"
        Me.lbladres.Visible = False
        '
        'cbhepsi
        '
        Me.cbhepsi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbhepsi.AutoSize = True
        Me.cbhepsi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbhepsi.Location = New System.Drawing.Point(0, 237)
        Me.cbhepsi.Name = "cbhepsi"
        Me.cbhepsi.Size = New System.Drawing.Size(141, 17)
        Me.cbhepsi.TabIndex = 56
        Me.cbhepsi.Text = "Tümünü Seçili Duruma Getir"
        Me.cbhepsi.UseVisualStyleBackColor = True
        '
        'lblogrencibilgi
        '
        Me.lblogrencibilgi.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblogrencibilgi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblogrencibilgi.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.lblogrencibilgi.ForeColor = System.Drawing.Color.Blue
        Me.lblogrencibilgi.Location = New System.Drawing.Point(0, 76)
        Me.lblogrencibilgi.Name = "lblogrencibilgi"
        Me.lblogrencibilgi.Size = New System.Drawing.Size(298, 34)
        Me.lblogrencibilgi.TabIndex = 55
        Me.lblogrencibilgi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txturunkimlik
        '
        Me.txturunkimlik.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txturunkimlik.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txturunkimlik.Location = New System.Drawing.Point(72, 494)
        Me.txturunkimlik.Multiline = True
        Me.txturunkimlik.Name = "txturunkimlik"
        Me.txturunkimlik.ReadOnly = True
        Me.txturunkimlik.Size = New System.Drawing.Size(225, 22)
        Me.txturunkimlik.TabIndex = 54
        Me.txturunkimlik.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(0, 494)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 22)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "Ürün Kimliği"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtokuladi
        '
        Me.txtokuladi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txtokuladi.Location = New System.Drawing.Point(0, 33)
        Me.txtokuladi.Multiline = True
        Me.txtokuladi.Name = "txtokuladi"
        Me.txtokuladi.Size = New System.Drawing.Size(298, 40)
        Me.txtokuladi.TabIndex = 52
        Me.txtokuladi.Text = "6. NORMAL OKULU MÜDÜRLÜĞÜ"
        Me.txtokuladi.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(298, 22)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "Okulun Adını Girin:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(0, 330)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 34)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "Toplam:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbltoplam
        '
        Me.lbltoplam.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbltoplam.BackColor = System.Drawing.Color.White
        Me.lbltoplam.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbltoplam.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.lbltoplam.ForeColor = System.Drawing.Color.Black
        Me.lbltoplam.Location = New System.Drawing.Point(83, 331)
        Me.lbltoplam.Name = "lbltoplam"
        Me.lbltoplam.Size = New System.Drawing.Size(61, 33)
        Me.lbltoplam.TabIndex = 50
        Me.lbltoplam.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(0, 294)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 34)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "Özürlü"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblozurlu
        '
        Me.lblozurlu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblozurlu.BackColor = System.Drawing.Color.White
        Me.lblozurlu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblozurlu.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.lblozurlu.ForeColor = System.Drawing.Color.Black
        Me.lblozurlu.Location = New System.Drawing.Point(83, 294)
        Me.lblozurlu.Name = "lblozurlu"
        Me.lblozurlu.Size = New System.Drawing.Size(61, 34)
        Me.lblozurlu.TabIndex = 48
        Me.lblozurlu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btndilekceolustur
        '
        Me.btndilekceolustur.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btndilekceolustur.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btndilekceolustur.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btndilekceolustur.Location = New System.Drawing.Point(0, 370)
        Me.btndilekceolustur.Name = "btndilekceolustur"
        Me.btndilekceolustur.Size = New System.Drawing.Size(298, 35)
        Me.btndilekceolustur.TabIndex = 46
        Me.btndilekceolustur.Text = "Özürsüzlük Dilekçesi Oluştur"
        Me.btndilekceolustur.UseVisualStyleBackColor = True
        '
        'btnozurlubak
        '
        Me.btnozurlubak.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnozurlubak.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnozurlubak.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btnozurlubak.Location = New System.Drawing.Point(0, 452)
        Me.btnozurlubak.Name = "btnozurlubak"
        Me.btnozurlubak.Size = New System.Drawing.Size(298, 35)
        Me.btnozurlubak.TabIndex = 45
        Me.btnozurlubak.Text = "Özürlü Gün/Saatleri Göster"
        Me.btnozurlubak.UseVisualStyleBackColor = True
        '
        'lbladi
        '
        Me.lbladi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbladi.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbladi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbladi.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.lbladi.ForeColor = System.Drawing.Color.Black
        Me.lbladi.Location = New System.Drawing.Point(0, 258)
        Me.lbladi.Name = "lbladi"
        Me.lbladi.Size = New System.Drawing.Size(80, 34)
        Me.lbladi.TabIndex = 39
        Me.lbladi.Text = "Devamsız"
        Me.lbladi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbltoplamozursuz
        '
        Me.lbltoplamozursuz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbltoplamozursuz.BackColor = System.Drawing.Color.White
        Me.lbltoplamozursuz.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbltoplamozursuz.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.lbltoplamozursuz.ForeColor = System.Drawing.Color.Black
        Me.lbltoplamozursuz.Location = New System.Drawing.Point(83, 258)
        Me.lbltoplamozursuz.Name = "lbltoplamozursuz"
        Me.lbltoplamozursuz.Size = New System.Drawing.Size(61, 34)
        Me.lbltoplamozursuz.TabIndex = 40
        Me.lbltoplamozursuz.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(167, 157)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(66, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btnozurluyap
        '
        Me.btnozurluyap.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnozurluyap.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnozurluyap.Enabled = False
        Me.btnozurluyap.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btnozurluyap.Location = New System.Drawing.Point(0, 411)
        Me.btnozurluyap.Name = "btnozurluyap"
        Me.btnozurluyap.Size = New System.Drawing.Size(298, 35)
        Me.btnozurluyap.TabIndex = 38
        Me.btnozurluyap.Text = "Özürsüz Devamsız Yap"
        Me.btnozurluyap.UseVisualStyleBackColor = True
        '
        'btndevamsizlikal
        '
        Me.btndevamsizlikal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btndevamsizlikal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btndevamsizlikal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btndevamsizlikal.Location = New System.Drawing.Point(150, 258)
        Me.btndevamsizlikal.Name = "btndevamsizlikal"
        Me.btndevamsizlikal.Size = New System.Drawing.Size(147, 106)
        Me.btndevamsizlikal.TabIndex = 36
        Me.btndevamsizlikal.Text = "Devamsızlıkları Listele"
        Me.btndevamsizlikal.UseVisualStyleBackColor = True
        '
        'dgliste
        '
        Me.dgliste.AllowUserToAddRows = False
        Me.dgliste.AllowUserToDeleteRows = False
        Me.dgliste.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgliste.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgliste.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column6})
        Me.dgliste.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dgliste.Location = New System.Drawing.Point(0, 113)
        Me.dgliste.MultiSelect = False
        Me.dgliste.Name = "dgliste"
        Me.dgliste.ReadOnly = True
        Me.dgliste.RowHeadersVisible = False
        Me.dgliste.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgliste.RowTemplate.ReadOnly = True
        Me.dgliste.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgliste.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgliste.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgliste.Size = New System.Drawing.Size(298, 118)
        Me.dgliste.TabIndex = 35
        '
        'Column1
        '
        Me.Column1.HeaderText = "NO"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 30
        '
        'Column2
        '
        Me.Column2.HeaderText = "TARİH"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 70
        '
        'Column3
        '
        Me.Column3.HeaderText = "GÜN"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 150
        '
        'Column6
        '
        Me.Column6.HeaderText = "ÖZÜR"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column6.Width = 30
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(720, 49)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(38, 33)
        Me.DataGridView1.TabIndex = 37
        Me.DataGridView1.Visible = False
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintDocument1
        '
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'tmrkontrol
        '
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 517)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgliste, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents dgliste As System.Windows.Forms.DataGridView
    Friend WithEvents btndevamsizlikal As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnozurluyap As System.Windows.Forms.Button
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents lbladi As System.Windows.Forms.Label
    Friend WithEvents lbltoplamozursuz As System.Windows.Forms.Label
    Friend WithEvents btnozurlubak As System.Windows.Forms.Button
    Friend WithEvents btndilekceolustur As System.Windows.Forms.Button
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbltoplam As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblozurlu As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtokuladi As System.Windows.Forms.TextBox
    Friend WithEvents txturunkimlik As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblogrencibilgi As System.Windows.Forms.Label
    Friend WithEvents cbhepsi As System.Windows.Forms.CheckBox
    Friend WithEvents tmrkontrol As System.Windows.Forms.Timer
    Friend WithEvents lbladres As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button

End Class
