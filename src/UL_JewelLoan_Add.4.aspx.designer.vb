Option Strict On
Option Explicit On


Partial Public Class UL_JewelLoan_Add

End Class
