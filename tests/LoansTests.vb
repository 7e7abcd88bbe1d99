Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The desktop loan calculator (src/Loans) on its real forms, shown under Xvfb in this process.
''' </summary>
Public Class LoansTests
    Implements IDisposable

    ' 7 . 5 on the first calculator of the run, before any other test has pressed a key.
    Private Shared FirstCalculatorEntry As String

    Public Sub New()
        If FirstCalculatorEntry Is Nothing Then
            Dim cal As Form = Shown(New Global.Loans.FrmCal())
            FirstCalculatorEntry = Press(cal, "7", ".", "5")
            Press(cal, "C")
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
    End Sub

    ' The forms give their controls no Name, so a control is found by its field.
    Private Shared Function Ctl(f As Form, name As String) As Control
        Return f.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(f, Nothing)
    End Function

    ' A click on a picture or a key, as the user's (picture boxes have no PerformClick).
    Private Shared Sub Tap(f As Form, ParamArray names() As String)
        For Each name In names
            GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Ctl(f, name), New Object() {EventArgs.Empty})
        Next
    End Sub

    ' Runs the message loop (timers, focus) until ok holds, for at most 5 seconds.
    Private Shared Function Until(ok As Func(Of Boolean)) As Boolean
        Dim limit As DateTime = DateTime.Now.AddSeconds(5)
        Do Until ok() OrElse DateTime.Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return ok()
    End Function

    Private Shared Function Shown(f As Form) As Form
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function BothForms() As Form()
        Return {Shown(New Global.Loans.frmarabic()), Shown(New Global.Loans.frmEnglish())}
    End Function

    ' Presses FrmCal's keys by their captions and gives the entry box.
    Private Shared Function Press(cal As Form, ParamArray keys() As String) As String
        For Each k In keys
            cal.Controls.OfType(Of Button)().Single(Function(b) b.Visible AndAlso b.Text = k).PerformClick()
        Next
        Return Ctl(cal, "TxtRslt").Text
    End Function

    ' Calculate with the designer defaults (120000 at 0.056, 5 years, 60 months, salary 6400), then
    ' with every box emptied.
    <Fact>
    Public Sub FlatInterestFiguresInArabicAndEnglish()
        For Each f In BothForms()
            Tap(f, "ClaculatePic")
            Dim shown = {"MpyLab", "MallLab", "TotalLab", "PayPMLab", "SalaryLab", "FinishDateLab"}.Select(Function(n) Ctl(f, n).Text)
            Assert.Equal({"6720", "33600", "153600", "2560", "3840", "2008/12/12"}, shown)
            Tap(f, "ClearAllImg", "ClaculatePic")
            Assert.Equal("0", Ctl(f, "MallLab").Text)
        Next
    End Sub

    ' Typing in one box sets the other, and the box typed in keeps what was typed.
    <Fact>
    Public Sub YearsAndMonthsKeepEachOtherInStep()
        For Each f In BothForms()
            Ctl(f, "DurMTxt").Focus()
            Assert.True(Until(Function() Ctl(f, "DurMTxt").ForeColor = Drawing.Color.Red))
            Ctl(f, "DurMTxt").Text = "30"
            Assert.Equal({"2", "30"}, {Ctl(f, "DurTxt").Text, Ctl(f, "DurMTxt").Text})
            Ctl(f, "DurTxt").Focus()
            Assert.True(Until(Function() Ctl(f, "DurTxt").ForeColor = Drawing.Color.Red))
            Ctl(f, "DurTxt").Text = "2.5"
            Assert.Equal({"2.5", "30"}, {Ctl(f, "DurTxt").Text, Ctl(f, "DurMTxt").Text})
            Ctl(f, "DurTxt").Text = "5"
            Assert.Equal("60", Ctl(f, "DurMTxt").Text)
        Next
    End Sub

    ' The on-screen keypad slides open and shut and types into the focused box.
    <Fact>
    Public Sub KeypadShowsTypesClearsAndHides()
        For Each f In BothForms()
            Dim pad As Control = Ctl(f, "Panel5")
            Tap(f, "KBPic")
            Assert.True(Until(Function() pad.Height = 0))
            Tap(f, "KBPic")
            Assert.True(Until(Function() pad.Height >= 131))
            Ctl(f, "SalaryTxt").Focus()
            Assert.True(Until(Function() Ctl(f, "SalaryTxt").ForeColor = Drawing.Color.Red))
            Tap(f, "N1", "NP", "N5")
            Assert.Equal("64001.5", Ctl(f, "SalaryTxt").Text)
            Tap(f, "BackImg")
            Assert.Equal("64001.", Ctl(f, "SalaryTxt").Text)
            Tap(f, "ClearThsImg")
            Assert.Equal("", Ctl(f, "SalaryTxt").Text)
            Assert.Equal("120000", Ctl(f, "MounTxt").Text)
            Tap(f, "ClearAllImg")
            Assert.All({"MounTxt", "PerTxt", "DurTxt", "DurMTxt", "SDTxt", "SMoTxt", "SYTxt"}, Sub(n) Assert.Equal("", Ctl(f, n).Text))
            Tap(f, "KBPic")
            Assert.True(Until(Function() pad.Height = 0))
        Next
    End Sub

    ' Today's date and the running clock; language, About, calculator and Close pictures.
    <Fact>
    Public Sub ToolbarOpensTheOtherFormsAndCloseEndsTheProgram()
        Dim ar As Form = Shown(New Global.Loans.frmarabic())
        Assert.Equal(Now.Year & "/" & Now.Month & "/" & Now.Day, Ctl(ar, "CurrntLab").Text)
        Assert.True(Until(Function() Ctl(ar, "TimeLab").Text Like "*#:*#:*#"))
        Tap(ar, "LangPic")
        Dim en As Form = Application.OpenForms.OfType(Of Global.Loans.frmEnglish)().Single()
        Assert.True(Until(Function() Ctl(en, "TimeLab").Text Like "*#:*#:*#"))
        Tap(en, "LangPic")
        Assert.Equal(2, Application.OpenForms.OfType(Of Global.Loans.frmarabic)().Count())
        Tap(ar, "AboutPic", "ClaculetorPic")
        Assert.Single(Application.OpenForms.OfType(Of Global.Loans.FrmAbout)())
        Assert.Single(Application.OpenForms.OfType(Of Global.Loans.FrmCal)())
        Tap(en, "ClosePic")
        Assert.True(Until(Function() Application.OpenForms.Count = 0))
    End Sub

    ' Each key of FrmCal, the functions applied on "=".
    <Fact>
    Public Sub CalculatorWorksEachOperation()
        Dim cal As Form = Shown(New Global.Loans.FrmCal())
        Assert.Equal("15", Press(cal, "1", "2", "+", "3", "="))
        Assert.Equal("9", Press(cal, "1", "2", "-", "3", "="))
        Assert.Equal("36", Press(cal, "1", "2", "×", "3", "="))
        Assert.Equal("3.75", Press(cal, "7", ".", "5", "÷", "2", "="))
        Assert.Equal("2", Press(cal, "1", "7", "Mod", "5", "="))
        Assert.Equal("1024", Press(cal, "2", "x^y", "1", "0", "="))
        Assert.Equal("12.5", Press(cal, "2", "5", "%", "2", "0", "0", "="))
        Assert.Equal("2", Press(cal, "1", "0", "0", "log", "="))
        Assert.Equal("3", Press(cal, "9", "√", "="))
        Assert.Equal(Math.Sin(1), Val(Press(cal, "1", "sin", "=")), 10)
        Assert.Equal(Math.Cos(1), Val(Press(cal, "1", "cos", "=")), 10)
        Assert.Equal(Math.Tan(1), Val(Press(cal, "1", "tan", "=")), 10)
        Assert.Equal(Math.Log(2), Val(Press(cal, "2", "ln", "=")), 10)
        Assert.Equal(Math.E, Val(Press(cal, "1", "exp", "=")), 10)
        Press(cal, "1", "2", "+", "3", "CE")
        Assert.Equal({"", "12", "+"}, {Ctl(cal, "TxtRslt").Text, Ctl(cal, "No1Lab").Text, Ctl(cal, "OpLab").Text})
        Press(cal, "4", "C")
        Assert.Equal({"", "", "", ""}, {Ctl(cal, "TxtRslt").Text, Ctl(cal, "No1Lab").Text, Ctl(cal, "OpLab").Text, Ctl(cal, "No2Lab").Text})
    End Sub

    ' A fresh calculator takes the first "." of an operand and ignores a second; the next operand
    ' and a cleared calculator take one again.
    <Fact>
    Public Sub CalculatorTakesOnePointPerOperand()
        Assert.Equal("7.5", FirstCalculatorEntry)
        Dim cal As Form = Shown(New Global.Loans.FrmCal())
        Assert.Equal("7.5", Press(cal, "7", ".", ".", "5"))
        Assert.Equal("8", Press(cal, "+", ".", "5", "="))
        Assert.Equal(".5", Press(cal, "C", "7", ".", "C", ".", "5"))
        Press(cal, "C")
    End Sub

    ' "=" shows the whole sum in the labels; the next digit starts a new calculation, an operator
    ' goes on from the result.
    <Fact>
    Public Sub EqualsShowsTheSumAndTheNextDigitStartsAfresh()
        Dim cal As Form = Shown(New Global.Loans.FrmCal())
        Press(cal, "1", "2", "+", "3", "=")
        Dim labels = {"No1Lab", "OpLab", "No2Lab", "EqLab"}
        Assert.Equal({"12", "+", "3", "="}, labels.Select(Function(n) Ctl(cal, n).Text))
        Assert.Equal("4", Press(cal, "4"))
        Assert.Equal({"", ""}, {Ctl(cal, "No1Lab").Text, Ctl(cal, "EqLab").Text})
        Assert.Equal("5", Press(cal, "+", "1", "="))
        Assert.Equal("30", Press(cal, "×", "6", "="))
        ' operators in a row: each works out the one before; a second key replaces the first
        Assert.Equal("35", Press(cal, "+", "3", "+", "2", "="))
        Assert.Equal("70", Press(cal, "+", "×", "2", "="))
    End Sub

    ' A function moves its number to the second label and names itself: log is base 10, ln natural.
    <Fact>
    Public Sub FunctionsShowTheirNumberAndName()
        Dim cal As Form = Shown(New Global.Loans.FrmCal())
        Press(cal, "1", "0", "0", "log", "=")
        Assert.Equal({"", "100", " اللوغاريتم"}, {Ctl(cal, "No1Lab").Text, Ctl(cal, "No2Lab").Text, Ctl(cal, "OpNameLab").Text})
        Press(cal, "2", "ln", "=")
        Assert.Equal(" اللوغاريتم الطبيعي", Ctl(cal, "OpNameLab").Text)
    End Sub

    ' The instalment is rounded to two decimals and that rounded figure comes off the salary; the
    ' interest still counts whole years.
    <Fact>
    Public Sub InstalmentIsRoundedBeforeItComesOffTheSalary()
        For Each f In BothForms()
            Ctl(f, "DurMTxt").Text = "7"
            Tap(f, "ClaculatePic")
            Assert.Equal({"33600", "21942.86", "-15542.86"}, {Ctl(f, "MallLab").Text, Ctl(f, "PayPMLab").Text, Ctl(f, "SalaryLab").Text})
        Next
    End Sub

    ' Months under a year, and empty or unreadable years, leave the other box as it is.
    <Fact>
    Public Sub DurationBoxesIgnoreWhatTheyCannotConvert()
        For Each f In BothForms()
            Ctl(f, "DurMTxt").Text = "6"
            Assert.Equal("5", Ctl(f, "DurTxt").Text)
            Ctl(f, "DurTxt").Text = ""
            Ctl(f, "DurTxt").Text = "."
            Assert.Equal("6", Ctl(f, "DurMTxt").Text)
        Next
    End Sub

    ' The start day is emptied from 32 up, the start month from 13 up.
    <Fact>
    Public Sub StartDateBoxesEmptyWhenOutOfRange()
        For Each f In BothForms()
            Ctl(f, "SDTxt").Text = "31"
            Ctl(f, "SMoTxt").Text = "13"
            Assert.Equal({"31", ""}, {Ctl(f, "SDTxt").Text, Ctl(f, "SMoTxt").Text})
            Ctl(f, "SDTxt").Text = "32"
            Assert.Equal("", Ctl(f, "SDTxt").Text)
        Next
    End Sub

    ' Backspace and clear on an empty focused box change nothing.
    <Fact>
    Public Sub KeypadLeavesAnEmptyBoxAlone()
        For Each f In BothForms()
            Ctl(f, "PerTxt").Focus()
            Assert.True(Until(Function() Ctl(f, "PerTxt").ForeColor = Drawing.Color.Red))
            Tap(f, "ClearThsImg", "BackImg", "ClearThsImg")
            Assert.Equal({"", "120000"}, {Ctl(f, "PerTxt").Text, Ctl(f, "MounTxt").Text})
        Next
    End Sub
End Class
