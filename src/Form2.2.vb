' Lets the user pick display colors held in shared fields on Form1, preview them, and save the
' settings to a config file. Each clickable swatch hands one Form1 field to GetColor and then
' calls Refresh. That repaint makes every swatch's Paint handler redraw its outline from the
' current Form1 value, so the shown colors always come from those shared fields. Saving runs
' UpdateVariable before Form1.CfgWrite, so the file holds whatever values UpdateVariable leaves in
' place. Two radio buttons switch which of two picture boxes is visible, on click or on hover.
Imports System.Data.OleDb
Partial Public Class FORM2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws this swatch's outline in the color stored in Form1.BDR2. Color.FromArgb with one
    ''' Integer reads it as packed ARGB with alpha in the top byte, so a stored value whose top byte
    ''' is 0 draws an invisible outline. The 2-pixel pen is centered on a 38 by 14 rectangle at
    ''' (1,1), so the stroke covers about x 0 to 40 and y 0 to 16 and stays inside a control of at
    ''' least that size.
    ''' </summary>
    Private Sub PictureBox17_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox17.Paint
        Dim y As New Pen(Color.FromArgb(Form1.BDR2), 2)
        e.Graphics.DrawRectangle(y, 1, 1, 38, 14)
        y.Dispose()
    End Sub


    ''' <summary>
    ''' Each swatch click follows this pattern: pass the matching Form1 field to GetColor, then
    ''' repaint. The Paint handler with the same field draws the result.
    ''' </summary>
    Private Sub PictureBox19_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox19.Click
        Call GetColor(Form1.BDR3)
        ' Refresh repaints the whole form, not only this swatch, so every outline is redrawn from
        ' its Form1 field in one pass.
        Me.Refresh()
    End Sub

    Private Sub PictureBox19_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox19.Paint
        Dim y As New Pen(Color.FromArgb(Form1.BDR3), 2)
        e.Graphics.DrawRectangle(y, 1, 1, 38, 14)
        y.Dispose()
    End Sub

    Private Sub PictureBox18_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox18.Click
        Call GetColor(Form1.BDR4)
        Me.Refresh()
    End Sub

    Private Sub PictureBox18_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox18.Paint
        Dim y As New Pen(Color.FromArgb(Form1.BDR4), 2)
        e.Graphics.DrawRectangle(y, 1, 1, 38, 14)
        y.Dispose()
    End Sub

    Private Sub PictureBox23_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox23.Click
        Call GetColor(Form1.BDR5)
        Me.Refresh()
    End Sub

    Private Sub PictureBox23_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox23.Paint
        Dim y As New Pen(Color.FromArgb(Form1.BDR5), 2)
        e.Graphics.DrawRectangle(y, 1, 1, 38, 14)
        y.Dispose()
    End Sub

    Private Sub PictureBox22_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox22.Click
        Call GetColor(Form1.BDR6)
        Me.Refresh()
    End Sub

    Private Sub PictureBox22_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox22.Paint
        Dim y As New Pen(Color.FromArgb(Form1.BDR6), 2)
        e.Graphics.DrawRectangle(y, 1, 1, 38, 14)
        y.Dispose()
    End Sub

    Private Sub PictureBox21_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox21.Click
        Call GetColor(Form1.BDR7)
        Me.Refresh()
    End Sub

    Private Sub PictureBox21_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox21.Paint
        Dim y As New Pen(Color.FromArgb(Form1.BDR7), 2)
        e.Graphics.DrawRectangle(y, 1, 1, 38, 14)
        y.Dispose()
    End Sub

    Private Sub PictureBox20_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox20.Click
        Call GetColor(Form1.BDR8)
        Me.Refresh()
    End Sub

    Private Sub PictureBox20_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox20.Paint
        Dim y As New Pen(Color.FromArgb(Form1.BDR8), 2)
        e.Graphics.DrawRectangle(y, 1, 1, 38, 14)
        y.Dispose()
    End Sub


    Private Sub PictureBox27_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox27.Click
        Call GetColor(Form1.BDR9)
        Me.Refresh()
    End Sub

    Private Sub PictureBox27_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox27.Paint
        Dim y As New Pen(Color.FromArgb(Form1.BDR9), 2)
        e.Graphics.DrawRectangle(y, 1, 1, 38, 14)
        y.Dispose()
    End Sub

    Private Sub PictureBox26_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox26.Click
        Call GetColor(Form1.BDR10)
        Me.Refresh()
    End Sub

    Private Sub PictureBox26_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox26.Paint
        Dim y As New Pen(Color.FromArgb(Form1.BDR10), 2)
        e.Graphics.DrawRectangle(y, 1, 1, 38, 14)
        y.Dispose()
    End Sub

    Private Sub PictureBox25_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox25.Click
        Call GetColor(Form1.BDR11)
        Me.Refresh()
    End Sub

    Private Sub PictureBox25_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox25.Paint
        Dim y As New Pen(Color.FromArgb(Form1.BDR11), 2)
        e.Graphics.DrawRectangle(y, 1, 1, 38, 14)
        y.Dispose()
    End Sub

    Private Sub PictureBox24_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox24.Click
        Call GetColor(Form1.BDR12)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same drawing as the other swatches, using Form1.BDR12.
    ''' </summary>
    Private Sub PictureBox24_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox24.Paint
        Dim y As New Pen(Color.FromArgb(Form1.BDR12), 2)
        e.Graphics.DrawRectangle(y, 1, 1, 38, 14)
    End Sub

    ''' <summary>
    ''' Saves the current settings under a file name the user chooses, starting in the folder held
    ''' in Form1.DR. If the dialog is cancelled, no file is written.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click

        SaveFileDialog1.InitialDirectory = Form1.DR & "\"
        SaveFileDialog1.Filter = "config files (*.cfg)|*.cfg|All files (*.*)|*.*"
        SaveFileDialog1.DefaultExt = "*.cfg"
        Dim sFileName As String
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            sFileName = SaveFileDialog1.FileName
            ' UpdateVariable runs before CfgWrite so that the values written to the file are the
            ' ones UpdateVariable leaves in place.
            UpdateVariable()
            Form1.CfgWrite(sFileName)
        Else : sFileName = ""
        End If
    End Sub

    ''' <summary>
    ''' Clicking or hovering over either radio button has the same effect: only the matching picture
    ''' box is shown, so the two boxes are never visible together through these handlers.
    ''' </summary>
    Private Sub RadioButton7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton7.Click
        Me.PictureBox28.Visible = True
        Me.PictureBox29.Visible = False
    End Sub

    Private Sub RadioButton7_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton7.MouseHover
        Me.PictureBox28.Visible = True
        Me.PictureBox29.Visible = False
    End Sub

    Private Sub RadioButton8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton8.Click
        Me.PictureBox28.Visible = False
        Me.PictureBox29.Visible = True
        ' PictureBox29 is moved back to Top = 264 every time it is shown, so its vertical position
        ' no longer depends on where it was before.
        Me.PictureBox29.Top = 264
    End Sub

    Private Sub RadioButton8_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton8.MouseHover
        Me.PictureBox28.Visible = False
        Me.PictureBox29.Visible = True
        Me.PictureBox29.Top = 264
    End Sub


    Private Sub TabPage8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage8.Click
    End Sub

    ''' <summary>
    ''' These controls are declared WithEvents so that the Handles clauses and the radio-button
    ''' handlers in this class can refer to them.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PictureBox28 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox29 As System.Windows.Forms.PictureBox
End Class
