' Runs a loan calculator form that reads its figures from eight text boxes and writes the results
' into labels when Calculate runs. The boxes are filled by typing or through an on-screen keypad.
' NowFlag is the shared state that ties input together: each box's GotFocus handler stores that
' box's name in it, and the keypad, backspace and clear-this handlers act only on the box it
' names. The years and months boxes keep each other in step through their TextChanged handlers.
' Timer2 slides the keypad panel open or shut according to DnUpFlag, which KBPic_Click sets, and
' the picture buttons swap images and show a hint label while pressed.
Imports WELNONO
Namespace Global.Loans
Public Class frmEnglish

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Stores today's day, month and year in the shared D, Mo and Y, which Calculate reads later.
    ''' The label shows them year first with no zero padding, so month 3 and day 9 show as Y/3/9.
    ''' </summary>
    Private Sub frmEnglish_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dt As Date
        dt = Now
        D = dt.Day
        Mo = dt.Month
        Y = dt.Year
        CurrntLab.Text = Y & "/" & Mo & "/" & D

    End Sub

    ''' <summary>
    ''' On each Timer1 tick, rewrites TimeLab with the current time. The parts are not zero-padded,
    ''' so 9 hours 5 minutes 7 seconds shows as 9:5:7.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim dt As Date
        Dim HourI, MinuitI, SecondI As Integer
        dt = Now
        SecondI = dt.Second
        MinuitI = dt.Minute
        HourI = dt.Hour
        TimeLab.Text = HourI & ":" & MinuitI & ":" & SecondI

    End Sub


    ''' <summary>
    ''' Builds each result from box text through Val, chaining through labels. MpyLab is MounTxt
    ''' times PerTxt as entered, MallLab multiplies that by the years, TotalLab adds MounTxt back,
    ''' PayPMLab divides the total by the months box, and SalaryLab subtracts that from the salary.
    ''' For 1000, 0.05, 2 years, 24 months and salary 500 the steps give 50, 100, 1100, 1100 / 24 =
    ''' 45.8333 shown as 45.83, and 454.17.
    ''' </summary>
    Sub Calculate()

        Dim MonthsSinceStart, Years As Integer

        Years = Val(DurTxt.Text)
        AllMTLab.Text = "Interest in" & "(" & DurTxt.Text & ")" & "years:"
        ' The finish year adds the years box to the start year box, and the month and day text are
        ' copied as typed. So 3 years with 2000 in SYTxt gives 2003 with the same month and day.
        FinishDateLab.Text = Val(DurTxt.Text) + Val(SYTxt.Text) & "/" & SMoTxt.Text & "/" & SDTxt.Text

        MonthsSinceStart = Mo - Val(SMoTxt.Text) + (Y - Val(SYTxt.Text)) * 12
        ' Val reads an empty or non-numeric box as zero.
        MpyLab.Text = Val(MounTxt.Text) * Val(PerTxt.Text)
        ' Reads MpyLab back through Val, so each following line depends on the label text written
        ' just above it, and the order of these lines matters.
        MallLab.Text = Val(MpyLab.Text) * Val(DurTxt.Text)
        TotalLab.Text = Val(MounTxt.Text) + Val(MallLab.Text)
        ' The "##.##" format rounds to two decimals and drops a leading zero, so an installment of
        ' 0.5 shows as .5.
        PayPMLab.Text = Format((Val(TotalLab.Text) / Val(DurMTxt.Text)), "##.##")
        MontitLab.Text = "Monthly Installment" & "(" & DurMTxt.Text & ")" & "months:"

        ' Uses the rounded installment text rather than the exact quotient, so 500 minus 45.83
        ' gives 454.17.
        SalaryLab.Text = Val(SalaryTxt.Text) - Val(PayPMLab.Text)

    End Sub

    ''' <summary>
    ''' The years and months boxes drive each other. 5 years writes 60 months, and 30 months
    ''' writes Int(30 / 12) = 2 years. The box that NowFlag names is the one being typed in, so
    ''' the other box's handler does not write it back. Text that CDbl cannot read, such as a lone
    ''' ".", is passed over by the error handler and leaves the months unchanged.
    ''' </summary>
    Private Sub DurTxt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DurTxt.TextChanged
        On Error Resume Next
        ' Empty text, as after backspacing the last digit or clearing, stops here and leaves the
        ' months box as it was.
        If DurTxt.Text = "" Or NowFlag = "DurMTxt" Then
            Exit Sub
        End If
        DurMTxt.Text = CDbl(DurTxt.Text) * 12
        Resume Next
    End Sub

    Private Sub DurMTxt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DurMTxt.TextChanged
        ' Only month counts above 11 write back. Shrinking the months from 24 to 2 with backspace
        ' therefore leaves the years box at 2, and 11 months or fewer never change the years.
        If Val(DurMTxt.Text) > 11 And NowFlag <> "DurTxt" Then
            DurTxt.Text = Int(CDbl(DurMTxt.Text) / 12)
        End If
    End Sub

    ''' <summary>
    ''' Steps Panel5 by 10 per tick toward open or shut, depending on DnUpFlag. Each bound is tested
    ''' before the step, so a panel starting at height 0 opens through 130 to 140, and closing from
    ''' 140 reaches exactly 0.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If DnUpFlag = "up" Then
            If Panel5.Height < 131 Then
                Panel5.Height = Panel5.Height + 10
            End If

        Else
            If Panel5.Height > 0 Then
                Panel5.Height = Panel5.Height - 10
            End If

        End If
    End Sub

    ''' <summary>
    ''' A height below 1 counts as fully shut, so the click opens the panel. Any other height,
    ''' including a panel still sliding, sets it to shut, and Timer2 then carries out the movement.
    ''' </summary>
    Private Sub KBPic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KBPic.Click

        If Panel5.Height < 1 Then

            DnUpFlag = "up"
            KBPic.Image = DnPic.Image
        Else
            DnUpFlag = "dn"
            KBPic.Image = UpPic.Image

        End If

    End Sub

    Private Sub ClaculatePic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClaculatePic.Click

        Calculate()

    End Sub

    ''' <summary>
    ''' Each click creates and shows a new FrmCal, so repeated clicks open several copies while this
    ''' form stays open.
    ''' </summary>
    Private Sub ClaculetorPic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClaculetorPic.Click
        Dim frm As New FrmCal
        frm.Show()
    End Sub

    Private Sub AboutPic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutPic.Click
        Dim frm As New FrmAbout
        frm.Show()
    End Sub

    Private Sub ClosePic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClosePic.Click
        ' Ends the whole application, closing every open form and not just this one.
        System.Windows.Forms.Application.Exit()
    End Sub

    ''' <summary>
    ''' Each picture button follows the same pattern: MouseDown shows its pressed image and a hint
    ''' in TTBLab, MouseUp restores the normal image and hides the hint, and the Click handler does
    ''' the work.
    ''' </summary>
    Private Sub LangPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LangPic.MouseDown
        LangPic.Image = LangPic2.Image
        TTBLab.Visible = True
        TTBLab.Text = "Arabic interface"
    End Sub

    Private Sub LangPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LangPic.MouseUp
        LangPic.Image = LangPic1.Image
        TTBLab.Visible = False
    End Sub

    Private Sub ClaculatePic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClaculatePic.MouseDown
        ClaculatePic.Image = ClaculatePic2.Image
        TTBLab.Visible = True
        TTBLab.Text = "Calculate"

    End Sub

    Private Sub ClaculatePic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClaculatePic.MouseUp
        ClaculatePic.Image = ClaculatePic1.Image
        TTBLab.Visible = False
    End Sub

    Private Sub ClaculetorPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClaculetorPic.MouseDown
        ClaculetorPic.Image = ClaculetorPic2.Image
        TTBLab.Visible = True
        TTBLab.Text = "Caculator"
    End Sub

    Private Sub ClaculetorPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClaculetorPic.MouseUp
        ClaculetorPic.Image = ClaculetorPic1.Image
        TTBLab.Visible = False
    End Sub

    Private Sub AboutPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AboutPic.MouseDown
        AboutPic.Image = AboutPic2.Image
        TTBLab.Visible = True
        TTBLab.Text = "About.."
    End Sub

    Private Sub AboutPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AboutPic.MouseUp
        AboutPic.Image = AboutPic1.Image
        TTBLab.Visible = False
    End Sub

    Private Sub ClosePic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClosePic.MouseDown
        ClosePic.Image = ClosePic2.Image
        TTBLab.Visible = True
        TTBLab.Text = "Quit !!"
    End Sub

    Private Sub ClosePic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClosePic.MouseUp
        ClosePic.Image = ClosePic1.Image
        TTBLab.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the image and hint for what a click would do from the current DnUpFlag: "up" offers
    ''' hiding and any other value offers showing.
    ''' </summary>
    Private Sub KBPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles KBPic.MouseDown
        If DnUpFlag = "up" Then
            KBPic.Image = DnPic.Image
            TTBLab.Text = "hide Key Board"
        Else
            KBPic.Image = UpPic.Image
            TTBLab.Text = "Show Key Board"
        End If
        TTBLab.Visible = True

    End Sub

    ''' <summary>
    ''' Picks the image from DnUpFlag as it stands when the button is released.
    ''' </summary>
    Private Sub KBPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles KBPic.MouseUp
        If DnUpFlag = "up" Then
            KBPic.Image = UpPic.Image
        Else
            KBPic.Image = DnPic.Image
        End If
        TTBLab.Visible = False
    End Sub

    ''' <summary>
    ''' Adds a keypad key's text to the end of the box whose name NowFlag holds; the empty-box
    ''' branch gives the same text as appending. The tests name distinct boxes, so at most one
    ''' matches, and if NowFlag names none of them the key is dropped. Writing Text fires that box's
    ''' TextChanged handler, so a key into DurTxt also updates DurMTxt, and keys into SDTxt or
    ''' SMoTxt pass through their range checks.
    ''' </summary>
    Sub KB(ByVal BtnValue As String)
        If NowFlag = "MounTxt" Then
            If MounTxt.Text <> "" Then
                MounTxt.Text = MounTxt.Text & BtnValue
            Else
                MounTxt.Text = BtnValue
            End If
        End If

        If NowFlag = "PerTxt" Then
            If PerTxt.Text <> "" Then
                PerTxt.Text = PerTxt.Text & BtnValue
            Else
                PerTxt.Text = BtnValue
            End If
        End If

        If NowFlag = "DurTxt" Then
            If DurTxt.Text <> "" Then
                DurTxt.Text = DurTxt.Text & BtnValue
            Else
                DurTxt.Text = BtnValue
            End If
        End If

        If NowFlag = "DurMTxt" Then
            If DurMTxt.Text <> "" Then
                DurMTxt.Text = DurMTxt.Text & BtnValue
            Else
                DurMTxt.Text = BtnValue
            End If
        End If
        If NowFlag = "SDTxt" Then
            If SDTxt.Text <> "" Then
                SDTxt.Text = SDTxt.Text & BtnValue
            Else
                SDTxt.Text = BtnValue
            End If
        End If
        If NowFlag = "SMoTxt" Then
            If SMoTxt.Text <> "" Then
                SMoTxt.Text = SMoTxt.Text & BtnValue
            Else
                SMoTxt.Text = BtnValue
            End If
        End If
        If NowFlag = "SYTxt" Then
            If SYTxt.Text <> "" Then
                SYTxt.Text = SYTxt.Text & BtnValue
            Else
                SYTxt.Text = BtnValue
            End If
        End If
        If NowFlag = "SalaryTxt" Then
            If SalaryTxt.Text <> "" Then
                SalaryTxt.Text = SalaryTxt.Text & BtnValue
            Else
                SalaryTxt.Text = BtnValue
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each digit button passes its own caption to KB, so changing a button's text changes what it
    ''' types.
    ''' </summary>
    Private Sub N7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles N7.Click
        KB(N7.Text)
    End Sub

    Private Sub N8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles N8.Click
        KB(N8.Text)
    End Sub

    Private Sub N9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles N9.Click
        KB(N9.Text)
    End Sub

    Private Sub N4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles N4.Click
        KB(N4.Text)
    End Sub

    Private Sub N5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles N5.Click
        KB(N5.Text)
    End Sub

    Private Sub N6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles N6.Click
        KB(N6.Text)
    End Sub

    Private Sub N1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles N1.Click
        KB(N1.Text)
    End Sub

    Private Sub N2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles N2.Click
        KB(N2.Text)
    End Sub

    Private Sub N3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles N3.Click
        KB(N3.Text)
    End Sub

    Private Sub N0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles N0.Click
        KB(N0.Text)
    End Sub
    Private Sub NP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NP.Click
        KB(NP.Text)
    End Sub

    Private Sub MounTxt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MounTxt.TextChanged

    End Sub

    ''' <summary>
    ''' Records this box in NowFlag and paints it red with the other seven maroon; each box's
    ''' GotFocus handler repeats this with itself in red. Nothing resets NowFlag when focus leaves,
    ''' so keypad, backspace and clear-this keep acting on the last focused box.
    ''' </summary>
    Private Sub MounTxt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MounTxt.GotFocus
        NowFlag = "MounTxt"
        MounTxt.ForeColor = Color.Red
        PerTxt.ForeColor = Color.Maroon
        DurTxt.ForeColor = Color.Maroon
        DurMTxt.ForeColor = Color.Maroon
        SDTxt.ForeColor = Color.Maroon
        SMoTxt.ForeColor = Color.Maroon
        SYTxt.ForeColor = Color.Maroon
        SalaryTxt.ForeColor = Color.Maroon
    End Sub

    Private Sub PerTxt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PerTxt.TextChanged

    End Sub

    Private Sub PerTxt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PerTxt.GotFocus
        NowFlag = "PerTxt"
        MounTxt.ForeColor = Color.Maroon
        PerTxt.ForeColor = Color.Red
        DurTxt.ForeColor = Color.Maroon
        DurMTxt.ForeColor = Color.Maroon
        SDTxt.ForeColor = Color.Maroon
        SMoTxt.ForeColor = Color.Maroon
        SYTxt.ForeColor = Color.Maroon
        SalaryTxt.ForeColor = Color.Maroon
    End Sub

    Private Sub DurTxt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DurTxt.GotFocus
        NowFlag = "DurTxt"
        MounTxt.ForeColor = Color.Maroon
        PerTxt.ForeColor = Color.Maroon
        DurTxt.ForeColor = Color.Red
        DurMTxt.ForeColor = Color.Maroon
        SDTxt.ForeColor = Color.Maroon
        SMoTxt.ForeColor = Color.Maroon
        SYTxt.ForeColor = Color.Maroon
        SalaryTxt.ForeColor = Color.Maroon
    End Sub

    Private Sub DurMTxt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DurMTxt.GotFocus
        NowFlag = "DurMTxt"
        MounTxt.ForeColor = Color.Maroon
        PerTxt.ForeColor = Color.Maroon
        DurTxt.ForeColor = Color.Maroon
        DurMTxt.ForeColor = Color.Red
        SDTxt.ForeColor = Color.Maroon
        SMoTxt.ForeColor = Color.Maroon
        SYTxt.ForeColor = Color.Maroon
        SalaryTxt.ForeColor = Color.Maroon
    End Sub

    Private Sub SDTxt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SDTxt.GotFocus
        NowFlag = "SDTxt"
        MounTxt.ForeColor = Color.Maroon
        PerTxt.ForeColor = Color.Maroon
        DurTxt.ForeColor = Color.Maroon
        DurMTxt.ForeColor = Color.Maroon
        SDTxt.ForeColor = Color.Red
        SMoTxt.ForeColor = Color.Maroon
        SYTxt.ForeColor = Color.Maroon
        SalaryTxt.ForeColor = Color.Maroon
    End Sub

    Private Sub SMoTxt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMoTxt.TextChanged
        ' Any change turns the box back to maroon, so the red focus mark lasts only until the
        ' first edit.
        SMoTxt.ForeColor = Color.Maroon
        ' A month of 13 or more empties the box.
        If Val(SMoTxt.Text) >= 13 Then
            SMoTxt.Text = ""
        End If
        ' Two or more characters select the text in SYTxt without moving focus.
        If Len(SMoTxt.Text) >= 2 Then
            SYTxt.SelectAll()
        End If
    End Sub

    Private Sub SMoTxt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMoTxt.GotFocus
        NowFlag = "SMoTxt"
        MounTxt.ForeColor = Color.Maroon
        PerTxt.ForeColor = Color.Maroon
        DurTxt.ForeColor = Color.Maroon
        DurMTxt.ForeColor = Color.Maroon
        SDTxt.ForeColor = Color.Maroon
        SMoTxt.ForeColor = Color.Red
        SYTxt.ForeColor = Color.Maroon
        SalaryTxt.ForeColor = Color.Maroon
    End Sub

    Private Sub SYTxt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SYTxt.GotFocus
        NowFlag = "SYTxt"
        MounTxt.ForeColor = Color.Maroon
        PerTxt.ForeColor = Color.Maroon
        DurTxt.ForeColor = Color.Maroon
        DurMTxt.ForeColor = Color.Maroon
        SDTxt.ForeColor = Color.Maroon
        SMoTxt.ForeColor = Color.Maroon
        SYTxt.ForeColor = Color.Red
        SalaryTxt.ForeColor = Color.Maroon
    End Sub

    Private Sub SYTxt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SYTxt.TextChanged
        SYTxt.ForeColor = Color.Maroon
    End Sub

    Private Sub BackSpaceBTN_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        TTBLab.Visible = True
        TTBLab.Text = "Back Space"

    End Sub

    Private Sub LangPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LangPic.Click
        ' Opens a new frmarabic on each click and leaves this form open.
        Dim frm As New frmarabic
        frm.Show()
    End Sub

    Private Sub BackImg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackImg.Click
        ' Removes the last character of the box NowFlag names. The non-empty test is needed
        ' because Mid with a length of -1 raises an error.
        If NowFlag = "MounTxt" And MounTxt.Text <> "" Then
            MounTxt.Text = Mid(MounTxt.Text, 1, Len(MounTxt.Text) - 1)
        End If
        If NowFlag = "PerTxt" And PerTxt.Text <> "" Then
            PerTxt.Text = Mid(PerTxt.Text, 1, Len(PerTxt.Text) - 1)
        End If
        If NowFlag = "DurTxt" And DurTxt.Text <> "" Then
            DurTxt.Text = Mid(DurTxt.Text, 1, Len(DurTxt.Text) - 1)
        End If
        If NowFlag = "DurMTxt" And DurMTxt.Text <> "" Then
            DurMTxt.Text = Mid(DurMTxt.Text, 1, Len(DurMTxt.Text) - 1)
        End If
        If NowFlag = "SDTxt" And SDTxt.Text <> "" Then
            SDTxt.Text = Mid(SDTxt.Text, 1, Len(SDTxt.Text) - 1)
        End If
        If NowFlag = "SMoTxt" And SMoTxt.Text <> "" Then
            SMoTxt.Text = Mid(SMoTxt.Text, 1, Len(SMoTxt.Text) - 1)
        End If
        If NowFlag = "SYTxt" And SYTxt.Text <> "" Then
            SYTxt.Text = Mid(SYTxt.Text, 1, Len(SYTxt.Text) - 1)
        End If
        If NowFlag = "SalaryTxt" And SalaryTxt.Text <> "" Then
            SalaryTxt.Text = Mid(SalaryTxt.Text, 1, Len(SalaryTxt.Text) - 1)
        End If
    End Sub

    Private Sub BackImg_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BackImg.MouseDown
        TTBLab.Visible = True
        TTBLab.Text = "Back Space"
        BackImg.Image = BackImg1.Image
    End Sub

    Private Sub ClearAllImg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearAllImg.Click
        ' Empties all eight boxes and leaves the result labels as they were. Clearing DurTxt stops
        ' at its handler's empty test, and clearing DurMTxt gives Val 0, so neither writes the
        ' other back.
        MounTxt.Text = ""
        PerTxt.Text = ""
        DurTxt.Text = ""
        DurMTxt.Text = ""
        SDTxt.Text = ""
        SMoTxt.Text = ""
        SYTxt.Text = ""
        SalaryTxt.Text = ""
    End Sub


    Private Sub ClearAllImg_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClearAllImg.MouseDown
        TTBLab.Visible = True
        TTBLab.Text = "Clear All"
        ClearAllImg.Image = ClearAllImg1.Image
    End Sub

    Private Sub ClearAllImg_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClearAllImg.MouseUp
        TTBLab.Visible = False
        ClearAllImg.Image = ClearAllImg0.Image

    End Sub
    Private Sub BackImg_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BackImg.MouseUp
        TTBLab.Visible = False
        BackImg.Image = BackImg0.Image

    End Sub

    Private Sub ClearThsImg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearThsImg.Click

        ' Empties only the box NowFlag names. As with backspace, the change fires that box's
        ' TextChanged handler.
        If NowFlag = "MounTxt" And MounTxt.Text <> "" Then
            MounTxt.Text = ""
        End If
        If NowFlag = "PerTxt" And PerTxt.Text <> "" Then
            PerTxt.Text = ""
        End If
        If NowFlag = "DurTxt" And DurTxt.Text <> "" Then
            DurTxt.Text = ""
        End If
        If NowFlag = "DurMTxt" And DurMTxt.Text <> "" Then
            DurMTxt.Text = ""
        End If
        If NowFlag = "SDTxt" And SDTxt.Text <> "" Then
            SDTxt.Text = ""
        End If
        If NowFlag = "SMoTxt" And SMoTxt.Text <> "" Then
            SMoTxt.Text = ""
        End If
        If NowFlag = "SYTxt" And SYTxt.Text <> "" Then
            SYTxt.Text = ""
        End If
        If NowFlag = "SalaryTxt" And SalaryTxt.Text <> "" Then
            SalaryTxt.Text = ""
        End If
    End Sub


    Private Sub ClearThsImg_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClearThsImg.MouseDown
        TTBLab.Visible = True
        TTBLab.Text = "Clear this number"
        ClearThsImg.Image = ClearThsImg1.Image

    End Sub

    Private Sub ClearThsImg_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClearThsImg.MouseUp
        TTBLab.Visible = False
        ClearThsImg.Image = ClearThsImg0.Image
    End Sub

    Private Sub SalaryTxt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalaryTxt.GotFocus
        NowFlag = "SalaryTxt"
        MounTxt.ForeColor = Color.Maroon
        PerTxt.ForeColor = Color.Maroon
        DurTxt.ForeColor = Color.Maroon
        DurMTxt.ForeColor = Color.Maroon
        SDTxt.ForeColor = Color.Maroon
        SMoTxt.ForeColor = Color.Maroon
        SYTxt.ForeColor = Color.Maroon
        SalaryTxt.ForeColor = Color.Red
    End Sub
    Private Sub SDTxt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SDTxt.TextChanged
        SDTxt.ForeColor = Color.Maroon
        ' A day of 32 or more empties the box. Two characters then select the text in SMoTxt,
        ' without moving focus.
        If Val(SDTxt.Text) >= 32 Then
            SDTxt.Text = ""
        End If
        If Len(SDTxt.Text) >= 2 Then
            SMoTxt.SelectAll()
        End If
    End Sub

    Private Sub UpPic_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpPic.ParentChanged

    End Sub

    Private Sub KBPic_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KBPic.ParentChanged

    End Sub
End Class
End Namespace
