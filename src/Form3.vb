''' <summary>
''' The manual window that Button6 opens: it holds the PDF viewer that loads oc60.pdf.
''' </summary>
Public Class Form3
    Inherits System.Windows.Forms.Form

    Friend WithEvents AxAcroPDF3 As AxAcroPDFLib.AxAcroPDF

    Public Sub New()
        MyBase.New()
        AxAcroPDF3 = New AxAcroPDFLib.AxAcroPDF
        AxAcroPDF3.Location = New System.Drawing.Point(8, 8)
        AxAcroPDF3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        AxAcroPDF3.BackColor = System.Drawing.Color.White
        Controls.Add(AxAcroPDF3)
        Text = "Manual"
    End Sub
End Class
