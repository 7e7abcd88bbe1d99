Imports WELNONO
Namespace Global.Loans
Partial Class FrmCal
    Inherits System.Windows.Forms.Form

    '    Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    '    NOTE: The following procedure is required by the Windows Form Designer
    '    It can be modified using the Windows Form Designer.  
    '    Do not modify it using the code editor.
    Friend WithEvents Butper As System.Windows.Forms.Button
    Friend WithEvents Butmod As System.Windows.Forms.Button
    Friend WithEvents But0 As System.Windows.Forms.Button
    Friend WithEvents But9 As System.Windows.Forms.Button
    Friend WithEvents Butdvide As System.Windows.Forms.Button
    Friend WithEvents Butprod As System.Windows.Forms.Button
    Friend WithEvents Butmin As System.Windows.Forms.Button
    Friend WithEvents Butpls As System.Windows.Forms.Button
    Friend WithEvents But5 As System.Windows.Forms.Button
    Friend WithEvents But6 As System.Windows.Forms.Button
    Friend WithEvents But7 As System.Windows.Forms.Button
    Friend WithEvents But8 As System.Windows.Forms.Button
    Friend WithEvents Btn1 As System.Windows.Forms.Button
    Friend WithEvents But2 As System.Windows.Forms.Button
    Friend WithEvents But3 As System.Windows.Forms.Button
    Friend WithEvents But4 As System.Windows.Forms.Button
    Friend WithEvents TxtRslt As System.Windows.Forms.TextBox
    Friend WithEvents Buteql As System.Windows.Forms.Button
    Friend WithEvents Butc As System.Windows.Forms.Button
    Friend WithEvents Butm As System.Windows.Forms.Button
    Friend WithEvents Butsqr As System.Windows.Forms.Button
    Friend WithEvents Butsq As System.Windows.Forms.Button
    Friend WithEvents Butsin As System.Windows.Forms.Button
    Friend WithEvents Butlen As System.Windows.Forms.Button
    Friend WithEvents Butlog As System.Windows.Forms.Button
    Friend WithEvents Butcos As System.Windows.Forms.Button
    Friend WithEvents Buttan As System.Windows.Forms.Button
    Friend WithEvents Butexp As System.Windows.Forms.Button
    Friend WithEvents No1Lab As System.Windows.Forms.Label
    Friend WithEvents No2Lab As System.Windows.Forms.Label
    Friend WithEvents OpLab As System.Windows.Forms.Label
    Friend WithEvents EqLab As System.Windows.Forms.Label
    Friend WithEvents ButPoint As System.Windows.Forms.Button
    Friend WithEvents Butminpls As System.Windows.Forms.Button
    Friend WithEvents Butfr As System.Windows.Forms.Button
    Friend WithEvents Butcm As System.Windows.Forms.Button
    Friend WithEvents But1x As System.Windows.Forms.Button
    Friend WithEvents OpNameLab As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents CloseImg As System.Windows.Forms.PictureBox
    Friend WithEvents CloseImg1 As System.Windows.Forms.PictureBox
    Friend WithEvents CloseImg2 As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmCal))
        Me.Butper = New System.Windows.Forms.Button
        Me.Butmod = New System.Windows.Forms.Button
        Me.But0 = New System.Windows.Forms.Button
        Me.But9 = New System.Windows.Forms.Button
        Me.Butdvide = New System.Windows.Forms.Button
        Me.Butprod = New System.Windows.Forms.Button
        Me.Butmin = New System.Windows.Forms.Button
        Me.Butpls = New System.Windows.Forms.Button
        Me.But5 = New System.Windows.Forms.Button
        Me.But6 = New System.Windows.Forms.Button
        Me.But7 = New System.Windows.Forms.Button
        Me.But8 = New System.Windows.Forms.Button
        Me.Btn1 = New System.Windows.Forms.Button
        Me.But2 = New System.Windows.Forms.Button
        Me.But3 = New System.Windows.Forms.Button
        Me.But4 = New System.Windows.Forms.Button
        Me.TxtRslt = New System.Windows.Forms.TextBox
        Me.Buteql = New System.Windows.Forms.Button
        Me.Butc = New System.Windows.Forms.Button
        Me.Butm = New System.Windows.Forms.Button
        Me.Butsqr = New System.Windows.Forms.Button
        Me.Butsq = New System.Windows.Forms.Button
        Me.Butsin = New System.Windows.Forms.Button
        Me.Butlen = New System.Windows.Forms.Button
        Me.Butlog = New System.Windows.Forms.Button
        Me.Butcos = New System.Windows.Forms.Button
        Me.Buttan = New System.Windows.Forms.Button
        Me.Butexp = New System.Windows.Forms.Button
        Me.No1Lab = New System.Windows.Forms.Label
        Me.No2Lab = New System.Windows.Forms.Label
        Me.EqLab = New System.Windows.Forms.Label
        Me.OpLab = New System.Windows.Forms.Label
        Me.ButPoint = New System.Windows.Forms.Button
        Me.Butminpls = New System.Windows.Forms.Button
        Me.Butfr = New System.Windows.Forms.Button
        Me.Butcm = New System.Windows.Forms.Button
        Me.But1x = New System.Windows.Forms.Button
        Me.OpNameLab = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.CloseImg = New System.Windows.Forms.PictureBox
        Me.CloseImg1 = New System.Windows.Forms.PictureBox
        Me.CloseImg2 = New System.Windows.Forms.PictureBox
        '
        'Butper
        '
        Me.Butper.Enabled = CType(resources.GetObject("Butper.Enabled"), Boolean)
        Me.Butper.Font = CType(resources.GetObject("Butper.Font"), System.Drawing.Font)
        Me.Butper.Location = CType(resources.GetObject("Butper.Location"), System.Drawing.Point)
        Me.Butper.Size = CType(resources.GetObject("Butper.Size"), System.Drawing.Size)
        Me.Butper.Text = resources.GetString("Butper.Text")
        Me.Butper.Visible = CType(resources.GetObject("Butper.Visible"), Boolean)
        '
        'Butmod
        '
        Me.Butmod.Enabled = CType(resources.GetObject("Butmod.Enabled"), Boolean)
        Me.Butmod.Font = CType(resources.GetObject("Butmod.Font"), System.Drawing.Font)
        Me.Butmod.Location = CType(resources.GetObject("Butmod.Location"), System.Drawing.Point)
        Me.Butmod.Size = CType(resources.GetObject("Butmod.Size"), System.Drawing.Size)
        Me.Butmod.Text = resources.GetString("Butmod.Text")
        Me.Butmod.Visible = CType(resources.GetObject("Butmod.Visible"), Boolean)
        '
        'But0
        '
        Me.But0.Enabled = CType(resources.GetObject("But0.Enabled"), Boolean)
        Me.But0.Font = CType(resources.GetObject("But0.Font"), System.Drawing.Font)
        Me.But0.Location = CType(resources.GetObject("But0.Location"), System.Drawing.Point)
        Me.But0.Size = CType(resources.GetObject("But0.Size"), System.Drawing.Size)
        Me.But0.Text = resources.GetString("But0.Text")
        Me.But0.Visible = CType(resources.GetObject("But0.Visible"), Boolean)
        '
        'But9
        '
        Me.But9.Enabled = CType(resources.GetObject("But9.Enabled"), Boolean)
        Me.But9.Font = CType(resources.GetObject("But9.Font"), System.Drawing.Font)
        Me.But9.Location = CType(resources.GetObject("But9.Location"), System.Drawing.Point)
        Me.But9.Size = CType(resources.GetObject("But9.Size"), System.Drawing.Size)
        Me.But9.Text = resources.GetString("But9.Text")
        Me.But9.Visible = CType(resources.GetObject("But9.Visible"), Boolean)
        '
        'Butdvide
        '
        Me.Butdvide.Enabled = CType(resources.GetObject("Butdvide.Enabled"), Boolean)
        Me.Butdvide.Font = CType(resources.GetObject("Butdvide.Font"), System.Drawing.Font)
        Me.Butdvide.Location = CType(resources.GetObject("Butdvide.Location"), System.Drawing.Point)
        Me.Butdvide.Size = CType(resources.GetObject("Butdvide.Size"), System.Drawing.Size)
        Me.Butdvide.Text = resources.GetString("Butdvide.Text")
        Me.Butdvide.Visible = CType(resources.GetObject("Butdvide.Visible"), Boolean)
        '
        'Butprod
        '
        Me.Butprod.Enabled = CType(resources.GetObject("Butprod.Enabled"), Boolean)
        Me.Butprod.Font = CType(resources.GetObject("Butprod.Font"), System.Drawing.Font)
        Me.Butprod.Location = CType(resources.GetObject("Butprod.Location"), System.Drawing.Point)
        Me.Butprod.Size = CType(resources.GetObject("Butprod.Size"), System.Drawing.Size)
        Me.Butprod.Text = resources.GetString("Butprod.Text")
        Me.Butprod.Visible = CType(resources.GetObject("Butprod.Visible"), Boolean)
        '
        'Butmin
        '
        Me.Butmin.Enabled = CType(resources.GetObject("Butmin.Enabled"), Boolean)
        Me.Butmin.Font = CType(resources.GetObject("Butmin.Font"), System.Drawing.Font)
        Me.Butmin.Location = CType(resources.GetObject("Butmin.Location"), System.Drawing.Point)
        Me.Butmin.Size = CType(resources.GetObject("Butmin.Size"), System.Drawing.Size)
        Me.Butmin.Text = resources.GetString("Butmin.Text")
        Me.Butmin.Visible = CType(resources.GetObject("Butmin.Visible"), Boolean)
        '
        'Butpls
        '
        Me.Butpls.Enabled = CType(resources.GetObject("Butpls.Enabled"), Boolean)
        Me.Butpls.Font = CType(resources.GetObject("Butpls.Font"), System.Drawing.Font)
        Me.Butpls.Location = CType(resources.GetObject("Butpls.Location"), System.Drawing.Point)
        Me.Butpls.Size = CType(resources.GetObject("Butpls.Size"), System.Drawing.Size)
        Me.Butpls.Text = resources.GetString("Butpls.Text")
        Me.Butpls.Visible = CType(resources.GetObject("Butpls.Visible"), Boolean)
        '
        'But5
        '
        Me.But5.Enabled = CType(resources.GetObject("But5.Enabled"), Boolean)
        Me.But5.Font = CType(resources.GetObject("But5.Font"), System.Drawing.Font)
        Me.But5.Location = CType(resources.GetObject("But5.Location"), System.Drawing.Point)
        Me.But5.Size = CType(resources.GetObject("But5.Size"), System.Drawing.Size)
        Me.But5.Text = resources.GetString("But5.Text")
        Me.But5.Visible = CType(resources.GetObject("But5.Visible"), Boolean)
        '
        'But6
        '
        Me.But6.Enabled = CType(resources.GetObject("But6.Enabled"), Boolean)
        Me.But6.Font = CType(resources.GetObject("But6.Font"), System.Drawing.Font)
        Me.But6.Location = CType(resources.GetObject("But6.Location"), System.Drawing.Point)
        Me.But6.Size = CType(resources.GetObject("But6.Size"), System.Drawing.Size)
        Me.But6.Text = resources.GetString("But6.Text")
        Me.But6.Visible = CType(resources.GetObject("But6.Visible"), Boolean)
        '
        'But7
        '
        Me.But7.Enabled = CType(resources.GetObject("But7.Enabled"), Boolean)
        Me.But7.Font = CType(resources.GetObject("But7.Font"), System.Drawing.Font)
        Me.But7.Location = CType(resources.GetObject("But7.Location"), System.Drawing.Point)
        Me.But7.Size = CType(resources.GetObject("But7.Size"), System.Drawing.Size)
        Me.But7.Text = resources.GetString("But7.Text")
        Me.But7.Visible = CType(resources.GetObject("But7.Visible"), Boolean)
        '
        'But8
        '
        Me.But8.Enabled = CType(resources.GetObject("But8.Enabled"), Boolean)
        Me.But8.Font = CType(resources.GetObject("But8.Font"), System.Drawing.Font)
        Me.But8.Location = CType(resources.GetObject("But8.Location"), System.Drawing.Point)
        Me.But8.Size = CType(resources.GetObject("But8.Size"), System.Drawing.Size)
        Me.But8.Text = resources.GetString("But8.Text")
        Me.But8.Visible = CType(resources.GetObject("But8.Visible"), Boolean)
        '
        'Btn1
        '
        Me.Btn1.Enabled = CType(resources.GetObject("Btn1.Enabled"), Boolean)
        Me.Btn1.Font = CType(resources.GetObject("Btn1.Font"), System.Drawing.Font)
        Me.Btn1.Location = CType(resources.GetObject("Btn1.Location"), System.Drawing.Point)
        Me.Btn1.Size = CType(resources.GetObject("Btn1.Size"), System.Drawing.Size)
        Me.Btn1.Text = resources.GetString("Btn1.Text")
        Me.Btn1.Visible = CType(resources.GetObject("Btn1.Visible"), Boolean)
        '
        'But2
        '
        Me.But2.Enabled = CType(resources.GetObject("But2.Enabled"), Boolean)
        Me.But2.Font = CType(resources.GetObject("But2.Font"), System.Drawing.Font)
        Me.But2.Location = CType(resources.GetObject("But2.Location"), System.Drawing.Point)
        Me.But2.Size = CType(resources.GetObject("But2.Size"), System.Drawing.Size)
        Me.But2.Text = resources.GetString("But2.Text")
        Me.But2.Visible = CType(resources.GetObject("But2.Visible"), Boolean)
        '
        'But3
        '
        Me.But3.Enabled = CType(resources.GetObject("But3.Enabled"), Boolean)
        Me.But3.Font = CType(resources.GetObject("But3.Font"), System.Drawing.Font)
        Me.But3.Location = CType(resources.GetObject("But3.Location"), System.Drawing.Point)
        Me.But3.Size = CType(resources.GetObject("But3.Size"), System.Drawing.Size)
        Me.But3.Text = resources.GetString("But3.Text")
        Me.But3.Visible = CType(resources.GetObject("But3.Visible"), Boolean)
        '
        'But4
        '
        Me.But4.Enabled = CType(resources.GetObject("But4.Enabled"), Boolean)
        Me.But4.Font = CType(resources.GetObject("But4.Font"), System.Drawing.Font)
        Me.But4.Location = CType(resources.GetObject("But4.Location"), System.Drawing.Point)
        Me.But4.Size = CType(resources.GetObject("But4.Size"), System.Drawing.Size)
        Me.But4.Text = resources.GetString("But4.Text")
        Me.But4.Visible = CType(resources.GetObject("But4.Visible"), Boolean)
        '
        'TxtRslt
        '
        Me.TxtRslt.BackColor = System.Drawing.Color.FromArgb(CType(250, Byte), CType(241, Byte), CType(133, Byte))
        Me.TxtRslt.Enabled = CType(resources.GetObject("TxtRslt.Enabled"), Boolean)
        Me.TxtRslt.Font = CType(resources.GetObject("TxtRslt.Font"), System.Drawing.Font)
        Me.TxtRslt.ForeColor = System.Drawing.Color.Maroon
        Me.TxtRslt.Location = CType(resources.GetObject("TxtRslt.Location"), System.Drawing.Point)
        Me.TxtRslt.MaxLength = CType(resources.GetObject("TxtRslt.MaxLength"), Integer)
        Me.TxtRslt.Multiline = CType(resources.GetObject("TxtRslt.Multiline"), Boolean)
        Me.TxtRslt.PasswordChar = CType(resources.GetObject("TxtRslt.PasswordChar"), Char)
        Me.TxtRslt.ScrollBars = CType(resources.GetObject("TxtRslt.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.TxtRslt.Size = CType(resources.GetObject("TxtRslt.Size"), System.Drawing.Size)
        Me.TxtRslt.Text = resources.GetString("TxtRslt.Text")
        Me.TxtRslt.TextAlign = CType(resources.GetObject("TxtRslt.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.TxtRslt.Visible = CType(resources.GetObject("TxtRslt.Visible"), Boolean)
        Me.TxtRslt.WordWrap = CType(resources.GetObject("TxtRslt.WordWrap"), Boolean)
        '
        'Buteql
        '
        Me.Buteql.Enabled = CType(resources.GetObject("Buteql.Enabled"), Boolean)
        Me.Buteql.Font = CType(resources.GetObject("Buteql.Font"), System.Drawing.Font)
        Me.Buteql.Location = CType(resources.GetObject("Buteql.Location"), System.Drawing.Point)
        Me.Buteql.Size = CType(resources.GetObject("Buteql.Size"), System.Drawing.Size)
        Me.Buteql.Text = resources.GetString("Buteql.Text")
        Me.Buteql.Visible = CType(resources.GetObject("Buteql.Visible"), Boolean)
        '
        'Butc
        '
        Me.Butc.Enabled = CType(resources.GetObject("Butc.Enabled"), Boolean)
        Me.Butc.Font = CType(resources.GetObject("Butc.Font"), System.Drawing.Font)
        Me.Butc.Location = CType(resources.GetObject("Butc.Location"), System.Drawing.Point)
        Me.Butc.Size = CType(resources.GetObject("Butc.Size"), System.Drawing.Size)
        Me.Butc.Text = resources.GetString("Butc.Text")
        Me.Butc.Visible = CType(resources.GetObject("Butc.Visible"), Boolean)
        '
        'Butm
        '
        Me.Butm.Enabled = CType(resources.GetObject("Butm.Enabled"), Boolean)
        Me.Butm.Font = CType(resources.GetObject("Butm.Font"), System.Drawing.Font)
        Me.Butm.Location = CType(resources.GetObject("Butm.Location"), System.Drawing.Point)
        Me.Butm.Size = CType(resources.GetObject("Butm.Size"), System.Drawing.Size)
        Me.Butm.Text = resources.GetString("Butm.Text")
        Me.Butm.Visible = CType(resources.GetObject("Butm.Visible"), Boolean)
        '
        'Butsqr
        '
        Me.Butsqr.Enabled = CType(resources.GetObject("Butsqr.Enabled"), Boolean)
        Me.Butsqr.Font = CType(resources.GetObject("Butsqr.Font"), System.Drawing.Font)
        Me.Butsqr.Location = CType(resources.GetObject("Butsqr.Location"), System.Drawing.Point)
        Me.Butsqr.Size = CType(resources.GetObject("Butsqr.Size"), System.Drawing.Size)
        Me.Butsqr.Text = resources.GetString("Butsqr.Text")
        Me.Butsqr.Visible = CType(resources.GetObject("Butsqr.Visible"), Boolean)
        '
        'Butsq
        '
        Me.Butsq.Enabled = CType(resources.GetObject("Butsq.Enabled"), Boolean)
        Me.Butsq.Font = CType(resources.GetObject("Butsq.Font"), System.Drawing.Font)
        Me.Butsq.Location = CType(resources.GetObject("Butsq.Location"), System.Drawing.Point)
        Me.Butsq.Size = CType(resources.GetObject("Butsq.Size"), System.Drawing.Size)
        Me.Butsq.Text = resources.GetString("Butsq.Text")
        Me.Butsq.Visible = CType(resources.GetObject("Butsq.Visible"), Boolean)
        '
        'Butsin
        '
        Me.Butsin.Enabled = CType(resources.GetObject("Butsin.Enabled"), Boolean)
        Me.Butsin.Font = CType(resources.GetObject("Butsin.Font"), System.Drawing.Font)
        Me.Butsin.Location = CType(resources.GetObject("Butsin.Location"), System.Drawing.Point)
        Me.Butsin.Size = CType(resources.GetObject("Butsin.Size"), System.Drawing.Size)
        Me.Butsin.Text = resources.GetString("Butsin.Text")
        Me.Butsin.Visible = CType(resources.GetObject("Butsin.Visible"), Boolean)
        '
        'Butlen
        '
        Me.Butlen.Enabled = CType(resources.GetObject("Butlen.Enabled"), Boolean)
        Me.Butlen.Font = CType(resources.GetObject("Butlen.Font"), System.Drawing.Font)
        Me.Butlen.Location = CType(resources.GetObject("Butlen.Location"), System.Drawing.Point)
        Me.Butlen.Size = CType(resources.GetObject("Butlen.Size"), System.Drawing.Size)
        Me.Butlen.Text = resources.GetString("Butlen.Text")
        Me.Butlen.Visible = CType(resources.GetObject("Butlen.Visible"), Boolean)
        '
        'Butlog
        '
        Me.Butlog.Enabled = CType(resources.GetObject("Butlog.Enabled"), Boolean)
        Me.Butlog.Font = CType(resources.GetObject("Butlog.Font"), System.Drawing.Font)
        Me.Butlog.Location = CType(resources.GetObject("Butlog.Location"), System.Drawing.Point)
        Me.Butlog.Size = CType(resources.GetObject("Butlog.Size"), System.Drawing.Size)
        Me.Butlog.Text = resources.GetString("Butlog.Text")
        Me.Butlog.Visible = CType(resources.GetObject("Butlog.Visible"), Boolean)
        '
        'Butcos
        '
        Me.Butcos.Enabled = CType(resources.GetObject("Butcos.Enabled"), Boolean)
        Me.Butcos.Font = CType(resources.GetObject("Butcos.Font"), System.Drawing.Font)
        Me.Butcos.Location = CType(resources.GetObject("Butcos.Location"), System.Drawing.Point)
        Me.Butcos.Size = CType(resources.GetObject("Butcos.Size"), System.Drawing.Size)
        Me.Butcos.Text = resources.GetString("Butcos.Text")
        Me.Butcos.Visible = CType(resources.GetObject("Butcos.Visible"), Boolean)
        '
        'Buttan
        '
        Me.Buttan.Enabled = CType(resources.GetObject("Buttan.Enabled"), Boolean)
        Me.Buttan.Font = CType(resources.GetObject("Buttan.Font"), System.Drawing.Font)
        Me.Buttan.Location = CType(resources.GetObject("Buttan.Location"), System.Drawing.Point)
        Me.Buttan.Size = CType(resources.GetObject("Buttan.Size"), System.Drawing.Size)
        Me.Buttan.Text = resources.GetString("Buttan.Text")
        Me.Buttan.Visible = CType(resources.GetObject("Buttan.Visible"), Boolean)
        '
        'Butexp
        '
        Me.Butexp.Enabled = CType(resources.GetObject("Butexp.Enabled"), Boolean)
        Me.Butexp.Font = CType(resources.GetObject("Butexp.Font"), System.Drawing.Font)
        Me.Butexp.Location = CType(resources.GetObject("Butexp.Location"), System.Drawing.Point)
        Me.Butexp.Size = CType(resources.GetObject("Butexp.Size"), System.Drawing.Size)
        Me.Butexp.Text = resources.GetString("Butexp.Text")
        Me.Butexp.Visible = CType(resources.GetObject("Butexp.Visible"), Boolean)
        '
        'No1Lab
        '
        Me.No1Lab.Enabled = CType(resources.GetObject("No1Lab.Enabled"), Boolean)
        Me.No1Lab.Font = CType(resources.GetObject("No1Lab.Font"), System.Drawing.Font)
        Me.No1Lab.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(192, Byte))
        Me.No1Lab.Location = CType(resources.GetObject("No1Lab.Location"), System.Drawing.Point)
        Me.No1Lab.Size = CType(resources.GetObject("No1Lab.Size"), System.Drawing.Size)
        Me.No1Lab.Text = resources.GetString("No1Lab.Text")
        Me.No1Lab.TextAlign = CType(resources.GetObject("No1Lab.TextAlign"), System.Drawing.ContentAlignment)
        Me.No1Lab.Visible = CType(resources.GetObject("No1Lab.Visible"), Boolean)
        '
        'No2Lab
        '
        Me.No2Lab.Enabled = CType(resources.GetObject("No2Lab.Enabled"), Boolean)
        Me.No2Lab.Font = CType(resources.GetObject("No2Lab.Font"), System.Drawing.Font)
        Me.No2Lab.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(192, Byte))
        Me.No2Lab.Location = CType(resources.GetObject("No2Lab.Location"), System.Drawing.Point)
        Me.No2Lab.Size = CType(resources.GetObject("No2Lab.Size"), System.Drawing.Size)
        Me.No2Lab.Text = resources.GetString("No2Lab.Text")
        Me.No2Lab.TextAlign = CType(resources.GetObject("No2Lab.TextAlign"), System.Drawing.ContentAlignment)
        Me.No2Lab.Visible = CType(resources.GetObject("No2Lab.Visible"), Boolean)
        '
        'EqLab
        '
        Me.EqLab.Enabled = CType(resources.GetObject("EqLab.Enabled"), Boolean)
        Me.EqLab.Font = CType(resources.GetObject("EqLab.Font"), System.Drawing.Font)
        Me.EqLab.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(192, Byte))
        Me.EqLab.Location = CType(resources.GetObject("EqLab.Location"), System.Drawing.Point)
        Me.EqLab.Size = CType(resources.GetObject("EqLab.Size"), System.Drawing.Size)
        Me.EqLab.Text = resources.GetString("EqLab.Text")
        Me.EqLab.TextAlign = CType(resources.GetObject("EqLab.TextAlign"), System.Drawing.ContentAlignment)
        Me.EqLab.Visible = CType(resources.GetObject("EqLab.Visible"), Boolean)
        '
        'OpLab
        '
        Me.OpLab.Enabled = CType(resources.GetObject("OpLab.Enabled"), Boolean)
        Me.OpLab.Font = CType(resources.GetObject("OpLab.Font"), System.Drawing.Font)
        Me.OpLab.ForeColor = System.Drawing.Color.Maroon
        Me.OpLab.Location = CType(resources.GetObject("OpLab.Location"), System.Drawing.Point)
        Me.OpLab.Size = CType(resources.GetObject("OpLab.Size"), System.Drawing.Size)
        Me.OpLab.Text = resources.GetString("OpLab.Text")
        Me.OpLab.TextAlign = CType(resources.GetObject("OpLab.TextAlign"), System.Drawing.ContentAlignment)
        Me.OpLab.Visible = CType(resources.GetObject("OpLab.Visible"), Boolean)
        '
        'ButPoint
        '
        Me.ButPoint.Enabled = CType(resources.GetObject("ButPoint.Enabled"), Boolean)
        Me.ButPoint.Font = CType(resources.GetObject("ButPoint.Font"), System.Drawing.Font)
        Me.ButPoint.Location = CType(resources.GetObject("ButPoint.Location"), System.Drawing.Point)
        Me.ButPoint.Size = CType(resources.GetObject("ButPoint.Size"), System.Drawing.Size)
        Me.ButPoint.Text = resources.GetString("ButPoint.Text")
        Me.ButPoint.Visible = CType(resources.GetObject("ButPoint.Visible"), Boolean)
        '
        'Butminpls
        '
        Me.Butminpls.Enabled = CType(resources.GetObject("Butminpls.Enabled"), Boolean)
        Me.Butminpls.Font = CType(resources.GetObject("Butminpls.Font"), System.Drawing.Font)
        Me.Butminpls.Location = CType(resources.GetObject("Butminpls.Location"), System.Drawing.Point)
        Me.Butminpls.Size = CType(resources.GetObject("Butminpls.Size"), System.Drawing.Size)
        Me.Butminpls.Text = resources.GetString("Butminpls.Text")
        Me.Butminpls.Visible = CType(resources.GetObject("Butminpls.Visible"), Boolean)
        '
        'Butfr
        '
        Me.Butfr.Enabled = CType(resources.GetObject("Butfr.Enabled"), Boolean)
        Me.Butfr.Font = CType(resources.GetObject("Butfr.Font"), System.Drawing.Font)
        Me.Butfr.Location = CType(resources.GetObject("Butfr.Location"), System.Drawing.Point)
        Me.Butfr.Size = CType(resources.GetObject("Butfr.Size"), System.Drawing.Size)
        Me.Butfr.Text = resources.GetString("Butfr.Text")
        Me.Butfr.Visible = CType(resources.GetObject("Butfr.Visible"), Boolean)
        '
        'Butcm
        '
        Me.Butcm.Enabled = CType(resources.GetObject("Butcm.Enabled"), Boolean)
        Me.Butcm.Font = CType(resources.GetObject("Butcm.Font"), System.Drawing.Font)
        Me.Butcm.Location = CType(resources.GetObject("Butcm.Location"), System.Drawing.Point)
        Me.Butcm.Size = CType(resources.GetObject("Butcm.Size"), System.Drawing.Size)
        Me.Butcm.Text = resources.GetString("Butcm.Text")
        Me.Butcm.Visible = CType(resources.GetObject("Butcm.Visible"), Boolean)
        '
        'But1x
        '
        Me.But1x.Enabled = CType(resources.GetObject("But1x.Enabled"), Boolean)
        Me.But1x.Font = CType(resources.GetObject("But1x.Font"), System.Drawing.Font)
        Me.But1x.Location = CType(resources.GetObject("But1x.Location"), System.Drawing.Point)
        Me.But1x.Size = CType(resources.GetObject("But1x.Size"), System.Drawing.Size)
        Me.But1x.Text = resources.GetString("But1x.Text")
        Me.But1x.Visible = CType(resources.GetObject("But1x.Visible"), Boolean)
        '
        'OpNameLab
        '
        Me.OpNameLab.Enabled = CType(resources.GetObject("OpNameLab.Enabled"), Boolean)
        Me.OpNameLab.Font = CType(resources.GetObject("OpNameLab.Font"), System.Drawing.Font)
        Me.OpNameLab.Location = CType(resources.GetObject("OpNameLab.Location"), System.Drawing.Point)
        Me.OpNameLab.Size = CType(resources.GetObject("OpNameLab.Size"), System.Drawing.Size)
        Me.OpNameLab.Text = resources.GetString("OpNameLab.Text")
        Me.OpNameLab.TextAlign = CType(resources.GetObject("OpNameLab.TextAlign"), System.Drawing.ContentAlignment)
        Me.OpNameLab.Visible = CType(resources.GetObject("OpNameLab.Visible"), Boolean)
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = CType(resources.GetObject("PictureBox2.Location"), System.Drawing.Point)
        Me.PictureBox2.Size = CType(resources.GetObject("PictureBox2.Size"), System.Drawing.Size)
        Me.PictureBox2.SizeMode = CType(resources.GetObject("PictureBox2.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.PictureBox2.Text = resources.GetString("PictureBox2.Text")
        Me.PictureBox2.Visible = CType(resources.GetObject("PictureBox2.Visible"), Boolean)
        '
        'CloseImg
        '
        Me.CloseImg.Image = CType(resources.GetObject("CloseImg.Image"), System.Drawing.Image)
        Me.CloseImg.Location = CType(resources.GetObject("CloseImg.Location"), System.Drawing.Point)
        Me.CloseImg.Size = CType(resources.GetObject("CloseImg.Size"), System.Drawing.Size)
        Me.CloseImg.SizeMode = CType(resources.GetObject("CloseImg.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.CloseImg.Text = resources.GetString("CloseImg.Text")
        Me.CloseImg.Visible = CType(resources.GetObject("CloseImg.Visible"), Boolean)
        '
        'CloseImg1
        '
        Me.CloseImg1.Image = CType(resources.GetObject("CloseImg1.Image"), System.Drawing.Image)
        Me.CloseImg1.Location = CType(resources.GetObject("CloseImg1.Location"), System.Drawing.Point)
        Me.CloseImg1.Size = CType(resources.GetObject("CloseImg1.Size"), System.Drawing.Size)
        Me.CloseImg1.SizeMode = CType(resources.GetObject("CloseImg1.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.CloseImg1.Text = resources.GetString("CloseImg1.Text")
        Me.CloseImg1.Visible = CType(resources.GetObject("CloseImg1.Visible"), Boolean)
        '
        'CloseImg2
        '
        Me.CloseImg2.Image = CType(resources.GetObject("CloseImg2.Image"), System.Drawing.Image)
        Me.CloseImg2.Location = CType(resources.GetObject("CloseImg2.Location"), System.Drawing.Point)
        Me.CloseImg2.Size = CType(resources.GetObject("CloseImg2.Size"), System.Drawing.Size)
        Me.CloseImg2.SizeMode = CType(resources.GetObject("CloseImg2.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.CloseImg2.Text = resources.GetString("CloseImg2.Text")
        Me.CloseImg2.Visible = CType(resources.GetObject("CloseImg2.Visible"), Boolean)
        '
        'FrmCal
        '
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.ControlBox = False
        Me.Controls.Add(Me.CloseImg)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.OpNameLab)
        Me.Controls.Add(Me.Butminpls)
        Me.Controls.Add(Me.Butfr)
        Me.Controls.Add(Me.Butcm)
        Me.Controls.Add(Me.But1x)
        Me.Controls.Add(Me.ButPoint)
        Me.Controls.Add(Me.OpLab)
        Me.Controls.Add(Me.EqLab)
        Me.Controls.Add(Me.No2Lab)
        Me.Controls.Add(Me.No1Lab)
        Me.Controls.Add(Me.Butexp)
        Me.Controls.Add(Me.Buttan)
        Me.Controls.Add(Me.Butsin)
        Me.Controls.Add(Me.Butlen)
        Me.Controls.Add(Me.Butlog)
        Me.Controls.Add(Me.Butcos)
        Me.Controls.Add(Me.Butsqr)
        Me.Controls.Add(Me.Butsq)
        Me.Controls.Add(Me.Butm)
        Me.Controls.Add(Me.Butc)
        Me.Controls.Add(Me.Buteql)
        Me.Controls.Add(Me.TxtRslt)
        Me.Controls.Add(Me.But5)
        Me.Controls.Add(Me.But6)
        Me.Controls.Add(Me.But7)
        Me.Controls.Add(Me.But8)
        Me.Controls.Add(Me.Btn1)
        Me.Controls.Add(Me.But2)
        Me.Controls.Add(Me.But3)
        Me.Controls.Add(Me.But4)
        Me.Controls.Add(Me.Butdvide)
        Me.Controls.Add(Me.Butprod)
        Me.Controls.Add(Me.Butmin)
        Me.Controls.Add(Me.Butpls)
        Me.Controls.Add(Me.But9)
        Me.Controls.Add(Me.But0)
        Me.Controls.Add(Me.Butmod)
        Me.Controls.Add(Me.Butper)
        Me.Controls.Add(Me.CloseImg1)
        Me.Controls.Add(Me.CloseImg2)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = resources.GetString("$this.Text")
        Me.Visible = CType(resources.GetObject("$this.Visible"), Boolean)
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

    End Sub

End Class
End Namespace
