' Runs a two-operand calculator form. Digit and point buttons build the current operand as text in
' TxtRslt and keep its Val in Num1 or Num2. Operator buttons go through SecOp, and "=" works out
' the result in Buteql_Click. Num1 doubles as a mode flag: while it holds -1, typed input belongs
' to the right operand Num2 and the left operand waits in Num3. Equal marks that a result is
' showing, so the next digit or point starts a fresh calculation, and Point allows one decimal
' point per operand.
Imports WELNONO
Namespace Global.Loans
Public Class FrmCal

    Public Sub New()
        MyBase.New()

        '    This call is required by the Windows Form Designer.
        InitializeComponent()

        '    Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Every digit handler below repeats this body with its own button's text. The button text is
    ''' appended to the display and the whole display is re-read with Val, so pressing 1 then 2
    ''' gives TxtRslt "12" and Num1 = 12.
    ''' </summary>
    Private Sub Btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn1.Click
        ' A result from "=" is still showing, so this digit begins a new calculation: operands,
        ' operator and display are emptied before the digit is added.
        If Equal = True Then
            Equal = False
            Num1 = 0
            Num2 = 0
            Op = ""
            Num3 = 0
            TxtRslt.Text = ""
            No1Lab.Text = ""
            No1Lab.Text = ""
            EqLab.Text = ""
        End If

        ' -1 is the mode SecOp sets while an operator is pending, so the digit extends the right
        ' operand instead of the left.
        If Num1 = -1 Then
            TxtRslt.Text = TxtRslt.Text & Btn1.Text
            Num2 = Val(TxtRslt.Text)
        Else
            TxtRslt.Text = TxtRslt.Text & Btn1.Text
            Num1 = Val(TxtRslt.Text)
        End If
        ' No2Lab shows Num2, which stays 0 while the left operand is being typed.
        No2Lab.Text = Num2
    End Sub

    ''' <summary>
    ''' Same steps as Btn1_Click, using But2's text.
    ''' </summary>
    Private Sub But2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But2.Click
        If Equal = True Then
            Equal = False
            Num1 = 0
            Num2 = 0
            Op = ""
            Num3 = 0
            TxtRslt.Text = ""
            No1Lab.Text = ""
            No1Lab.Text = ""
            EqLab.Text = ""
        End If

        If Num1 = -1 Then
            TxtRslt.Text = TxtRslt.Text & But2.Text
            Num2 = Val(TxtRslt.Text)
        Else
            TxtRslt.Text = TxtRslt.Text & But2.Text
            Num1 = Val(TxtRslt.Text)
        End If
        No2Lab.Text = Num2
    End Sub

    Private Sub But3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But3.Click
        If Equal = True Then
            Equal = False
            Num1 = 0
            Num2 = 0
            Op = ""
            Num3 = 0
            TxtRslt.Text = ""
            No1Lab.Text = ""
            No1Lab.Text = ""
            EqLab.Text = ""
        End If

        If Num1 = -1 Then
            TxtRslt.Text = TxtRslt.Text & But3.Text
            Num2 = Val(TxtRslt.Text)
        Else
            TxtRslt.Text = TxtRslt.Text & But3.Text
            Num1 = Val(TxtRslt.Text)
        End If
        No2Lab.Text = Num2
    End Sub

    Private Sub But4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But4.Click
        If Equal = True Then
            Equal = False
            Num1 = 0
            Num2 = 0
            Op = ""
            Num3 = 0
            TxtRslt.Text = ""
            No1Lab.Text = ""
            No1Lab.Text = ""
            EqLab.Text = ""
        End If

        If Num1 = -1 Then
            TxtRslt.Text = TxtRslt.Text & But4.Text
            Num2 = Val(TxtRslt.Text)
        Else
            TxtRslt.Text = TxtRslt.Text & But4.Text
            Num1 = Val(TxtRslt.Text)
        End If
        No2Lab.Text = Num2
    End Sub

    Private Sub But5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But5.Click
        If Equal = True Then
            Equal = False
            Num1 = 0
            Num2 = 0
            Op = ""
            Num3 = 0
            TxtRslt.Text = ""
            No1Lab.Text = ""
            No1Lab.Text = ""
            EqLab.Text = ""
        End If

        If Num1 = -1 Then
            TxtRslt.Text = TxtRslt.Text & But5.Text
            Num2 = Val(TxtRslt.Text)
        Else
            TxtRslt.Text = TxtRslt.Text & But5.Text
            Num1 = Val(TxtRslt.Text)
        End If
        No2Lab.Text = Num2
    End Sub

    Private Sub But6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But6.Click
        If Equal = True Then
            Equal = False
            Num1 = 0
            Num2 = 0
            Op = ""
            Num3 = 0
            TxtRslt.Text = ""
            No1Lab.Text = ""
            No1Lab.Text = ""
            EqLab.Text = ""
        End If

        If Num1 = -1 Then
            TxtRslt.Text = TxtRslt.Text & But6.Text
            Num2 = Val(TxtRslt.Text)
        Else
            TxtRslt.Text = TxtRslt.Text & But6.Text
            Num1 = Val(TxtRslt.Text)
        End If
        No2Lab.Text = Num2
    End Sub

    Private Sub But7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But7.Click
        If Equal = True Then
            Equal = False
            Num1 = 0
            Num2 = 0
            Op = ""
            Num3 = 0
            TxtRslt.Text = ""
            No1Lab.Text = ""
            No1Lab.Text = ""
            EqLab.Text = ""
        End If

        If Num1 = -1 Then
            TxtRslt.Text = TxtRslt.Text & But7.Text
            Num2 = Val(TxtRslt.Text)
        Else
            TxtRslt.Text = TxtRslt.Text & But7.Text
            Num1 = Val(TxtRslt.Text)
        End If
        No2Lab.Text = Num2
    End Sub

    Private Sub But8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But8.Click
        If Equal = True Then
            Equal = False
            Num1 = 0
            Num2 = 0
            Op = ""
            Num3 = 0
            TxtRslt.Text = ""
            No1Lab.Text = ""
            No1Lab.Text = ""
            EqLab.Text = ""
        End If

        If Num1 = -1 Then
            TxtRslt.Text = TxtRslt.Text & But8.Text
            Num2 = Val(TxtRslt.Text)
        Else
            TxtRslt.Text = TxtRslt.Text & But8.Text
            Num1 = Val(TxtRslt.Text)
        End If
        No2Lab.Text = Num2
    End Sub


    Private Sub But9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But9.Click
        If Equal = True Then
            Equal = False
            Num1 = 0
            Num2 = 0
            Op = ""
            Num3 = 0
            TxtRslt.Text = ""
            No1Lab.Text = ""
            No1Lab.Text = ""
            EqLab.Text = ""
        End If
        If Num1 = -1 Then
            TxtRslt.Text = TxtRslt.Text & But9.Text
            Num2 = Val(TxtRslt.Text)
        Else
            TxtRslt.Text = TxtRslt.Text & But9.Text
            Num1 = Val(TxtRslt.Text)
        End If
        No2Lab.Text = Num2
    End Sub

    ''' <summary>
    ''' Same steps as the other digit handlers; a leading 0 stays in the text, but Val drops it, so
    ''' "05" gives 5.
    ''' </summary>
    Private Sub But0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles But0.Click
        If Equal = True Then
            Equal = False
            Num1 = 0
            Num2 = 0
            Op = ""
            Num3 = 0
            TxtRslt.Text = ""
            No1Lab.Text = ""
            No1Lab.Text = ""
            EqLab.Text = ""
        End If

        If Num1 = -1 Then
            TxtRslt.Text = TxtRslt.Text & But0.Text
            Num2 = Val(TxtRslt.Text)
        Else
            TxtRslt.Text = TxtRslt.Text & But0.Text
            Num1 = Val(TxtRslt.Text)
        End If
        No2Lab.Text = Num2
    End Sub


    Private Sub FrmCal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Each operator button only passes its symbol to SecOp, and that symbol must match a Case in
    ''' Buteql_Click, or "=" leaves the display unchanged.
    ''' </summary>
    Private Sub Butpls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butpls.Click
        SecOp("+")
    End Sub
    ''' <summary>
    ''' Moves the finished left operand into Num3, records the operator and switches input to the
    ''' right operand. Unary keys such as sqr also come through here, and "=" ignores their right
    ''' operand. Example: 5 then "+" leaves Num3 = 5, Num1 = -1, Op = "+", an empty display and
    ''' No1Lab "5".
    ''' </summary>
    Private Sub SecOp(ByVal SOp As String)
        ' An operator still pending (Num1 = -1) is worked out first, so 5 + 3 + 2 goes on from 8;
        ' with no right operand typed yet, the new operator takes its place.
        If Num1 = -1 Then
            ' An empty display means no right operand yet, so Num1 is put back from Num3 for the
            ' next line to keep. For example, 5 then "+" then "-" gives Num3 = 5 with Op "-".
            If TxtRslt.Text = "" Then Num1 = Num3 Else Buteql_Click(Nothing, Nothing)
        End If
        ' Num3 now holds the left operand, whether it was typed, carried over from an earlier
        ' result, or just worked out by Buteql_Click.
        Num3 = Num1
        ' Every digit and point handler tests Num1 = -1 to send input into Num2 instead of
        ' Num1, so this value has to match that test.
        Num1 = -1
        Num2 = 0
        Op = SOp
        TxtRslt.Text = ""
        ' No1Lab and OpLab echo the left operand and the operator above the display.
        No1Lab.Text = Num3
        OpLab.Text = SOp
        Point = True
        ' After "=", the operand typed next goes on from the result instead of starting afresh.
        Equal = False
    End Sub


    ''' <summary>
    ''' Applies Op with Num3 as the left operand and Num2 as the right, writes the result to TxtRslt
    ''' and shows the operation's name in OpNameLab. SecOp also calls it with Nothing for both
    ''' arguments; neither argument is read.
    ''' </summary>
    Private Sub Buteql_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buteql.Click
        EqLab.Text = "="
        ' With Op empty, no Case matches, so the display keeps the typed number and Val below
        ' makes it the result.
        Select Case Op
            Case "+"
                TxtRslt.Text = Num2 + Num3
                OpNameLab.Text = " عملية الجمع"
            Case "-"
                TxtRslt.Text = Num3 - Num2
                OpNameLab.Text = " عملية الطرح"
            Case "×"
                TxtRslt.Text = Num3 * Num2
                OpNameLab.Text = " عملية الضرب"
            Case "÷"
                ' Floating division: 7 ÷ 2 = gives 3.5.
                TxtRslt.Text = Num3 / Num2
                OpNameLab.Text = " عملية القسمة"
            ' This key gives the remainder, not integer division: 17 \ 5 = gives 2.
            Case "\"
                TxtRslt.Text = Num3 Mod Num2
                OpNameLab.Text = " باقي القسمة"
            Case "^"
                ' Num3 raised to the power Num2: 2 ^ 10 = gives 1024.
                TxtRslt.Text = Num3 ^ Num2
                OpNameLab.Text = " الرفع لأس"
            ' Num3 as a percentage of Num2: 25 % 200 = gives 12.5.
            Case "%"
                TxtRslt.Text = (Num3 / Num2) * 100
                OpNameLab.Text = " النسبة المئوية"
            ' The unary cases use only Num3, the operand typed before the key, and move its echo
            ' from No1Lab to No2Lab; 9 sqr = gives 3. Math.Sin, Cos and Tan take the angle in
            ' radians.
            Case "sqr"
                TxtRslt.Text = Math.Sqrt(Num3)
                OpNameLab.Text = " الجذر التربيعي"
                No2Lab.Text = No1Lab.Text
                No1Lab.Text = ""
            Case "sin"
                TxtRslt.Text = Math.Sin(Num3)
                OpNameLab.Text = " جيب الزاوية"
                No2Lab.Text = No1Lab.Text
                No1Lab.Text = ""
            Case "cos"
                TxtRslt.Text = Math.Cos(Num3)
                OpNameLab.Text = "جيب تمام الزاوية"
                No2Lab.Text = No1Lab.Text
                No1Lab.Text = ""
            Case "tan"
                TxtRslt.Text = Math.Tan(Num3)
                OpNameLab.Text = " ظل الزاوية"
                No2Lab.Text = No1Lab.Text
                No1Lab.Text = ""
            Case "log"
                TxtRslt.Text = Math.Log10(Num3)
                OpNameLab.Text = " اللوغاريتم"
                No2Lab.Text = No1Lab.Text
                No1Lab.Text = ""
            ' "len" gives the natural logarithm through Math.Log, while "log" gives base 10
            ' through Math.Log10.
            Case "len"
                TxtRslt.Text = Math.Log(Num3)
                OpNameLab.Text = " اللوغاريتم الطبيعي"
                No2Lab.Text = No1Lab.Text
                No1Lab.Text = ""
            Case "exp"
                TxtRslt.Text = Math.Exp(Num3)
                OpNameLab.Text = " الأس الأساس"
                No2Lab.Text = No1Lab.Text
                No1Lab.Text = ""
        End Select
        ' Clears the operands and sets Equal. The next digit then resets the whole state through
        ' the Equal branch of the digit handlers, while an operator key starts from the result left
        ' in Num1.
        Num3 = 0
        Num2 = 0
        Num1 = Val(TxtRslt.Text)
        Equal = True
        ' Point is re-armed so the next operand may take a decimal point.
        Point = True
    End Sub

    Private Sub Butmin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butmin.Click
        SecOp("-")
    End Sub

    Private Sub Butprod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butprod.Click
        SecOp("×")
    End Sub

    Private Sub Butmod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butmod.Click
        SecOp("\")
    End Sub

    Private Sub Butdvide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butdvide.Click
        SecOp("÷")
    End Sub

    Private Sub Butsq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsq.Click
        SecOp("^")
    End Sub

    Private Sub Butper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butper.Click
        SecOp("%")
    End Sub

    Private Sub Butsqr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsqr.Click
        SecOp("sqr")
    End Sub

    Private Sub Butsin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsin.Click
        SecOp("sin")
    End Sub

    Private Sub Butcos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butcos.Click
        SecOp("cos")
    End Sub

    Private Sub Buttan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttan.Click
        SecOp("tan")
    End Sub

    Private Sub Butlen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butlen.Click
        SecOp("len")
    End Sub

    Private Sub Butlog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butlog.Click
        SecOp("log")
    End Sub

    Private Sub Butexp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butexp.Click
        SecOp("exp")
    End Sub

    ''' <summary>
    ''' Full clear of the numbers, operator, point flag and expression labels; OpNameLab and Equal
    ''' are left as they were.
    ''' </summary>
    Private Sub Butc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butc.Click
        TxtRslt.Text = ""
        Num1 = 0
        Num2 = 0
        Op = ""
        Num3 = 0
        No1Lab.Text = ""
        No2Lab.Text = ""
        OpLab.Text = ""
        EqLab.Text = ""
        Point = True
    End Sub

    ''' <summary>
    ''' Clears the numbers, operator, display and point flag like Butc_Click, but every label keeps
    ''' what it showed.
    ''' </summary>
    Private Sub Butm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butm.Click
        TxtRslt.Text = ""
        Num1 = 0
        Num2 = 0
        Op = ""
        Num3 = 0
        Point = True
    End Sub



    ''' <summary>
    ''' Works like a digit key, guarded by Point. With an empty operand the text becomes "." and Val
    ''' gives 0; a following 5 makes ".5", read as 0.5.
    ''' </summary>
    Private Sub ButPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButPoint.Click
        If Equal = True Then
            Equal = False
            Num1 = 0
            Num2 = 0
            Op = ""
            Num3 = 0
            TxtRslt.Text = ""
            No1Lab.Text = ""
            No1Lab.Text = ""
            EqLab.Text = ""
        End If
        ' Point is cleared after the first press, so a second point in the same operand adds
        ' nothing. SecOp, "=", C and CE set it back to True for the next operand.
        If Point = True Then
            If Num1 = -1 Then
                TxtRslt.Text = TxtRslt.Text & ButPoint.Text
                Num2 = Val(TxtRslt.Text)
                Point = False
            Else
                TxtRslt.Text = TxtRslt.Text & ButPoint.Text
                Num1 = Val(TxtRslt.Text)
                Point = False
            End If
        End If
        ' No2Lab is refreshed even when Point blocks a second point.
        No2Lab.Text = Num2

    End Sub


    Private Sub CloseImg_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseImg.ParentChanged

    End Sub

    Private Sub CloseImg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseImg.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' MouseDown and MouseMove show the CloseImg2 picture and MouseUp brings back CloseImg1, so the
    ''' pressed look also appears whenever the pointer moves over the image.
    ''' </summary>
    Private Sub CloseImg_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CloseImg.MouseDown
        CloseImg.Image = CloseImg2.Image
    End Sub

    Private Sub CloseImg_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CloseImg.MouseUp
        CloseImg.Image = CloseImg1.Image
    End Sub

    Private Sub CloseImg_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CloseImg.MouseMove
        CloseImg.Image = CloseImg2.Image
    End Sub

End Class
End Namespace
