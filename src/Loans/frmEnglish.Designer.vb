Imports WELNONO
Namespace Global.Loans
Partial Class frmEnglish
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Public WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents ClaculetorPic As System.Windows.Forms.PictureBox
    Friend WithEvents KBPic As System.Windows.Forms.PictureBox
    Friend WithEvents LangPic As System.Windows.Forms.PictureBox
    Friend WithEvents ClaculatePic As System.Windows.Forms.PictureBox
    Friend WithEvents AboutPic As System.Windows.Forms.PictureBox
    Friend WithEvents ClosePic As System.Windows.Forms.PictureBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents LangPic2 As System.Windows.Forms.PictureBox
    Friend WithEvents LangPic1 As System.Windows.Forms.PictureBox
    Friend WithEvents ClaculatePic2 As System.Windows.Forms.PictureBox
    Friend WithEvents UpPic As System.Windows.Forms.PictureBox
    Friend WithEvents ClosePic1 As System.Windows.Forms.PictureBox
    Friend WithEvents DnPic As System.Windows.Forms.PictureBox
    Friend WithEvents ClaculatePic1 As System.Windows.Forms.PictureBox
    Friend WithEvents ClaculetorPic1 As System.Windows.Forms.PictureBox
    Friend WithEvents AboutPic1 As System.Windows.Forms.PictureBox
    Friend WithEvents AboutPic2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ClaculetorPic2 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents ClosePic2 As System.Windows.Forms.PictureBox
    Public WithEvents InputPanel2 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TimeLab As System.Windows.Forms.Label
    Friend WithEvents CurrntLab As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents SalaryTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents SYTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents DurTxt As System.Windows.Forms.TextBox
    Public WithEvents MounTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents PerTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents DurMTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents SMoTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents SDTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents BackImg As System.Windows.Forms.PictureBox
    Friend WithEvents ClearThsImg As System.Windows.Forms.PictureBox
    Friend WithEvents ClearAllImg As System.Windows.Forms.PictureBox
    Friend WithEvents ClearAllImg1 As System.Windows.Forms.PictureBox
    Friend WithEvents ClearAllImg0 As System.Windows.Forms.PictureBox
    Friend WithEvents ClearThsImg1 As System.Windows.Forms.PictureBox
    Friend WithEvents ClearThsImg0 As System.Windows.Forms.PictureBox
    Friend WithEvents BackImg1 As System.Windows.Forms.PictureBox
    Friend WithEvents BackImg0 As System.Windows.Forms.PictureBox
    Friend WithEvents N0 As System.Windows.Forms.Button
    Friend WithEvents N1 As System.Windows.Forms.Button
    Friend WithEvents N2 As System.Windows.Forms.Button
    Friend WithEvents NP As System.Windows.Forms.Button
    Friend WithEvents N3 As System.Windows.Forms.Button
    Friend WithEvents N4 As System.Windows.Forms.Button
    Friend WithEvents N6 As System.Windows.Forms.Button
    Friend WithEvents N5 As System.Windows.Forms.Button
    Friend WithEvents N8 As System.Windows.Forms.Button
    Friend WithEvents N9 As System.Windows.Forms.Button
    Friend WithEvents N7 As System.Windows.Forms.Button
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents AllMTLab As System.Windows.Forms.Label
    Friend WithEvents MallLab As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents MontitLab As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MpyLab As System.Windows.Forms.Label
    Friend WithEvents PayPMLab As System.Windows.Forms.Label
    Friend WithEvents TotalLab As System.Windows.Forms.Label
    Friend WithEvents FinishDateLab As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents SalaryLab As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TTBLab As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmEnglish))
        Me.Timer2 = New System.Windows.Forms.Timer
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.ClaculetorPic = New System.Windows.Forms.PictureBox
        Me.KBPic = New System.Windows.Forms.PictureBox
        Me.LangPic = New System.Windows.Forms.PictureBox
        Me.ClaculatePic = New System.Windows.Forms.PictureBox
        Me.AboutPic = New System.Windows.Forms.PictureBox
        Me.ClosePic = New System.Windows.Forms.PictureBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.LangPic2 = New System.Windows.Forms.PictureBox
        Me.LangPic1 = New System.Windows.Forms.PictureBox
        Me.ClaculatePic2 = New System.Windows.Forms.PictureBox
        Me.UpPic = New System.Windows.Forms.PictureBox
        Me.ClosePic1 = New System.Windows.Forms.PictureBox
        Me.DnPic = New System.Windows.Forms.PictureBox
        Me.ClaculatePic1 = New System.Windows.Forms.PictureBox
        Me.ClaculetorPic1 = New System.Windows.Forms.PictureBox
        Me.AboutPic1 = New System.Windows.Forms.PictureBox
        Me.AboutPic2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.ClaculetorPic2 = New System.Windows.Forms.PictureBox
        Me.Timer3 = New System.Windows.Forms.Timer
        Me.ClosePic2 = New System.Windows.Forms.PictureBox
        Me.InputPanel2 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.TimeLab = New System.Windows.Forms.Label
        Me.CurrntLab = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SalaryTxt = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.SYTxt = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.DurTxt = New System.Windows.Forms.TextBox
        Me.MounTxt = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.PerTxt = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.DurMTxt = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.SMoTxt = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.SDTxt = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.BackImg = New System.Windows.Forms.PictureBox
        Me.ClearThsImg = New System.Windows.Forms.PictureBox
        Me.ClearAllImg = New System.Windows.Forms.PictureBox
        Me.ClearAllImg1 = New System.Windows.Forms.PictureBox
        Me.ClearAllImg0 = New System.Windows.Forms.PictureBox
        Me.ClearThsImg1 = New System.Windows.Forms.PictureBox
        Me.ClearThsImg0 = New System.Windows.Forms.PictureBox
        Me.BackImg1 = New System.Windows.Forms.PictureBox
        Me.BackImg0 = New System.Windows.Forms.PictureBox
        Me.N0 = New System.Windows.Forms.Button
        Me.N1 = New System.Windows.Forms.Button
        Me.N2 = New System.Windows.Forms.Button
        Me.NP = New System.Windows.Forms.Button
        Me.N3 = New System.Windows.Forms.Button
        Me.N4 = New System.Windows.Forms.Button
        Me.N6 = New System.Windows.Forms.Button
        Me.N5 = New System.Windows.Forms.Button
        Me.N8 = New System.Windows.Forms.Button
        Me.N9 = New System.Windows.Forms.Button
        Me.N7 = New System.Windows.Forms.Button
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.AllMTLab = New System.Windows.Forms.Label
        Me.MallLab = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.MontitLab = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.MpyLab = New System.Windows.Forms.Label
        Me.PayPMLab = New System.Windows.Forms.Label
        Me.TotalLab = New System.Windows.Forms.Label
        Me.FinishDateLab = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.SalaryLab = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.TTBLab = New System.Windows.Forms.Label
        Me.Timer2.Enabled = True
        '
        'ClaculetorPic
        '
        Me.ClaculetorPic.Image = CType(resources.GetObject("ClaculetorPic.Image"), System.Drawing.Image)
        Me.ClaculetorPic.Location = New System.Drawing.Point(88, 291)
        Me.ClaculetorPic.Size = New System.Drawing.Size(30, 26)
        '
        'KBPic
        '
        Me.KBPic.Image = CType(resources.GetObject("KBPic.Image"), System.Drawing.Image)
        Me.KBPic.Location = New System.Drawing.Point(4, 291)
        Me.KBPic.Size = New System.Drawing.Size(30, 26)
        '
        'LangPic
        '
        Me.LangPic.Image = CType(resources.GetObject("LangPic.Image"), System.Drawing.Image)
        Me.LangPic.Location = New System.Drawing.Point(170, 291)
        Me.LangPic.Size = New System.Drawing.Size(30, 26)
        '
        'ClaculatePic
        '
        Me.ClaculatePic.Image = CType(resources.GetObject("ClaculatePic.Image"), System.Drawing.Image)
        Me.ClaculatePic.Location = New System.Drawing.Point(122, 291)
        Me.ClaculatePic.Size = New System.Drawing.Size(30, 26)
        '
        'AboutPic
        '
        Me.AboutPic.Image = CType(resources.GetObject("AboutPic.Image"), System.Drawing.Image)
        Me.AboutPic.Location = New System.Drawing.Point(38, 291)
        Me.AboutPic.Size = New System.Drawing.Size(30, 26)
        '
        'ClosePic
        '
        Me.ClosePic.Image = CType(resources.GetObject("ClosePic.Image"), System.Drawing.Image)
        Me.ClosePic.Location = New System.Drawing.Point(204, 291)
        Me.ClosePic.Size = New System.Drawing.Size(30, 26)
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Transparent
        Me.Panel6.Controls.Add(Me.PictureBox2)
        Me.Panel6.Location = New System.Drawing.Point(0, -1)
        Me.Panel6.Size = New System.Drawing.Size(242, 29)
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(0, 1)
        Me.PictureBox2.Size = New System.Drawing.Size(240, 28)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'LangPic2
        '
        Me.LangPic2.Image = CType(resources.GetObject("LangPic2.Image"), System.Drawing.Image)
        Me.LangPic2.Location = New System.Drawing.Point(158, 296)
        Me.LangPic2.Size = New System.Drawing.Size(8, 18)
        Me.LangPic2.Visible = False
        '
        'LangPic1
        '
        Me.LangPic1.Image = CType(resources.GetObject("LangPic1.Image"), System.Drawing.Image)
        Me.LangPic1.Location = New System.Drawing.Point(152, 294)
        Me.LangPic1.Size = New System.Drawing.Size(14, 18)
        Me.LangPic1.Visible = False
        '
        'ClaculatePic2
        '
        Me.ClaculatePic2.Image = CType(resources.GetObject("ClaculatePic2.Image"), System.Drawing.Image)
        Me.ClaculatePic2.Location = New System.Drawing.Point(134, 301)
        Me.ClaculatePic2.Size = New System.Drawing.Size(10, 10)
        Me.ClaculatePic2.Visible = False
        '
        'UpPic
        '
        Me.UpPic.Image = CType(resources.GetObject("UpPic.Image"), System.Drawing.Image)
        Me.UpPic.Location = New System.Drawing.Point(10, 298)
        Me.UpPic.Size = New System.Drawing.Size(12, 12)
        Me.UpPic.Visible = False
        '
        'ClosePic1
        '
        Me.ClosePic1.Image = CType(resources.GetObject("ClosePic1.Image"), System.Drawing.Image)
        Me.ClosePic1.Location = New System.Drawing.Point(210, 302)
        Me.ClosePic1.Size = New System.Drawing.Size(18, 10)
        Me.ClosePic1.Visible = False
        '
        'DnPic
        '
        Me.DnPic.Image = CType(resources.GetObject("DnPic.Image"), System.Drawing.Image)
        Me.DnPic.Location = New System.Drawing.Point(212, 302)
        Me.DnPic.Size = New System.Drawing.Size(10, 8)
        Me.DnPic.Visible = False
        '
        'ClaculatePic1
        '
        Me.ClaculatePic1.Image = CType(resources.GetObject("ClaculatePic1.Image"), System.Drawing.Image)
        Me.ClaculatePic1.Location = New System.Drawing.Point(130, 302)
        Me.ClaculatePic1.Size = New System.Drawing.Size(14, 7)
        Me.ClaculatePic1.Visible = False
        '
        'ClaculetorPic1
        '
        Me.ClaculetorPic1.Image = CType(resources.GetObject("ClaculetorPic1.Image"), System.Drawing.Image)
        Me.ClaculetorPic1.Location = New System.Drawing.Point(88, 291)
        Me.ClaculetorPic1.Size = New System.Drawing.Size(30, 28)
        Me.ClaculetorPic1.Visible = False
        '
        'AboutPic1
        '
        Me.AboutPic1.Image = CType(resources.GetObject("AboutPic1.Image"), System.Drawing.Image)
        Me.AboutPic1.Location = New System.Drawing.Point(42, 293)
        Me.AboutPic1.Size = New System.Drawing.Size(10, 11)
        Me.AboutPic1.Visible = False
        '
        'AboutPic2
        '
        Me.AboutPic2.Image = CType(resources.GetObject("AboutPic2.Image"), System.Drawing.Image)
        Me.AboutPic2.Location = New System.Drawing.Point(50, 297)
        Me.AboutPic2.Size = New System.Drawing.Size(18, 13)
        Me.AboutPic2.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 290)
        Me.PictureBox1.Size = New System.Drawing.Size(240, 30)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'ClaculetorPic2
        '
        Me.ClaculetorPic2.Image = CType(resources.GetObject("ClaculetorPic2.Image"), System.Drawing.Image)
        Me.ClaculetorPic2.Location = New System.Drawing.Point(96, 298)
        Me.ClaculetorPic2.Size = New System.Drawing.Size(18, 12)
        Me.ClaculetorPic2.Visible = False
        '
        'Timer3
        '
        Me.Timer3.Enabled = True
        '
        'ClosePic2
        '
        Me.ClosePic2.Image = CType(resources.GetObject("ClosePic2.Image"), System.Drawing.Image)
        Me.ClosePic2.Location = New System.Drawing.Point(210, 299)
        Me.ClosePic2.Size = New System.Drawing.Size(20, 13)
        Me.ClosePic2.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(156, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.Panel3.Controls.Add(Me.TimeLab)
        Me.Panel3.Controls.Add(Me.CurrntLab)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Location = New System.Drawing.Point(0, 27)
        Me.Panel3.Size = New System.Drawing.Size(240, 24)
        '
        'TimeLab
        '
        Me.TimeLab.ForeColor = System.Drawing.Color.White
        Me.TimeLab.Location = New System.Drawing.Point(176, 4)
        Me.TimeLab.Size = New System.Drawing.Size(56, 16)
        Me.TimeLab.Text = "66:66:66"
        '
        'CurrntLab
        '
        Me.CurrntLab.ForeColor = System.Drawing.Color.White
        Me.CurrntLab.Location = New System.Drawing.Point(48, 4)
        Me.CurrntLab.Size = New System.Drawing.Size(76, 16)
        Me.CurrntLab.Text = "30/12/2005"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.Location = New System.Drawing.Point(134, 4)
        Me.Label4.Size = New System.Drawing.Size(40, 16)
        Me.Label4.Text = "Time:"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Size = New System.Drawing.Size(42, 16)
        Me.Label1.Text = "Today:"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(172, Byte), Integer))
        Me.Panel1.Controls.Add(Me.SalaryTxt)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.SYTxt)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.DurTxt)
        Me.Panel1.Controls.Add(Me.MounTxt)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.PerTxt)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.DurMTxt)
        Me.Panel1.Controls.Add(Me.SMoTxt)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.SDTxt)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Location = New System.Drawing.Point(0, 51)
        Me.Panel1.Size = New System.Drawing.Size(240, 98)
        '
        'SalaryTxt
        '
        Me.SalaryTxt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SalaryTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SalaryTxt.ForeColor = System.Drawing.Color.Maroon
        Me.SalaryTxt.Location = New System.Drawing.Point(89, 75)
        Me.SalaryTxt.Multiline = True
        Me.SalaryTxt.Size = New System.Drawing.Size(68, 18)
        Me.SalaryTxt.Text = "6400"
        Me.SalaryTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label17.Location = New System.Drawing.Point(6, 76)
        Me.Label17.Size = New System.Drawing.Size(82, 16)
        Me.Label17.Text = "Salary :"
        '
        'SYTxt
        '
        Me.SYTxt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SYTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SYTxt.ForeColor = System.Drawing.Color.Maroon
        Me.SYTxt.Location = New System.Drawing.Point(155, 57)
        Me.SYTxt.Multiline = True
        Me.SYTxt.Size = New System.Drawing.Size(44, 18)
        Me.SYTxt.Text = "2003"
        Me.SYTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label6.Location = New System.Drawing.Point(6, 4)
        Me.Label6.Size = New System.Drawing.Size(82, 16)
        Me.Label6.Text = "Loans Amount:"
        '
        'DurTxt
        '
        Me.DurTxt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DurTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.DurTxt.ForeColor = System.Drawing.Color.Maroon
        Me.DurTxt.Location = New System.Drawing.Point(89, 39)
        Me.DurTxt.Multiline = True
        Me.DurTxt.Size = New System.Drawing.Size(32, 18)
        Me.DurTxt.Text = "5"
        Me.DurTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MounTxt
        '
        Me.MounTxt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.MounTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MounTxt.ForeColor = System.Drawing.Color.Maroon
        Me.MounTxt.Location = New System.Drawing.Point(89, 3)
        Me.MounTxt.Multiline = True
        Me.MounTxt.Size = New System.Drawing.Size(78, 18)
        Me.MounTxt.Text = "120000"
        Me.MounTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label5.Location = New System.Drawing.Point(5, 40)
        Me.Label5.Size = New System.Drawing.Size(83, 16)
        Me.Label5.Text = "Loans Period:"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label9.Location = New System.Drawing.Point(194, 40)
        Me.Label9.Size = New System.Drawing.Size(42, 16)
        Me.Label9.Text = "Months"
        '
        'PerTxt
        '
        Me.PerTxt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PerTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PerTxt.ForeColor = System.Drawing.Color.Maroon
        Me.PerTxt.Location = New System.Drawing.Point(89, 21)
        Me.PerTxt.Multiline = True
        Me.PerTxt.Size = New System.Drawing.Size(44, 18)
        Me.PerTxt.Text = "0.056"
        Me.PerTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label7.Location = New System.Drawing.Point(6, 22)
        Me.Label7.Size = New System.Drawing.Size(82, 16)
        Me.Label7.Text = "Ratio:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.Location = New System.Drawing.Point(6, 57)
        Me.Label2.Size = New System.Drawing.Size(82, 16)
        Me.Label2.Text = "Loans Date:"
        '
        'DurMTxt
        '
        Me.DurMTxt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DurMTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.DurMTxt.ForeColor = System.Drawing.Color.Maroon
        Me.DurMTxt.Location = New System.Drawing.Point(155, 39)
        Me.DurMTxt.Multiline = True
        Me.DurMTxt.Size = New System.Drawing.Size(39, 18)
        Me.DurMTxt.Text = "60"
        Me.DurMTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label10.Location = New System.Drawing.Point(122, 42)
        Me.Label10.Size = New System.Drawing.Size(34, 14)
        Me.Label10.Text = "Years"
        '
        'SMoTxt
        '
        Me.SMoTxt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SMoTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SMoTxt.ForeColor = System.Drawing.Color.Maroon
        Me.SMoTxt.Location = New System.Drawing.Point(121, 57)
        Me.SMoTxt.Multiline = True
        Me.SMoTxt.Size = New System.Drawing.Size(34, 18)
        Me.SMoTxt.Text = "12"
        Me.SMoTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label12.Location = New System.Drawing.Point(170, 5)
        Me.Label12.Size = New System.Drawing.Size(34, 16)
        Me.Label12.Text = "SR"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SDTxt
        '
        Me.SDTxt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SDTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SDTxt.ForeColor = System.Drawing.Color.Maroon
        Me.SDTxt.Location = New System.Drawing.Point(89, 57)
        Me.SDTxt.Multiline = True
        Me.SDTxt.Size = New System.Drawing.Size(32, 18)
        Me.SDTxt.Text = "12"
        Me.SDTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label18.Location = New System.Drawing.Point(201, 58)
        Me.Label18.Size = New System.Drawing.Size(28, 16)
        Me.Label18.Text = "AD"
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label19.Location = New System.Drawing.Point(158, 78)
        Me.Label19.Size = New System.Drawing.Size(22, 14)
        Me.Label19.Text = "SR"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Black
        Me.Panel5.Controls.Add(Me.BackImg)
        Me.Panel5.Controls.Add(Me.ClearThsImg)
        Me.Panel5.Controls.Add(Me.ClearAllImg)
        Me.Panel5.Controls.Add(Me.ClearAllImg1)
        Me.Panel5.Controls.Add(Me.ClearAllImg0)
        Me.Panel5.Controls.Add(Me.ClearThsImg1)
        Me.Panel5.Controls.Add(Me.ClearThsImg0)
        Me.Panel5.Controls.Add(Me.BackImg1)
        Me.Panel5.Controls.Add(Me.BackImg0)
        Me.Panel5.Controls.Add(Me.N0)
        Me.Panel5.Controls.Add(Me.N1)
        Me.Panel5.Controls.Add(Me.N2)
        Me.Panel5.Controls.Add(Me.NP)
        Me.Panel5.Controls.Add(Me.N3)
        Me.Panel5.Controls.Add(Me.N4)
        Me.Panel5.Controls.Add(Me.N6)
        Me.Panel5.Controls.Add(Me.N5)
        Me.Panel5.Controls.Add(Me.N8)
        Me.Panel5.Controls.Add(Me.N9)
        Me.Panel5.Controls.Add(Me.N7)
        Me.Panel5.Controls.Add(Me.PictureBox3)
        Me.Panel5.Location = New System.Drawing.Point(-2, 159)
        Me.Panel5.Size = New System.Drawing.Size(106, 132)
        '
        'BackImg
        '
        Me.BackImg.Image = CType(resources.GetObject("BackImg.Image"), System.Drawing.Image)
        Me.BackImg.Location = New System.Drawing.Point(71, 105)
        Me.BackImg.Size = New System.Drawing.Size(24, 22)
        Me.BackImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'ClearThsImg
        '
        Me.ClearThsImg.Image = CType(resources.GetObject("ClearThsImg.Image"), System.Drawing.Image)
        Me.ClearThsImg.Location = New System.Drawing.Point(41, 105)
        Me.ClearThsImg.Size = New System.Drawing.Size(24, 22)
        Me.ClearThsImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'ClearAllImg
        '
        Me.ClearAllImg.Image = CType(resources.GetObject("ClearAllImg.Image"), System.Drawing.Image)
        Me.ClearAllImg.Location = New System.Drawing.Point(11, 105)
        Me.ClearAllImg.Size = New System.Drawing.Size(24, 22)
        Me.ClearAllImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'ClearAllImg1
        '
        Me.ClearAllImg1.Image = CType(resources.GetObject("ClearAllImg1.Image"), System.Drawing.Image)
        Me.ClearAllImg1.Location = New System.Drawing.Point(14, 116)
        Me.ClearAllImg1.Size = New System.Drawing.Size(10, 10)
        Me.ClearAllImg1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ClearAllImg1.Visible = False
        '
        'ClearAllImg0
        '
        Me.ClearAllImg0.Image = CType(resources.GetObject("ClearAllImg0.Image"), System.Drawing.Image)
        Me.ClearAllImg0.Location = New System.Drawing.Point(16, 108)
        Me.ClearAllImg0.Size = New System.Drawing.Size(18, 16)
        Me.ClearAllImg0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ClearAllImg0.Visible = False
        '
        'ClearThsImg1
        '
        Me.ClearThsImg1.Image = CType(resources.GetObject("ClearThsImg1.Image"), System.Drawing.Image)
        Me.ClearThsImg1.Location = New System.Drawing.Point(46, 108)
        Me.ClearThsImg1.Size = New System.Drawing.Size(14, 18)
        Me.ClearThsImg1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ClearThsImg1.Visible = False
        '
        'ClearThsImg0
        '
        Me.ClearThsImg0.Image = CType(resources.GetObject("ClearThsImg0.Image"), System.Drawing.Image)
        Me.ClearThsImg0.Location = New System.Drawing.Point(44, 110)
        Me.ClearThsImg0.Size = New System.Drawing.Size(14, 14)
        Me.ClearThsImg0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ClearThsImg0.Visible = False
        '
        'BackImg1
        '
        Me.BackImg1.Image = CType(resources.GetObject("BackImg1.Image"), System.Drawing.Image)
        Me.BackImg1.Location = New System.Drawing.Point(78, 112)
        Me.BackImg1.Size = New System.Drawing.Size(14, 12)
        Me.BackImg1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.BackImg1.Visible = False
        '
        'BackImg0
        '
        Me.BackImg0.Image = CType(resources.GetObject("BackImg0.Image"), System.Drawing.Image)
        Me.BackImg0.Location = New System.Drawing.Point(76, 114)
        Me.BackImg0.Size = New System.Drawing.Size(12, 10)
        Me.BackImg0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.BackImg0.Visible = False
        '
        'N0
        '
        Me.N0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N0.Location = New System.Drawing.Point(11, 81)
        Me.N0.Size = New System.Drawing.Size(56, 24)
        Me.N0.Text = "0"
        '
        'N1
        '
        Me.N1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N1.Location = New System.Drawing.Point(11, 57)
        Me.N1.Size = New System.Drawing.Size(28, 24)
        Me.N1.Text = "1"
        '
        'N2
        '
        Me.N2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N2.Location = New System.Drawing.Point(39, 57)
        Me.N2.Size = New System.Drawing.Size(28, 24)
        Me.N2.Text = "2"
        '
        'NP
        '
        Me.NP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.NP.Location = New System.Drawing.Point(67, 81)
        Me.NP.Size = New System.Drawing.Size(28, 24)
        Me.NP.Text = "."
        '
        'N3
        '
        Me.N3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N3.Location = New System.Drawing.Point(67, 57)
        Me.N3.Size = New System.Drawing.Size(28, 24)
        Me.N3.Text = "3"
        '
        'N4
        '
        Me.N4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N4.Location = New System.Drawing.Point(11, 33)
        Me.N4.Size = New System.Drawing.Size(28, 24)
        Me.N4.Text = "4"
        '
        'N6
        '
        Me.N6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N6.Location = New System.Drawing.Point(67, 33)
        Me.N6.Size = New System.Drawing.Size(28, 24)
        Me.N6.Text = "6"
        '
        'N5
        '
        Me.N5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N5.Location = New System.Drawing.Point(39, 33)
        Me.N5.Size = New System.Drawing.Size(28, 24)
        Me.N5.Text = "5"
        '
        'N8
        '
        Me.N8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N8.Location = New System.Drawing.Point(39, 9)
        Me.N8.Size = New System.Drawing.Size(28, 24)
        Me.N8.Text = "8"
        '
        'N9
        '
        Me.N9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N9.Location = New System.Drawing.Point(67, 9)
        Me.N9.Size = New System.Drawing.Size(28, 24)
        Me.N9.Text = "9"
        '
        'N7
        '
        Me.N7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N7.Location = New System.Drawing.Point(11, 9)
        Me.N7.Size = New System.Drawing.Size(28, 24)
        Me.N7.Text = "7"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox3.Size = New System.Drawing.Size(104, 130)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.AllMTLab)
        Me.Panel2.Controls.Add(Me.MallLab)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.MontitLab)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.MpyLab)
        Me.Panel2.Controls.Add(Me.PayPMLab)
        Me.Panel2.Controls.Add(Me.TotalLab)
        Me.Panel2.Controls.Add(Me.FinishDateLab)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.SalaryLab)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Location = New System.Drawing.Point(-2, 149)
        Me.Panel2.Size = New System.Drawing.Size(244, 116)
        '
        'AllMTLab
        '
        Me.AllMTLab.Location = New System.Drawing.Point(6, 24)
        Me.AllMTLab.Size = New System.Drawing.Size(130, 16)
        Me.AllMTLab.Text = "Interest in ( 10 ) years:"
        '
        'MallLab
        '
        Me.MallLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MallLab.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MallLab.Location = New System.Drawing.Point(137, 24)
        Me.MallLab.Size = New System.Drawing.Size(78, 16)
        Me.MallLab.Text = "2007779"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Label8.Location = New System.Drawing.Point(6, 8)
        Me.Label8.Size = New System.Drawing.Size(130, 16)
        Me.Label8.Text = "Yearly Interest:"
        '
        'MontitLab
        '
        Me.MontitLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular)
        Me.MontitLab.Location = New System.Drawing.Point(6, 40)
        Me.MontitLab.Size = New System.Drawing.Size(130, 16)
        Me.MontitLab.Text = "M.Installment in(123)months:"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label11.Location = New System.Drawing.Point(6, 56)
        Me.Label11.Size = New System.Drawing.Size(130, 16)
        Me.Label11.Text = "Total deserved :"
        '
        'MpyLab
        '
        Me.MpyLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MpyLab.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.MpyLab.Location = New System.Drawing.Point(137, 8)
        Me.MpyLab.Size = New System.Drawing.Size(78, 16)
        Me.MpyLab.Text = "200987"
        '
        'PayPMLab
        '
        Me.PayPMLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.PayPMLab.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PayPMLab.Location = New System.Drawing.Point(137, 40)
        Me.PayPMLab.Size = New System.Drawing.Size(78, 16)
        Me.PayPMLab.Text = "200000002"
        '
        'TotalLab
        '
        Me.TotalLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TotalLab.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TotalLab.Location = New System.Drawing.Point(137, 56)
        Me.TotalLab.Size = New System.Drawing.Size(78, 16)
        Me.TotalLab.Text = "120000"
        '
        'FinishDateLab
        '
        Me.FinishDateLab.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FinishDateLab.Location = New System.Drawing.Point(137, 73)
        Me.FinishDateLab.Size = New System.Drawing.Size(91, 16)
        Me.FinishDateLab.Text = "12/12/2006"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Location = New System.Drawing.Point(6, 73)
        Me.Label3.Size = New System.Drawing.Size(130, 16)
        Me.Label3.Text = "Loans Finish Date:"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label13.Location = New System.Drawing.Point(217, 8)
        Me.Label13.Size = New System.Drawing.Size(22, 16)
        Me.Label13.Text = "SR"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label14.Location = New System.Drawing.Point(217, 24)
        Me.Label14.Size = New System.Drawing.Size(22, 16)
        Me.Label14.Text = "SR"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label15.Location = New System.Drawing.Point(217, 40)
        Me.Label15.Size = New System.Drawing.Size(22, 16)
        Me.Label15.Text = "SR"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label16.Location = New System.Drawing.Point(217, 56)
        Me.Label16.Size = New System.Drawing.Size(22, 16)
        Me.Label16.Text = "SR"
        '
        'SalaryLab
        '
        Me.SalaryLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SalaryLab.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SalaryLab.Location = New System.Drawing.Point(137, 89)
        Me.SalaryLab.Size = New System.Drawing.Size(78, 16)
        Me.SalaryLab.Text = "120000"
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label21.Location = New System.Drawing.Point(6, 90)
        Me.Label21.Size = New System.Drawing.Size(130, 16)
        Me.Label21.Text = "Salary remainder:"
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label22.Location = New System.Drawing.Point(218, 90)
        Me.Label22.Size = New System.Drawing.Size(22, 16)
        Me.Label22.Text = "SR"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.Panel4.Controls.Add(Me.TTBLab)
        Me.Panel4.Location = New System.Drawing.Point(-2, 265)
        Me.Panel4.Size = New System.Drawing.Size(244, 26)
        '
        'TTBLab
        '
        Me.TTBLab.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TTBLab.Location = New System.Drawing.Point(120, 8)
        Me.TTBLab.Size = New System.Drawing.Size(118, 16)
        Me.TTBLab.Text = "Show Tool Tip Box"
        Me.TTBLab.Visible = False
        '
        'frmEnglish
        '
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.ClientSize = New System.Drawing.Size(240, 318)
        Me.ControlBox = False
        Me.Controls.Add(Me.ClaculatePic)
        Me.Controls.Add(Me.AboutPic)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.ClaculatePic2)
        Me.Controls.Add(Me.ClaculatePic1)
        Me.Controls.Add(Me.ClaculetorPic1)
        Me.Controls.Add(Me.AboutPic1)
        Me.Controls.Add(Me.ClaculetorPic2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ClaculetorPic)
        Me.Controls.Add(Me.KBPic)
        Me.Controls.Add(Me.LangPic)
        Me.Controls.Add(Me.AboutPic2)
        Me.Controls.Add(Me.UpPic)
        Me.Controls.Add(Me.ClosePic)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.DnPic)
        Me.Controls.Add(Me.ClosePic2)
        Me.Controls.Add(Me.ClosePic1)
        Me.Controls.Add(Me.LangPic1)
        Me.Controls.Add(Me.LangPic2)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

    End Sub

End Class
End Namespace
