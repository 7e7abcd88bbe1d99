Namespace Global.Loans
''' <summary>
''' The About window that AboutPic opens in frmarabic and frmEnglish.
''' </summary>
Public Class FrmAbout
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the whole window in code: one label filling it, holding the program's name in two
    ''' languages and a line about it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Dim AboutLab As New System.Windows.Forms.Label
        ' Fill docking keeps the text centred at any window size.
        AboutLab.Dock = DockStyle.Fill
        AboutLab.TextAlign = ContentAlignment.MiddleCenter
        AboutLab.Text = "حاسبة القروض" & vbCrLf & "Loan calculator" & vbCrLf & vbCrLf & _
            "Flat-interest loan figures in Arabic and English, and a calculator."
        Me.Controls.Add(AboutLab)
        ' ClientSize sets the inside area, not counting border and title bar.
        Me.ClientSize = New System.Drawing.Size(240, 120)
        Me.Text = "About"
    End Sub
End Class
End Namespace
