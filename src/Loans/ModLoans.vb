''' <summary>
''' The values that FrmCal, frmEnglish and frmarabic share.
''' </summary>
Module ModLoans
    ' FrmCal: Num1 is the number being typed (-1 once an operator is picked), Num2 the right
    ' operand, Num3 the left one, Op the operator; Equal is set by "=". Point allows one "." in the
    ' operand being typed, so a fresh calculator takes the first one.
    Public Num1, Num2, Num3 As Double
    Public Op As String = ""
    Public Equal As Boolean
    Public Point As Boolean = True
    ' frmEnglish and frmarabic: today's day, month and year, the keypad's direction ("up" or "dn")
    ' and the name of the focused box that the keypad types into.
    Public D, Mo, Y As Integer
    Public DnUpFlag As String
    Public NowFlag As String
End Module
