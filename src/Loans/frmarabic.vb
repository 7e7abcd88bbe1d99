' Loan calculator form: the amount, rate, duration, start date and salary boxes are filled either
' from the keyboard or from the on-screen digit pad, and Calculate turns them into a total, a
' monthly payment and the salary left over. The shared NowFlag names the box that last got focus;
' the pad, the backspace and the clear-one buttons all write only to that box. Load stores today's
' day, month and year in the shared D, Mo and Y, which Calculate reads later. Timer2 slides the
' pad panel open or shut according to the shared DnUpFlag, which KBPic_Click sets.
Imports WELNONO
Namespace Global.Loans
Public Class frmarabic

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Closes only this form, whereas ClosePic_Click ends the whole application.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the wall-clock time without zero padding, so five past nine and three seconds reads
    ''' 9:5:3, and the hour runs from 0 to 23.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim nw As DateTime = DateTime.Now  'ex: 1/1/1999 12:28:21
        Dim S As Integer = nw.Second 'Current Second
        Dim M As Integer = nw.Minute 'Current Minute
        Dim H As Integer = nw.Hour   'Current Hour
        Me.TimeLab.Text = H & ":" & M & ":" & S
    End Sub

    ''' <summary>
    ''' Each box is read through Val, so an empty or non-numeric box counts as 0 rather than
    ''' raising. Intermediate results are written to labels and read back from them with Val, so
    ''' later steps use the label text as it was written.
    ''' </summary>
    Sub Calculate()
        '---------------------------Start Calculating-----------------------............
        Dim Years As Integer = CInt(Val(Me.DurTxt.Text))

        Me.AllMTLab.Text = "العمولة في (" & Me.DurTxt.Text & "سنوات):"

        ' The finish date is the start year plus the years box, then month and day as typed. A
        ' start year of 10 with 3 years gives 13/month/day.
        Me.FinishDateLab.Text = Val(Me.DurTxt.Text) + Val(Me.SYTxt.Text) & "/" & Me.SMoTxt.Text & "/" & Me.SDTxt.Text

        Dim MonthsSinceStart As Integer = (Mo - Val(Me.SMoTxt.Text)) + ((Y - Val(Me.SYTxt.Text)) * 12)
        ' The rate is multiplied in as typed, with no division by 100. For example, amount 1000
        ' and rate 0.05 give 50 per year.
        Me.MpyLab.Text = Val(Me.MounTxt.Text) * Val(Me.PerTxt.Text)
        ' Continuing the example, 50 per year over 3 years gives 150.
        Me.MallLab.Text = Val(Me.MpyLab.Text) * Val(Me.DurTxt.Text)

        ' Continuing the example, 1000 + 150 gives 1150.
        Me.TotalLab.Text = Val(Me.MounTxt.Text) + Val(Me.MallLab.Text)
        ' The monthly payment divides the total by the months box, not by years × 12, so the two
        ' boxes must agree. For example, 1150 / 36 = 31.944…, which "##.##" renders as 31.94.
        Me.PayPMLab.Text = Format((Val(Me.TotalLab.Text) / Val(Me.DurMTxt.Text)), "##.##")

        Me.MontitLab.Text = "القسط الشهري(" & Me.DurMTxt.Text & "شهر):"
        ' This subtracts the already rounded payment text, so a salary of 500 leaves 468.06.
        Me.SalaryLab.Text = Val(Me.SalaryTxt.Text) - Val(Me.PayPMLab.Text)
    End Sub

    ''' <summary>
    ''' Mo and Y set here are read by Calculate, so Calculate depends on this load having run first.
    ''' </summary>
    Private Sub frmarabic_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '-----------------------------------------Date  Function Start-----------------------............
        Dim nw As DateTime = DateTime.Now  'ex: 1/1/1999 1:01:02
        D = nw.Day  'Current Day
        Mo = nw.Month  'Current Month
        Y = nw.Year   'Current Year
        ' The current date is shown year first, without zero padding.
        Me.CurrntLab.Text = Y & "/" & Mo & "/" & D
        '-----------------------------------------END---------------------------------------------............

    End Sub

    ''' <summary>
    ''' Keeps the months box equal to years × 12 while the years box is the one being edited.
    ''' </summary>
    Private Sub DurTxt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DurTxt.TextChanged
        On Error Resume Next
        ' Empty text is skipped, so clearing the years leaves the months as they were, and so is
        ' the write back while the months box, named by NowFlag, is being typed in.
        If Me.DurTxt.Text <> "" And NowFlag <> "DurMTxt" Then
            ' "5" years becomes "60" months. This write fires DurMTxt_TextChanged, which leaves
            ' this field alone while it is being typed in.
            Me.DurMTxt.Text = Me.DurTxt.Text * 12
        End If
        Resume Next
    End Sub

    ''' <summary>
    ''' This is the reverse sync to DurTxt_TextChanged. The NowFlag test stops the two handlers from
    ''' rewriting each other's box while the user types in DurTxt.
    ''' </summary>
    Private Sub DurMTxt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DurMTxt.TextChanged
        ' Counts under 12 leave the year field untouched, and so does typing in it.
        If Val(Me.DurMTxt.Text) > 11 And NowFlag <> "DurTxt" Then
            ' Int drops the remainder, e.g. 30 months gives 2 years and stays 30 months.
            Me.DurTxt.Text = Int(Me.DurMTxt.Text / 12)
        End If
    End Sub


    ''' <summary>
    ''' Each tick moves the pad panel 10 pixels. Opening stops once the height is no longer below
    ''' 131, and closing stops once it is no longer above 0.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If DnUpFlag = "up" Then 'upward
            If Me.Panel5.Height < 131 Then
                Me.Panel5.Height += 10
            End If
        Else 'downward
            If Me.Panel5.Height > 0 Then
                Me.Panel5.Height -= 10
            End If
        End If
    End Sub

    Private Sub KBPic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KBPic.Click
        ' A height under 1 means the panel is fully shut, so the click starts opening it; any
        ' other height, including partly open, starts closing it.
        If Me.Panel5.Height < 1 Then
            DnUpFlag = "up"
            Me.KBPic.Image = Me.DnPic.Image
        Else
            DnUpFlag = "dn"
            Me.KBPic.Image = Me.UpPic.Image
        End If
    End Sub

    Private Sub ClaculatePic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClaculatePic.Click
        Calculate()
    End Sub

    Private Sub ClaculetorPic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClaculetorPic.Click
        Dim frm As New FrmCal
        frm.Show()
    End Sub

    Private Sub AboutPic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutPic.Click
        Dim frm As New FrmAbout
        frm.Show()
    End Sub

    Private Sub ClosePic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClosePic.Click
        Application.Exit()
    End Sub

    Private Sub LangPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LangPic.MouseDown
        LangPic.Image = LangPic2.Image
        Me.TTBLab.Visible = True
        Me.TTBLab.Text = "تحويل إلى الأنجليزي"
    End Sub

    Private Sub LangPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LangPic.MouseUp
        LangPic.Image = LangPic1.Image
        Me.TTBLab.Visible = False
    End Sub

    Private Sub ClaculatePic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClaculatePic.MouseDown
        ClaculatePic.Image = ClaculatePic2.Image
        Me.TTBLab.Visible = True
        Me.TTBLab.Text = "تنفيذ الحسابات"
    End Sub

    Private Sub ClaculatePic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClaculatePic.MouseUp
        ClaculatePic.Image = ClaculatePic1.Image
        Me.TTBLab.Visible = False
    End Sub

    Private Sub ClaculetorPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClaculetorPic.MouseDown
        ClaculetorPic.Image = ClaculetorPic2.Image
        Me.TTBLab.Visible = True
        Me.TTBLab.Text = "الآلة الحاسبة"
    End Sub

    Private Sub ClaculetorPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClaculetorPic.MouseUp
        ClaculetorPic.Image = ClaculetorPic1.Image
        Me.TTBLab.Visible = False
    End Sub

    Private Sub AboutPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AboutPic.MouseDown
        AboutPic.Image = AboutPic2.Image
        Me.TTBLab.Visible = True
        Me.TTBLab.Text = "معلومات"
    End Sub

    Private Sub AboutPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AboutPic.MouseUp
        AboutPic.Image = AboutPic1.Image
        Me.TTBLab.Visible = False
    End Sub

    Private Sub ClosePic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClosePic.MouseDown
        ClosePic.Image = ClosePic2.Image
        Me.TTBLab.Visible = True
        Me.TTBLab.Text = "خروج من البرنامج"
    End Sub

    Private Sub ClosePic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClosePic.MouseUp
        ClosePic.Image = ClosePic1.Image
        Me.TTBLab.Visible = False
    End Sub

    Private Sub KBPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles KBPic.MouseDown
        ' The image and caption shown while the button is held depend on the direction the panel
        ' last moved. Click runs after MouseUp and sets the image for the new direction.
        If DnUpFlag = "up" Then
            Me.KBPic.Image = Me.DnPic.Image
            Me.TTBLab.Text = "إخفاء لوحة الارقام"
        Else
            Me.KBPic.Image = Me.UpPic.Image
            Me.TTBLab.Text = "إظهار لوحة الأرقام"
        End If
        Me.TTBLab.Visible = True
    End Sub

    ''' <summary>
    ''' This restores the arrow for the current direction; KBPic_Click then flips DnUpFlag and sets
    ''' the image again.
    ''' </summary>
    Private Sub KBPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles KBPic.MouseUp
        If DnUpFlag = "up" Then
            Me.KBPic.Image = Me.UpPic.Image
        Else
            Me.KBPic.Image = Me.DnPic.Image
        End If
        Me.TTBLab.Visible = False
    End Sub

    ''' <summary>
    ''' Appends the pressed key's caption to the box named by NowFlag. If NowFlag names none of the
    ''' eight boxes, nothing happens. NowFlag changes only in the boxes' GotFocus handlers, so
    ''' clicking a pad button leaves the target box as it was. Each write raises that box's
    ''' TextChanged, so typing through the pad also runs the years/months sync and the day/month
    ''' range checks.
    ''' </summary>
    Sub KB(ByVal BtnValue As String)
        If NowFlag = "MounTxt" Then
            ' The empty and non-empty branches give the same text. For example, "" plus "7" and
            ' "1" plus "7" both end up as the concatenation.
            If Me.MounTxt.Text <> "" Then
                Me.MounTxt.Text = Me.MounTxt.Text & BtnValue
            Else
                Me.MounTxt.Text = BtnValue
            End If
        End If
        If NowFlag = "PerTxt" Then
            If Me.PerTxt.Text <> "" Then
                Me.PerTxt.Text = Me.PerTxt.Text & BtnValue
            Else
                Me.PerTxt.Text = BtnValue
            End If
        End If
        If NowFlag = "DurTxt" Then
            If Me.DurTxt.Text <> "" Then
                Me.DurTxt.Text = Me.DurTxt.Text & BtnValue
            Else
                Me.DurTxt.Text = BtnValue
            End If
        End If
        If NowFlag = "DurMTxt" Then
            If Me.DurMTxt.Text <> "" Then
                Me.DurMTxt.Text = Me.DurMTxt.Text & BtnValue
            Else
                Me.DurMTxt.Text = BtnValue
            End If
        End If
        If NowFlag = "SDTxt" Then
            If Me.SDTxt.Text <> "" Then
                Me.SDTxt.Text = Me.SDTxt.Text & BtnValue
            Else
                Me.SDTxt.Text = BtnValue
            End If
        End If
        If NowFlag = "SMoTxt" Then
            If Me.SMoTxt.Text <> "" Then
                Me.SMoTxt.Text = Me.SMoTxt.Text & BtnValue
            Else
                Me.SMoTxt.Text = BtnValue
            End If
        End If
        If NowFlag = "SYTxt" Then
            If Me.SYTxt.Text <> "" Then
                Me.SYTxt.Text = Me.SYTxt.Text & BtnValue
            Else
                Me.SYTxt.Text = BtnValue
            End If
        End If
        If NowFlag = "SalaryTxt" Then
            If Me.SalaryTxt.Text <> "" Then
                Me.SalaryTxt.Text = Me.SalaryTxt.Text & BtnValue
            Else
                Me.SalaryTxt.Text = BtnValue
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each digit button passes its own caption, so the caption text is what gets typed.
    ''' </summary>
    Private Sub N7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles N7.Click
        KB((Me.N7.Text))
    End Sub

    Private Sub N8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles N8.Click
        KB((Me.N8.Text))
    End Sub

    Private Sub N9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles N9.Click
        KB((Me.N9.Text))
    End Sub

    Private Sub N4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles N4.Click
        KB((Me.N4.Text))
    End Sub

    Private Sub N5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles N5.Click
        KB((Me.N5.Text))
    End Sub

    Private Sub N6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles N6.Click
        KB((Me.N6.Text))
    End Sub

    Private Sub N1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles N1.Click
        KB((Me.N1.Text))
    End Sub

    Private Sub N2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles N2.Click
        KB((Me.N2.Text))
    End Sub

    Private Sub N3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles N3.Click
        KB((Me.N3.Text))
    End Sub

    Private Sub N0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles N0.Click
        KB((Me.N0.Text))
    End Sub

    ''' <summary>
    ''' NP types whatever its caption holds, using the same path as the digits.
    ''' </summary>
    Private Sub NP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NP.Click
        KB((Me.NP.Text))
    End Sub

    Private Sub MounTxt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MounTxt.TextChanged
    End Sub

    ''' <summary>
    ''' Each GotFocus handler sets NowFlag to its box's name and colours that box red and the other
    ''' seven maroon. A new input box needs its own handler like this, plus a branch in KB,
    ''' BackImg_Click and ClearThsImg_Click, and a line in ClearAllImg_Click.
    ''' </summary>
    Private Sub MounTxt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MounTxt.GotFocus
        NowFlag = "MounTxt"
        Me.MounTxt.ForeColor = Color.Red
        Me.PerTxt.ForeColor = Color.Maroon
        Me.DurTxt.ForeColor = Color.Maroon
        Me.DurMTxt.ForeColor = Color.Maroon
        Me.SDTxt.ForeColor = Color.Maroon
        Me.SMoTxt.ForeColor = Color.Maroon
        Me.SYTxt.ForeColor = Color.Maroon
        Me.SalaryTxt.ForeColor = Color.Maroon
    End Sub

    Private Sub PerTxt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PerTxt.TextChanged
    End Sub

    Private Sub PerTxt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PerTxt.GotFocus
        NowFlag = "PerTxt"
        Me.MounTxt.ForeColor = Color.Maroon
        Me.PerTxt.ForeColor = Color.Red
        Me.DurTxt.ForeColor = Color.Maroon
        Me.DurMTxt.ForeColor = Color.Maroon
        Me.SDTxt.ForeColor = Color.Maroon
        Me.SMoTxt.ForeColor = Color.Maroon
        Me.SYTxt.ForeColor = Color.Maroon
        Me.SalaryTxt.ForeColor = Color.Maroon
    End Sub

    Private Sub DurTxt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DurTxt.GotFocus
        NowFlag = "DurTxt"
        Me.MounTxt.ForeColor = Color.Maroon
        Me.PerTxt.ForeColor = Color.Maroon
        Me.DurTxt.ForeColor = Color.Red
        Me.DurMTxt.ForeColor = Color.Maroon
        Me.SDTxt.ForeColor = Color.Maroon
        Me.SMoTxt.ForeColor = Color.Maroon
        Me.SYTxt.ForeColor = Color.Maroon
        Me.SalaryTxt.ForeColor = Color.Maroon
    End Sub

    Private Sub DurMTxt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DurMTxt.GotFocus
        NowFlag = "DurMTxt"
        Me.MounTxt.ForeColor = Color.Maroon
        Me.PerTxt.ForeColor = Color.Maroon
        Me.DurTxt.ForeColor = Color.Maroon
        Me.DurMTxt.ForeColor = Color.Red
        Me.SDTxt.ForeColor = Color.Maroon
        Me.SMoTxt.ForeColor = Color.Maroon
        Me.SYTxt.ForeColor = Color.Maroon
        Me.SalaryTxt.ForeColor = Color.Maroon
    End Sub

    Private Sub SDTxt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SDTxt.GotFocus
        NowFlag = "SDTxt"
        Me.MounTxt.ForeColor = Color.Maroon
        Me.PerTxt.ForeColor = Color.Maroon
        Me.DurTxt.ForeColor = Color.Maroon
        Me.DurMTxt.ForeColor = Color.Maroon
        Me.SDTxt.ForeColor = Color.Red
        Me.SMoTxt.ForeColor = Color.Maroon
        Me.SYTxt.ForeColor = Color.Maroon
        Me.SalaryTxt.ForeColor = Color.Maroon
    End Sub

    ''' <summary>
    ''' Any edit turns the box maroon again, overriding the red set on focus.
    ''' </summary>
    Private Sub SMoTxt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMoTxt.TextChanged
        Me.SMoTxt.ForeColor = Color.Maroon
        ' A month of 13 or more clears it.
        If Val(Me.SMoTxt.Text) >= 13 Then
            Me.SMoTxt.Text = ""
        End If
        ' After two characters the year box's text is selected. SelectAll here only selects; it
        ' does not move focus or change NowFlag.
        If Len(Me.SMoTxt.Text) >= 2 Then
            Me.SYTxt.SelectAll()
        End If
    End Sub

    Private Sub SMoTxt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SMoTxt.GotFocus
        NowFlag = "SMoTxt"
        Me.MounTxt.ForeColor = Color.Maroon
        Me.PerTxt.ForeColor = Color.Maroon
        Me.DurTxt.ForeColor = Color.Maroon
        Me.DurMTxt.ForeColor = Color.Maroon
        Me.SDTxt.ForeColor = Color.Maroon
        Me.SMoTxt.ForeColor = Color.Red
        Me.SYTxt.ForeColor = Color.Maroon
        Me.SalaryTxt.ForeColor = Color.Maroon
    End Sub

    Private Sub SYTxt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SYTxt.GotFocus
        NowFlag = "SYTxt"
        Me.MounTxt.ForeColor = Color.Maroon
        Me.PerTxt.ForeColor = Color.Maroon
        Me.DurTxt.ForeColor = Color.Maroon
        Me.DurMTxt.ForeColor = Color.Maroon
        Me.SDTxt.ForeColor = Color.Maroon
        Me.SMoTxt.ForeColor = Color.Maroon
        Me.SYTxt.ForeColor = Color.Red
        Me.SalaryTxt.ForeColor = Color.Maroon
    End Sub

    Private Sub SYTxt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SYTxt.TextChanged
        Me.SYTxt.ForeColor = Color.Maroon
    End Sub

    ''' <summary>
    ''' This has no Handles clause, so it runs only if wired up elsewhere.
    ''' </summary>
    Private Sub BackSpaceBTN_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.TTBLab.Visible = True
        Me.TTBLab.Text = "رجوع للخلف"
    End Sub

    ''' <summary>
    ''' Opens the English form alongside this one; this form stays open.
    ''' </summary>
    Private Sub LangPic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LangPic.Click
        Dim frm As New frmEnglish
        frm.Show()
    End Sub


    ''' <summary>
    ''' Removes the last character of the focused box. The non-empty test keeps Len - 1 from going
    ''' below 0, and "12" becomes "1". The shortened text fires TextChanged, so removing a digit
    ''' from the years box rewrites the months box too.
    ''' </summary>
    Private Sub BackImg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackImg.Click
        If NowFlag = "MounTxt" And Me.MounTxt.Text <> "" Then
            Me.MounTxt.Text = Mid(Me.MounTxt.Text, 1, Len(Me.MounTxt.Text) - 1)
        End If
        If NowFlag = "PerTxt" And Me.PerTxt.Text <> "" Then
            Me.PerTxt.Text = Mid(Me.PerTxt.Text, 1, Len(Me.PerTxt.Text) - 1)
        End If
        If NowFlag = "DurTxt" And Me.DurTxt.Text <> "" Then
            Me.DurTxt.Text = Mid(Me.DurTxt.Text, 1, Len(Me.DurTxt.Text) - 1)
        End If
        If NowFlag = "DurMTxt" And Me.DurMTxt.Text <> "" Then
            Me.DurMTxt.Text = Mid(Me.DurMTxt.Text, 1, Len(Me.DurMTxt.Text) - 1)
        End If
        If NowFlag = "SDTxt" And Me.SDTxt.Text <> "" Then
            Me.SDTxt.Text = Mid(Me.SDTxt.Text, 1, Len(Me.SDTxt.Text) - 1)
        End If
        If NowFlag = "SMoTxt" And Me.SMoTxt.Text <> "" Then
            Me.SMoTxt.Text = Mid(Me.SMoTxt.Text, 1, Len(Me.SMoTxt.Text) - 1)
        End If
        If NowFlag = "SYTxt" And Me.SYTxt.Text <> "" Then
            Me.SYTxt.Text = Mid(Me.SYTxt.Text, 1, Len(Me.SYTxt.Text) - 1)
        End If
        If NowFlag = "SalaryTxt" And Me.SalaryTxt.Text <> "" Then
            Me.SalaryTxt.Text = Mid(Me.SalaryTxt.Text, 1, Len(Me.SalaryTxt.Text) - 1)
        End If
    End Sub

    Private Sub BackImg_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BackImg.MouseDown
        Me.TTBLab.Visible = True
        Me.TTBLab.Text = "رجوع للخلف"
        BackImg.Image = BackImg1.Image
    End Sub

    ''' <summary>
    ''' Clears all eight boxes in order, and each clear raises its TextChanged. DurTxt_TextChanged
    ''' skips empty text, and an empty months box has Val 0, which is under 12, so clearing them
    ''' does not make them refill each other.
    ''' </summary>
    Private Sub ClearAllImg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearAllImg.Click
        Me.MounTxt.Text = ""
        Me.PerTxt.Text = ""
        Me.DurTxt.Text = ""
        Me.DurMTxt.Text = ""
        Me.SDTxt.Text = ""
        Me.SMoTxt.Text = ""
        Me.SYTxt.Text = ""
        Me.SalaryTxt.Text = ""
    End Sub

    Private Sub ClearAllImg_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClearAllImg.MouseDown
        Me.TTBLab.Visible = True
        Me.TTBLab.Text = "مسح الكل"
        ClearAllImg.Image = ClearAllImg1.Image
    End Sub

    Private Sub ClearAllImg_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClearAllImg.MouseUp
        Me.TTBLab.Visible = False
        ClearAllImg.Image = ClearAllImg0.Image
    End Sub

    Private Sub BackImg_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BackImg.MouseUp
        Me.TTBLab.Visible = False
        BackImg.Image = BackImg0.Image
    End Sub

    ''' <summary>
    ''' Empties only the box named by NowFlag. An already empty box is left alone, so no TextChanged
    ''' is raised for it.
    ''' </summary>
    Private Sub ClearThsImg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearThsImg.Click
        If NowFlag = "MounTxt" And Me.MounTxt.Text <> "" Then
            Me.MounTxt.Text = ""
        End If
        If NowFlag = "PerTxt" And Me.PerTxt.Text <> "" Then
            Me.PerTxt.Text = ""
        End If
        If NowFlag = "DurTxt" And Me.DurTxt.Text <> "" Then
            Me.DurTxt.Text = ""
        End If
        If NowFlag = "DurMTxt" And Me.DurMTxt.Text <> "" Then
            Me.DurMTxt.Text = ""
        End If
        If NowFlag = "SDTxt" And Me.SDTxt.Text <> "" Then
            Me.SDTxt.Text = ""
        End If
        If NowFlag = "SMoTxt" And Me.SMoTxt.Text <> "" Then
            Me.SMoTxt.Text = ""
        End If
        If NowFlag = "SYTxt" And Me.SYTxt.Text <> "" Then
            Me.SYTxt.Text = ""
        End If
        If NowFlag = "SalaryTxt" And Me.SalaryTxt.Text <> "" Then
            Me.SalaryTxt.Text = ""
        End If
    End Sub

    Private Sub ClearThsImg_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClearThsImg.MouseDown
        Me.TTBLab.Visible = True
        Me.TTBLab.Text = "مسح كل الرقم"
        ClearThsImg.Image = ClearThsImg1.Image
    End Sub

    Private Sub ClearThsImg_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClearThsImg.MouseUp
        Me.TTBLab.Visible = False
        ClearThsImg.Image = ClearThsImg0.Image
    End Sub

    Private Sub SalaryTxt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SalaryTxt.GotFocus
        NowFlag = "SalaryTxt"
        Me.MounTxt.ForeColor = Color.Maroon
        Me.PerTxt.ForeColor = Color.Maroon
        Me.DurTxt.ForeColor = Color.Maroon
        Me.DurMTxt.ForeColor = Color.Maroon
        Me.SDTxt.ForeColor = Color.Maroon
        Me.SMoTxt.ForeColor = Color.Maroon
        Me.SYTxt.ForeColor = Color.Maroon
        Me.SalaryTxt.ForeColor = Color.Red
    End Sub

    ''' <summary>
    ''' As with the month box, any edit turns this box maroon again.
    ''' </summary>
    Private Sub SDTxt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SDTxt.TextChanged
        Me.SDTxt.ForeColor = Color.Maroon
        ' A day of 32 or more clears it.
        If Val(Me.SDTxt.Text) >= 32 Then
            Me.SDTxt.Text = ""
        End If
        ' Two characters fill the day, so the month box's text is selected. Focus itself is not
        ' moved here.
        If Len(Me.SDTxt.Text) >= 2 Then
            Me.SMoTxt.SelectAll()
        End If

    End Sub


    Private Sub KBPic_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KBPic.ParentChanged

    End Sub
End Class
End Namespace
