Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.CheckBox12 = New System.Windows.Forms.CheckBox
        Me.CheckBox10 = New System.Windows.Forms.CheckBox
        Me.CheckBox11 = New System.Windows.Forms.CheckBox
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.SuspendLayout()
        Me.PictureBox1.Location = New System.Drawing.Point(11, 4)
        Me.PictureBox1.Size = New System.Drawing.Size(273, 416)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.PictureBox1)
        Me.Label3.Location = New System.Drawing.Point(11, 424)
        Me.Label3.Size = New System.Drawing.Size(273, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Flowcharts of source code. Register, or continue with the demo."
        Me.Controls.Add(Me.Label3)
        Me.Button7.Location = New System.Drawing.Point(11, 460)
        Me.Button7.Size = New System.Drawing.Size(130, 28)
        Me.Button7.Name = "Button7"
        Me.Button7.Text = "Register"
        Me.Controls.Add(Me.Button7)
        Me.Button8.Location = New System.Drawing.Point(154, 460)
        Me.Button8.Size = New System.Drawing.Size(130, 28)
        Me.Button8.Name = "Button8"
        Me.Button8.Text = "Continue"
        Me.Controls.Add(Me.Button8)
        Me.Label4.Location = New System.Drawing.Point(366, 8)
        Me.Label4.Size = New System.Drawing.Size(260, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "User name"
        Me.Controls.Add(Me.Label4)
        Me.TextBox1.Location = New System.Drawing.Point(366, 26)
        Me.TextBox1.Size = New System.Drawing.Size(260, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.Controls.Add(Me.TextBox1)
        Me.Label5.Location = New System.Drawing.Point(366, 52)
        Me.Label5.Size = New System.Drawing.Size(260, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "E-mail"
        Me.Controls.Add(Me.Label5)
        Me.TextBox2.Location = New System.Drawing.Point(366, 70)
        Me.TextBox2.Size = New System.Drawing.Size(260, 20)
        Me.TextBox2.Name = "TextBox2"
        Me.Controls.Add(Me.TextBox2)
        Me.Label6.Location = New System.Drawing.Point(366, 96)
        Me.Label6.Size = New System.Drawing.Size(260, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Choose Operating System"
        Me.Controls.Add(Me.Label6)
        Me.ComboBox2.Location = New System.Drawing.Point(366, 114)
        Me.ComboBox2.Size = New System.Drawing.Size(260, 21)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Items.AddRange(New Object() {"Window 2000, ME, NT", "Window XP", "Window Vista"})
        Me.Controls.Add(Me.ComboBox2)
        Me.GroupBox2.Location = New System.Drawing.Point(366, 140)
        Me.GroupBox2.Size = New System.Drawing.Size(260, 38)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Text = "Package"
        Me.Controls.Add(Me.GroupBox2)
        Me.RadioButton4.Location = New System.Drawing.Point(8, 14)
        Me.RadioButton4.Size = New System.Drawing.Size(70, 20)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Text = "Lite"
        Me.GroupBox2.Controls.Add(Me.RadioButton4)
        Me.RadioButton5.Location = New System.Drawing.Point(90, 14)
        Me.RadioButton5.Size = New System.Drawing.Size(70, 20)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Text = "Std"
        Me.GroupBox2.Controls.Add(Me.RadioButton5)
        Me.RadioButton6.Location = New System.Drawing.Point(172, 14)
        Me.RadioButton6.Size = New System.Drawing.Size(70, 20)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Text = "Pro"
        Me.GroupBox2.Controls.Add(Me.RadioButton6)
        Me.GroupBox3.Location = New System.Drawing.Point(366, 232)
        Me.GroupBox3.Size = New System.Drawing.Size(260, 100)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Text = "Language modules"
        Me.Controls.Add(Me.GroupBox3)
        Me.CheckBox1.Location = New System.Drawing.Point(8, 16)
        Me.CheckBox1.Size = New System.Drawing.Size(82, 20)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Text = "FORTRAN"
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.CheckBox2.Location = New System.Drawing.Point(92, 16)
        Me.CheckBox2.Size = New System.Drawing.Size(82, 20)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Text = "VB"
        Me.GroupBox3.Controls.Add(Me.CheckBox2)
        Me.CheckBox3.Location = New System.Drawing.Point(176, 16)
        Me.CheckBox3.Size = New System.Drawing.Size(82, 20)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Text = "MATLAB"
        Me.GroupBox3.Controls.Add(Me.CheckBox3)
        Me.CheckBox5.Location = New System.Drawing.Point(8, 36)
        Me.CheckBox5.Size = New System.Drawing.Size(82, 20)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Text = "NCL"
        Me.GroupBox3.Controls.Add(Me.CheckBox5)
        Me.CheckBox6.Location = New System.Drawing.Point(92, 36)
        Me.CheckBox6.Size = New System.Drawing.Size(82, 20)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Text = "TCL/Tk"
        Me.GroupBox3.Controls.Add(Me.CheckBox6)
        Me.CheckBox4.Location = New System.Drawing.Point(176, 36)
        Me.CheckBox4.Size = New System.Drawing.Size(82, 20)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Text = "C/C++"
        Me.GroupBox3.Controls.Add(Me.CheckBox4)
        Me.CheckBox8.Location = New System.Drawing.Point(8, 56)
        Me.CheckBox8.Size = New System.Drawing.Size(82, 20)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Text = "C#"
        Me.GroupBox3.Controls.Add(Me.CheckBox8)
        Me.CheckBox9.Location = New System.Drawing.Point(92, 56)
        Me.CheckBox9.Size = New System.Drawing.Size(82, 20)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Text = "Java"
        Me.GroupBox3.Controls.Add(Me.CheckBox9)
        Me.CheckBox7.Location = New System.Drawing.Point(176, 56)
        Me.CheckBox7.Size = New System.Drawing.Size(82, 20)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Text = "Javascript"
        Me.GroupBox3.Controls.Add(Me.CheckBox7)
        Me.CheckBox12.Location = New System.Drawing.Point(8, 76)
        Me.CheckBox12.Size = New System.Drawing.Size(82, 20)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Text = "pHp"
        Me.GroupBox3.Controls.Add(Me.CheckBox12)
        Me.CheckBox10.Location = New System.Drawing.Point(92, 76)
        Me.CheckBox10.Size = New System.Drawing.Size(82, 20)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Text = "Python"
        Me.GroupBox3.Controls.Add(Me.CheckBox10)
        Me.CheckBox11.Location = New System.Drawing.Point(176, 76)
        Me.CheckBox11.Size = New System.Drawing.Size(82, 20)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Text = "EES"
        Me.GroupBox3.Controls.Add(Me.CheckBox11)
        Me.Button9.Location = New System.Drawing.Point(366, 340)
        Me.Button9.Size = New System.Drawing.Size(125, 28)
        Me.Button9.Name = "Button9"
        Me.Button9.Text = "Price"
        Me.Controls.Add(Me.Button9)
        Me.Button10.Location = New System.Drawing.Point(501, 340)
        Me.Button10.Size = New System.Drawing.Size(125, 28)
        Me.Button10.Name = "Button10"
        Me.Button10.Text = "Make user data"
        Me.Controls.Add(Me.Button10)
        Me.Button11.Location = New System.Drawing.Point(366, 470)
        Me.Button11.Size = New System.Drawing.Size(260, 24)
        Me.Button11.Name = "Button11"
        Me.Button11.Text = "Exit"
        Me.Controls.Add(Me.Button11)
        Me.ComboBox1.Location = New System.Drawing.Point(716, 12)
        Me.ComboBox1.Size = New System.Drawing.Size(260, 21)
        Me.ComboBox1.Name = "ComboBox1"
        Me.Controls.Add(Me.ComboBox1)
        Me.Button3.Location = New System.Drawing.Point(716, 42)
        Me.Button3.Size = New System.Drawing.Size(260, 26)
        Me.Button3.Name = "Button3"
        Me.Button3.Text = "Specify input file"
        Me.Controls.Add(Me.Button3)
        Me.Label1.Location = New System.Drawing.Point(716, 72)
        Me.Label1.Size = New System.Drawing.Size(260, 16)
        Me.Label1.Name = "Label1"
        Me.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(716, 94)
        Me.GroupBox1.Size = New System.Drawing.Size(260, 44)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Text = "Output"
        Me.Controls.Add(Me.GroupBox1)
        Me.RadioButton1.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton1.Size = New System.Drawing.Size(70, 20)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Text = "Excel"
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.RadioButton2.Location = New System.Drawing.Point(90, 16)
        Me.RadioButton2.Size = New System.Drawing.Size(70, 20)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Text = "HTML"
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.RadioButton3.Location = New System.Drawing.Point(172, 16)
        Me.RadioButton3.Size = New System.Drawing.Size(70, 20)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Text = "DAT"
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.Button4.Location = New System.Drawing.Point(716, 146)
        Me.Button4.Size = New System.Drawing.Size(260, 26)
        Me.Button4.Name = "Button4"
        Me.Button4.Text = "Specify output"
        Me.Controls.Add(Me.Button4)
        Me.Label2.Location = New System.Drawing.Point(716, 176)
        Me.Label2.Size = New System.Drawing.Size(260, 16)
        Me.Label2.Name = "Label2"
        Me.Controls.Add(Me.Label2)
        Me.Button1.Location = New System.Drawing.Point(716, 200)
        Me.Button1.Size = New System.Drawing.Size(260, 30)
        Me.Button1.Name = "Button1"
        Me.Button1.Text = "Generate chart"
        Me.Controls.Add(Me.Button1)
        Me.Button5.Location = New System.Drawing.Point(716, 240)
        Me.Button5.Size = New System.Drawing.Size(260, 26)
        Me.Button5.Name = "Button5"
        Me.Button5.Text = "Configuration"
        Me.Controls.Add(Me.Button5)
        Me.Button6.Location = New System.Drawing.Point(716, 272)
        Me.Button6.Size = New System.Drawing.Size(260, 26)
        Me.Button6.Name = "Button6"
        Me.Button6.Text = "Manual"
        Me.Controls.Add(Me.Button6)
        Me.Button2.Location = New System.Drawing.Point(716, 304)
        Me.Button2.Size = New System.Drawing.Size(260, 26)
        Me.Button2.Name = "Button2"
        Me.Button2.Text = "Exit"
        Me.Controls.Add(Me.Button2)
        Me.ClientSize = New System.Drawing.Size(296, 498)
        Me.Name = "Form1"
        Me.Text = "OC"
        Me.ResumeLayout(False)
    End Sub

End Class
