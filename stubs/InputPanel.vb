' Stand-in for Microsoft.WindowsCE.Forms.InputPanel, the Pocket PC soft input panel of the .NET
' Compact Framework, which a desktop cannot have. The designers of frmarabic and frmEnglish only
' create it; the forms bring their own on-screen keypad (Panel5).
Namespace Global.Microsoft.WindowsCE.Forms
    Public Class InputPanel
    End Class
End Namespace
