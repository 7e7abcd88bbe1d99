Imports WELNONO
Namespace Global.Loans
Partial Class frmarabic
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents TotalLab As System.Windows.Forms.Label
    Friend WithEvents PayPMLab As System.Windows.Forms.Label
    Friend WithEvents MallLab As System.Windows.Forms.Label
    Friend WithEvents MpyLab As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents PerTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents MounTxt As System.Windows.Forms.TextBox
    Public WithEvents DurTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FinishDateLab As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SYTxt As System.Windows.Forms.TextBox
    Public WithEvents SMoTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CurrntLab As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TimeLab As System.Windows.Forms.Label
    Friend WithEvents AllMTLab As System.Windows.Forms.Label
    Friend WithEvents MontitLab As System.Windows.Forms.Label
    Public WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents DurMTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents KBPic As System.Windows.Forms.PictureBox
    Friend WithEvents ClosePic As System.Windows.Forms.PictureBox
    Friend WithEvents AboutPic As System.Windows.Forms.PictureBox
    Friend WithEvents ClaculatePic As System.Windows.Forms.PictureBox
    Friend WithEvents ClaculetorPic As System.Windows.Forms.PictureBox
    Friend WithEvents LangPic As System.Windows.Forms.PictureBox
    Friend WithEvents DnPic As System.Windows.Forms.PictureBox
    Friend WithEvents UpPic As System.Windows.Forms.PictureBox
    Public WithEvents SDTxt As System.Windows.Forms.TextBox
    Friend WithEvents LangPic1 As System.Windows.Forms.PictureBox
    Friend WithEvents LangPic2 As System.Windows.Forms.PictureBox
    Friend WithEvents AboutPic2 As System.Windows.Forms.PictureBox
    Friend WithEvents ClaculatePic1 As System.Windows.Forms.PictureBox
    Friend WithEvents ClaculatePic2 As System.Windows.Forms.PictureBox
    Friend WithEvents ClaculetorPic1 As System.Windows.Forms.PictureBox
    Friend WithEvents ClaculetorPic2 As System.Windows.Forms.PictureBox
    Friend WithEvents AboutPic1 As System.Windows.Forms.PictureBox
    Friend WithEvents ClosePic1 As System.Windows.Forms.PictureBox
    Friend WithEvents ClosePic2 As System.Windows.Forms.PictureBox
    Friend WithEvents TTBLab As System.Windows.Forms.Label
    Friend WithEvents N0 As System.Windows.Forms.Button
    Friend WithEvents N1 As System.Windows.Forms.Button
    Friend WithEvents N2 As System.Windows.Forms.Button
    Friend WithEvents NP As System.Windows.Forms.Button
    Friend WithEvents N3 As System.Windows.Forms.Button
    Friend WithEvents N4 As System.Windows.Forms.Button
    Friend WithEvents N6 As System.Windows.Forms.Button
    Friend WithEvents N5 As System.Windows.Forms.Button
    Friend WithEvents N9 As System.Windows.Forms.Button
    Friend WithEvents N7 As System.Windows.Forms.Button
    Friend WithEvents N8 As System.Windows.Forms.Button
    Public WithEvents SalaryTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents SalaryLab As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents BackImg As System.Windows.Forms.PictureBox
    Friend WithEvents ClearAllImg As System.Windows.Forms.PictureBox
    Friend WithEvents ClearThsImg As System.Windows.Forms.PictureBox
    Friend WithEvents BackImg0 As System.Windows.Forms.PictureBox
    Friend WithEvents BackImg1 As System.Windows.Forms.PictureBox
    Friend WithEvents ClearThsImg0 As System.Windows.Forms.PictureBox
    Friend WithEvents ClearThsImg1 As System.Windows.Forms.PictureBox
    Friend WithEvents ClearAllImg0 As System.Windows.Forms.PictureBox
    Friend WithEvents ClearAllImg1 As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmarabic))
        Me.TotalLab = New System.Windows.Forms.Label
        Me.PayPMLab = New System.Windows.Forms.Label
        Me.MallLab = New System.Windows.Forms.Label
        Me.MpyLab = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.MontitLab = New System.Windows.Forms.Label
        Me.AllMTLab = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.PerTxt = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.MounTxt = New System.Windows.Forms.TextBox
        Me.DurTxt = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.FinishDateLab = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.SYTxt = New System.Windows.Forms.TextBox
        Me.SMoTxt = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CurrntLab = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.TimeLab = New System.Windows.Forms.Label
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.DurMTxt = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SalaryTxt = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.SDTxt = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.SalaryLab = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.TTBLab = New System.Windows.Forms.Label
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
        Me.Timer2 = New System.Windows.Forms.Timer
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.KBPic = New System.Windows.Forms.PictureBox
        Me.ClosePic = New System.Windows.Forms.PictureBox
        Me.AboutPic = New System.Windows.Forms.PictureBox
        Me.ClaculatePic = New System.Windows.Forms.PictureBox
        Me.ClaculetorPic = New System.Windows.Forms.PictureBox
        Me.LangPic = New System.Windows.Forms.PictureBox
        Me.DnPic = New System.Windows.Forms.PictureBox
        Me.UpPic = New System.Windows.Forms.PictureBox
        Me.LangPic1 = New System.Windows.Forms.PictureBox
        Me.LangPic2 = New System.Windows.Forms.PictureBox
        Me.ClaculatePic1 = New System.Windows.Forms.PictureBox
        Me.ClaculatePic2 = New System.Windows.Forms.PictureBox
        Me.ClaculetorPic1 = New System.Windows.Forms.PictureBox
        Me.ClaculetorPic2 = New System.Windows.Forms.PictureBox
        Me.AboutPic1 = New System.Windows.Forms.PictureBox
        Me.AboutPic2 = New System.Windows.Forms.PictureBox
        Me.ClosePic1 = New System.Windows.Forms.PictureBox
        Me.ClosePic2 = New System.Windows.Forms.PictureBox
        Me.TotalLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TotalLab.ForeColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(0, Byte), CType(0, Byte))
        Me.TotalLab.Location = New System.Drawing.Point(34, 56)
        Me.TotalLab.Size = New System.Drawing.Size(78, 16)
        Me.TotalLab.Text = "120000"
        Me.TotalLab.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.PayPMLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.PayPMLab.ForeColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(0, Byte), CType(0, Byte))
        Me.PayPMLab.Location = New System.Drawing.Point(34, 40)
        Me.PayPMLab.Size = New System.Drawing.Size(78, 16)
        Me.PayPMLab.Text = "200000002"
        Me.PayPMLab.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.MallLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MallLab.ForeColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(0, Byte), CType(0, Byte))
        Me.MallLab.Location = New System.Drawing.Point(34, 24)
        Me.MallLab.Size = New System.Drawing.Size(78, 16)
        Me.MallLab.Text = "2007779"
        Me.MallLab.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.MpyLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MpyLab.ForeColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(0, Byte), CType(0, Byte))
        Me.MpyLab.Location = New System.Drawing.Point(34, 8)
        Me.MpyLab.Size = New System.Drawing.Size(78, 16)
        Me.MpyLab.Text = "200987"
        Me.MpyLab.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label11.Location = New System.Drawing.Point(112, 56)
        Me.Label11.Size = New System.Drawing.Size(124, 16)
        Me.Label11.Text = "اجمالي المبلغ المستحق:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.MontitLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.MontitLab.Location = New System.Drawing.Point(112, 40)
        Me.MontitLab.Size = New System.Drawing.Size(124, 16)
        Me.MontitLab.Text = "القسط الشهري في(123)شهر:"
        Me.MontitLab.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.AllMTLab.Location = New System.Drawing.Point(112, 24)
        Me.AllMTLab.Size = New System.Drawing.Size(124, 16)
        Me.AllMTLab.Text = "العمولة في(10)سنة:"
        Me.AllMTLab.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Label8.Location = New System.Drawing.Point(112, 8)
        Me.Label8.Size = New System.Drawing.Size(124, 16)
        Me.Label8.Text = "العمولة في السنة:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label7.Location = New System.Drawing.Point(154, 24)
        Me.Label7.Size = New System.Drawing.Size(76, 16)
        Me.Label7.Text = "العمولة:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.PerTxt.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(192, Byte))
        Me.PerTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PerTxt.ForeColor = System.Drawing.Color.Maroon
        Me.PerTxt.Location = New System.Drawing.Point(108, 22)
        Me.PerTxt.Multiline = True
        Me.PerTxt.Size = New System.Drawing.Size(44, 18)
        Me.PerTxt.Text = "0.056"
        Me.PerTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label6.Location = New System.Drawing.Point(154, 5)
        Me.Label6.Size = New System.Drawing.Size(78, 16)
        Me.Label6.Text = "مبلغ القرض:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label5.Location = New System.Drawing.Point(154, 42)
        Me.Label5.Size = New System.Drawing.Size(78, 16)
        Me.Label5.Text = "مدة القرض:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.MounTxt.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(192, Byte))
        Me.MounTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MounTxt.ForeColor = System.Drawing.Color.Maroon
        Me.MounTxt.Location = New System.Drawing.Point(74, 4)
        Me.MounTxt.Multiline = True
        Me.MounTxt.Size = New System.Drawing.Size(78, 18)
        Me.MounTxt.Text = "120000"
        Me.MounTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.DurTxt.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(192, Byte))
        Me.DurTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.DurTxt.ForeColor = System.Drawing.Color.Maroon
        Me.DurTxt.Location = New System.Drawing.Point(120, 40)
        Me.DurTxt.Multiline = True
        Me.DurTxt.Size = New System.Drawing.Size(32, 18)
        Me.DurTxt.Text = "5"
        Me.DurTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Location = New System.Drawing.Point(112, 73)
        Me.Label3.Size = New System.Drawing.Size(124, 16)
        Me.Label3.Text = "تاريخ نهاية القرض:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.FinishDateLab.ForeColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(0, Byte), CType(0, Byte))
        Me.FinishDateLab.Location = New System.Drawing.Point(14, 73)
        Me.FinishDateLab.Size = New System.Drawing.Size(98, 16)
        Me.FinishDateLab.Text = "12/12/2006"
        Me.FinishDateLab.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.Location = New System.Drawing.Point(154, 59)
        Me.Label2.Size = New System.Drawing.Size(78, 16)
        Me.Label2.Text = "تاريخ القرض:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.SYTxt.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(192, Byte))
        Me.SYTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SYTxt.ForeColor = System.Drawing.Color.Maroon
        Me.SYTxt.Location = New System.Drawing.Point(38, 59)
        Me.SYTxt.Multiline = True
        Me.SYTxt.Size = New System.Drawing.Size(44, 18)
        Me.SYTxt.Text = "2003"
        Me.SYTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SMoTxt.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(192, Byte))
        Me.SMoTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SMoTxt.ForeColor = System.Drawing.Color.Maroon
        Me.SMoTxt.Location = New System.Drawing.Point(84, 59)
        Me.SMoTxt.Multiline = True
        Me.SMoTxt.Size = New System.Drawing.Size(34, 18)
        Me.SMoTxt.Text = "12"
        Me.SMoTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(183, 3)
        Me.Label1.Size = New System.Drawing.Size(54, 16)
        Me.Label1.Text = "تاريخ اليوم:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.CurrntLab.ForeColor = System.Drawing.Color.White
        Me.CurrntLab.Location = New System.Drawing.Point(108, 4)
        Me.CurrntLab.Size = New System.Drawing.Size(76, 16)
        Me.CurrntLab.Text = "30/12/2005"
        Me.CurrntLab.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Timer1.Enabled = True
        Me.TimeLab.ForeColor = System.Drawing.Color.White
        Me.TimeLab.Location = New System.Drawing.Point(4, 4)
        Me.TimeLab.Size = New System.Drawing.Size(56, 16)
        Me.TimeLab.Text = "66:66:66"
        Me.TimeLab.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.DurMTxt.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(192, Byte))
        Me.DurMTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.DurMTxt.ForeColor = System.Drawing.Color.Maroon
        Me.DurMTxt.Location = New System.Drawing.Point(38, 40)
        Me.DurMTxt.Multiline = True
        Me.DurMTxt.Size = New System.Drawing.Size(44, 18)
        Me.DurMTxt.Text = "60"
        Me.DurMTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label9.Location = New System.Drawing.Point(10, 42)
        Me.Label9.Size = New System.Drawing.Size(28, 16)
        Me.Label9.Text = "شهر"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label10.Location = New System.Drawing.Point(84, 42)
        Me.Label10.Size = New System.Drawing.Size(36, 16)
        Me.Label10.Text = "سنوات"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(189, Byte), CType(175, Byte), CType(172, Byte))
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
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.SMoTxt)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.SDTxt)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Location = New System.Drawing.Point(-2, 52)
        Me.Panel1.Size = New System.Drawing.Size(244, 98)
        Me.SalaryTxt.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(192, Byte))
        Me.SalaryTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SalaryTxt.ForeColor = System.Drawing.Color.Maroon
        Me.SalaryTxt.Location = New System.Drawing.Point(84, 77)
        Me.SalaryTxt.Multiline = True
        Me.SalaryTxt.Size = New System.Drawing.Size(68, 18)
        Me.SalaryTxt.Text = "6400"
        Me.SalaryTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label17.Location = New System.Drawing.Point(153, 78)
        Me.Label17.Size = New System.Drawing.Size(78, 16)
        Me.Label17.Text = "الراتب:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label12.Location = New System.Drawing.Point(40, 6)
        Me.Label12.Size = New System.Drawing.Size(34, 16)
        Me.Label12.Text = "ريال"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.SDTxt.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(192, Byte))
        Me.SDTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SDTxt.ForeColor = System.Drawing.Color.Maroon
        Me.SDTxt.Location = New System.Drawing.Point(120, 59)
        Me.SDTxt.Multiline = True
        Me.SDTxt.Size = New System.Drawing.Size(32, 18)
        Me.SDTxt.Text = "12"
        Me.SDTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label18.Location = New System.Drawing.Point(9, 60)
        Me.Label18.Size = New System.Drawing.Size(28, 16)
        Me.Label18.Text = "م"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label19.Location = New System.Drawing.Point(49, 78)
        Me.Label19.Size = New System.Drawing.Size(34, 16)
        Me.Label19.Text = "ريال"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(205, Byte), CType(194, Byte), CType(192, Byte))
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
        Me.Panel2.Location = New System.Drawing.Point(-2, 150)
        Me.Panel2.Size = New System.Drawing.Size(244, 116)
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label13.Location = New System.Drawing.Point(4, 8)
        Me.Label13.Size = New System.Drawing.Size(30, 16)
        Me.Label13.Text = "ريال"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label14.Location = New System.Drawing.Point(4, 24)
        Me.Label14.Size = New System.Drawing.Size(30, 16)
        Me.Label14.Text = "ريال"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label15.Location = New System.Drawing.Point(3, 40)
        Me.Label15.Size = New System.Drawing.Size(30, 16)
        Me.Label15.Text = "ريال"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label16.Location = New System.Drawing.Point(3, 56)
        Me.Label16.Size = New System.Drawing.Size(30, 16)
        Me.Label16.Text = "ريال"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.SalaryLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SalaryLab.ForeColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(0, Byte), CType(0, Byte))
        Me.SalaryLab.Location = New System.Drawing.Point(34, 89)
        Me.SalaryLab.Size = New System.Drawing.Size(78, 16)
        Me.SalaryLab.Text = "120000"
        Me.SalaryLab.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label21.Location = New System.Drawing.Point(112, 89)
        Me.Label21.Size = New System.Drawing.Size(124, 16)
        Me.Label21.Text = "صافي الراتب بعد القسط:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label22.Location = New System.Drawing.Point(4, 89)
        Me.Label22.Size = New System.Drawing.Size(30, 16)
        Me.Label22.Text = "ريال"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(156, Byte), CType(135, Byte), CType(131, Byte))
        Me.Panel3.Controls.Add(Me.TimeLab)
        Me.Panel3.Controls.Add(Me.CurrntLab)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Location = New System.Drawing.Point(0, 28)
        Me.Panel3.Size = New System.Drawing.Size(240, 24)
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.Location = New System.Drawing.Point(60, 4)
        Me.Label4.Size = New System.Drawing.Size(40, 16)
        Me.Label4.Text = "الساعة:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(205, Byte), CType(195, Byte), CType(191, Byte))
        Me.Panel4.Controls.Add(Me.TTBLab)
        Me.Panel4.Location = New System.Drawing.Point(-2, 266)
        Me.Panel4.Size = New System.Drawing.Size(244, 26)
        Me.TTBLab.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(192, Byte))
        Me.TTBLab.Location = New System.Drawing.Point(4, 8)
        Me.TTBLab.Size = New System.Drawing.Size(118, 16)
        Me.TTBLab.Text = "إظهار لوحة الأرقام"
        Me.TTBLab.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TTBLab.Visible = False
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
        Me.Panel5.Location = New System.Drawing.Point(134, 160)
        Me.Panel5.Size = New System.Drawing.Size(106, 132)
        Me.BackImg.Image = CType(resources.GetObject("BackImg.Image"), System.Drawing.Image)
        Me.BackImg.Location = New System.Drawing.Point(71, 105)
        Me.BackImg.Size = New System.Drawing.Size(24, 22)
        Me.BackImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ClearThsImg.Image = CType(resources.GetObject("ClearThsImg.Image"), System.Drawing.Image)
        Me.ClearThsImg.Location = New System.Drawing.Point(41, 105)
        Me.ClearThsImg.Size = New System.Drawing.Size(24, 22)
        Me.ClearThsImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ClearAllImg.Image = CType(resources.GetObject("ClearAllImg.Image"), System.Drawing.Image)
        Me.ClearAllImg.Location = New System.Drawing.Point(11, 105)
        Me.ClearAllImg.Size = New System.Drawing.Size(24, 22)
        Me.ClearAllImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ClearAllImg1.Image = CType(resources.GetObject("ClearAllImg1.Image"), System.Drawing.Image)
        Me.ClearAllImg1.Location = New System.Drawing.Point(14, 116)
        Me.ClearAllImg1.Size = New System.Drawing.Size(10, 10)
        Me.ClearAllImg1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ClearAllImg1.Visible = False
        Me.ClearAllImg0.Image = CType(resources.GetObject("ClearAllImg0.Image"), System.Drawing.Image)
        Me.ClearAllImg0.Location = New System.Drawing.Point(16, 108)
        Me.ClearAllImg0.Size = New System.Drawing.Size(18, 16)
        Me.ClearAllImg0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ClearAllImg0.Visible = False
        Me.ClearThsImg1.Image = CType(resources.GetObject("ClearThsImg1.Image"), System.Drawing.Image)
        Me.ClearThsImg1.Location = New System.Drawing.Point(46, 108)
        Me.ClearThsImg1.Size = New System.Drawing.Size(14, 18)
        Me.ClearThsImg1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ClearThsImg1.Visible = False
        Me.ClearThsImg0.Image = CType(resources.GetObject("ClearThsImg0.Image"), System.Drawing.Image)
        Me.ClearThsImg0.Location = New System.Drawing.Point(44, 110)
        Me.ClearThsImg0.Size = New System.Drawing.Size(14, 14)
        Me.ClearThsImg0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ClearThsImg0.Visible = False
        Me.BackImg1.Image = CType(resources.GetObject("BackImg1.Image"), System.Drawing.Image)
        Me.BackImg1.Location = New System.Drawing.Point(78, 112)
        Me.BackImg1.Size = New System.Drawing.Size(14, 12)
        Me.BackImg1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.BackImg1.Visible = False
        Me.BackImg0.Image = CType(resources.GetObject("BackImg0.Image"), System.Drawing.Image)
        Me.BackImg0.Location = New System.Drawing.Point(76, 114)
        Me.BackImg0.Size = New System.Drawing.Size(12, 10)
        Me.BackImg0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.BackImg0.Visible = False
        Me.N0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N0.Location = New System.Drawing.Point(11, 81)
        Me.N0.Size = New System.Drawing.Size(56, 24)
        Me.N0.Text = "0"
        Me.N1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N1.Location = New System.Drawing.Point(11, 57)
        Me.N1.Size = New System.Drawing.Size(28, 24)
        Me.N1.Text = "1"
        Me.N2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N2.Location = New System.Drawing.Point(39, 57)
        Me.N2.Size = New System.Drawing.Size(28, 24)
        Me.N2.Text = "2"
        Me.NP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.NP.Location = New System.Drawing.Point(67, 81)
        Me.NP.Size = New System.Drawing.Size(28, 24)
        Me.NP.Text = "."
        Me.N3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N3.Location = New System.Drawing.Point(67, 57)
        Me.N3.Size = New System.Drawing.Size(28, 24)
        Me.N3.Text = "3"
        Me.N4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N4.Location = New System.Drawing.Point(11, 33)
        Me.N4.Size = New System.Drawing.Size(28, 24)
        Me.N4.Text = "4"
        Me.N6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N6.Location = New System.Drawing.Point(67, 33)
        Me.N6.Size = New System.Drawing.Size(28, 24)
        Me.N6.Text = "6"
        Me.N5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N5.Location = New System.Drawing.Point(39, 33)
        Me.N5.Size = New System.Drawing.Size(28, 24)
        Me.N5.Text = "5"
        Me.N8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N8.Location = New System.Drawing.Point(39, 9)
        Me.N8.Size = New System.Drawing.Size(28, 24)
        Me.N8.Text = "8"
        Me.N9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N9.Location = New System.Drawing.Point(67, 9)
        Me.N9.Size = New System.Drawing.Size(28, 24)
        Me.N9.Text = "9"
        Me.N7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.N7.Location = New System.Drawing.Point(11, 9)
        Me.N7.Size = New System.Drawing.Size(28, 24)
        Me.N7.Text = "7"
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox3.Size = New System.Drawing.Size(104, 130)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Timer2.Enabled = True
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 292)
        Me.PictureBox1.Size = New System.Drawing.Size(240, 28)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(0, 1)
        Me.PictureBox2.Size = New System.Drawing.Size(240, 28)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Panel6.BackColor = System.Drawing.Color.Transparent
        Me.Panel6.Controls.Add(Me.PictureBox2)
        Me.Panel6.Location = New System.Drawing.Point(0, -1)
        Me.Panel6.Size = New System.Drawing.Size(242, 29)
        Me.KBPic.Image = CType(resources.GetObject("KBPic.Image"), System.Drawing.Image)
        Me.KBPic.Location = New System.Drawing.Point(206, 293)
        Me.KBPic.Size = New System.Drawing.Size(30, 26)
        Me.ClosePic.Image = CType(resources.GetObject("ClosePic.Image"), System.Drawing.Image)
        Me.ClosePic.Location = New System.Drawing.Point(4, 292)
        Me.ClosePic.Size = New System.Drawing.Size(30, 26)
        Me.AboutPic.Image = CType(resources.GetObject("AboutPic.Image"), System.Drawing.Image)
        Me.AboutPic.Location = New System.Drawing.Point(38, 292)
        Me.AboutPic.Size = New System.Drawing.Size(30, 26)
        Me.ClaculatePic.Image = CType(resources.GetObject("ClaculatePic.Image"), System.Drawing.Image)
        Me.ClaculatePic.Location = New System.Drawing.Point(122, 293)
        Me.ClaculatePic.Size = New System.Drawing.Size(30, 26)
        Me.ClaculetorPic.Image = CType(resources.GetObject("ClaculetorPic.Image"), System.Drawing.Image)
        Me.ClaculetorPic.Location = New System.Drawing.Point(88, 292)
        Me.ClaculetorPic.Size = New System.Drawing.Size(30, 26)
        Me.LangPic.Image = CType(resources.GetObject("LangPic.Image"), System.Drawing.Image)
        Me.LangPic.Location = New System.Drawing.Point(172, 292)
        Me.LangPic.Size = New System.Drawing.Size(30, 26)
        Me.DnPic.Image = CType(resources.GetObject("DnPic.Image"), System.Drawing.Image)
        Me.DnPic.Location = New System.Drawing.Point(206, 304)
        Me.DnPic.Size = New System.Drawing.Size(30, 26)
        Me.DnPic.Visible = False
        Me.UpPic.Image = CType(resources.GetObject("UpPic.Image"), System.Drawing.Image)
        Me.UpPic.Location = New System.Drawing.Point(206, 300)
        Me.UpPic.Size = New System.Drawing.Size(30, 26)
        Me.UpPic.Visible = False
        Me.LangPic1.Image = CType(resources.GetObject("LangPic1.Image"), System.Drawing.Image)
        Me.LangPic1.Location = New System.Drawing.Point(172, 300)
        Me.LangPic1.Size = New System.Drawing.Size(30, 26)
        Me.LangPic1.Visible = False
        Me.LangPic2.Image = CType(resources.GetObject("LangPic2.Image"), System.Drawing.Image)
        Me.LangPic2.Location = New System.Drawing.Point(172, 294)
        Me.LangPic2.Size = New System.Drawing.Size(30, 26)
        Me.LangPic2.Visible = False
        Me.ClaculatePic1.Image = CType(resources.GetObject("ClaculatePic1.Image"), System.Drawing.Image)
        Me.ClaculatePic1.Location = New System.Drawing.Point(124, 296)
        Me.ClaculatePic1.Size = New System.Drawing.Size(30, 20)
        Me.ClaculatePic1.Visible = False
        Me.ClaculatePic2.Image = CType(resources.GetObject("ClaculatePic2.Image"), System.Drawing.Image)
        Me.ClaculatePic2.Location = New System.Drawing.Point(124, 294)
        Me.ClaculatePic2.Size = New System.Drawing.Size(30, 22)
        Me.ClaculatePic2.Visible = False
        Me.ClaculetorPic1.Image = CType(resources.GetObject("ClaculetorPic1.Image"), System.Drawing.Image)
        Me.ClaculetorPic1.Location = New System.Drawing.Point(90, 298)
        Me.ClaculetorPic1.Size = New System.Drawing.Size(30, 26)
        Me.ClaculetorPic1.Visible = False
        Me.ClaculetorPic2.Image = CType(resources.GetObject("ClaculetorPic2.Image"), System.Drawing.Image)
        Me.ClaculetorPic2.Location = New System.Drawing.Point(88, 298)
        Me.ClaculetorPic2.Size = New System.Drawing.Size(30, 26)
        Me.ClaculetorPic2.Visible = False
        Me.AboutPic1.Image = CType(resources.GetObject("AboutPic1.Image"), System.Drawing.Image)
        Me.AboutPic1.Location = New System.Drawing.Point(42, 294)
        Me.AboutPic1.Size = New System.Drawing.Size(30, 26)
        Me.AboutPic1.Visible = False
        Me.AboutPic2.Image = CType(resources.GetObject("AboutPic2.Image"), System.Drawing.Image)
        Me.AboutPic2.Location = New System.Drawing.Point(38, 298)
        Me.AboutPic2.Size = New System.Drawing.Size(30, 26)
        Me.AboutPic2.Visible = False
        Me.ClosePic1.Image = CType(resources.GetObject("ClosePic1.Image"), System.Drawing.Image)
        Me.ClosePic1.Location = New System.Drawing.Point(4, 298)
        Me.ClosePic1.Size = New System.Drawing.Size(30, 26)
        Me.ClosePic1.Visible = False
        Me.ClosePic2.Image = CType(resources.GetObject("ClosePic2.Image"), System.Drawing.Image)
        Me.ClosePic2.Location = New System.Drawing.Point(4, 300)
        Me.ClosePic2.Size = New System.Drawing.Size(30, 26)
        Me.ClosePic2.Visible = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.ClaculetorPic)
        Me.Controls.Add(Me.KBPic)
        Me.Controls.Add(Me.LangPic)
        Me.Controls.Add(Me.ClaculatePic)
        Me.Controls.Add(Me.AboutPic)
        Me.Controls.Add(Me.ClosePic)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LangPic2)
        Me.Controls.Add(Me.LangPic1)
        Me.Controls.Add(Me.ClaculatePic2)
        Me.Controls.Add(Me.ClaculatePic1)
        Me.Controls.Add(Me.ClaculetorPic2)
        Me.Controls.Add(Me.ClaculetorPic1)
        Me.Controls.Add(Me.AboutPic1)
        Me.Controls.Add(Me.AboutPic2)
        Me.Controls.Add(Me.ClosePic1)
        Me.Controls.Add(Me.ClosePic2)
        Me.Controls.Add(Me.UpPic)
        Me.Controls.Add(Me.DnPic)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    End Sub
End Class
End Namespace
