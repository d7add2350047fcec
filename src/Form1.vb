' Holds the main window's controls and, in Shared fields, the process-wide state that other code
' reads and writes as Form1.Name: option values, file and folder names, loaded text lines, rule
' tables, per-row layout measurements and name lists. The constructor builds the controls through
' InitializeComponent, and Dispose releases the component container before the base form. Because
' every field below the designer region is Shared, there is one copy per process, so values set
' during one run stay until code overwrites them. The Shared initializers also start an Excel
' application and create a FORM2 instance when the class's shared members are first initialized.
Imports System.Math
Imports System.IO
Imports System.Management
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents fields stay Nothing until assigned, and handlers declared with Handles on them
    ''' are attached only when that assignment happens, so any code that touches a control must run
    ''' after InitializeComponent.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True; on a finalizer call with
        ' False the container is left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases, after the container, so the form's own cleanup always
        ' happens.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is Friend, so other classes in the assembly can read or replace it, and
    ''' replacing a WithEvents field moves its event hookups to the new object.
    ''' </summary>
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Button10 As System.Windows.Forms.Button

#End Region
    ''' <summary>
    ''' Integer Param fields default to 0 and String ones to Nothing until set; being Shared, they
    ''' are visible from every class without passing a Form1 reference.
    ''' </summary>
    Public Shared Param1 As Integer
    Public Shared Param2 As String
    Public Shared Param3 As String
    Public Shared Param4 As String
    Public Shared Param5 As Integer 'Three-Value as Input file
    Public Shared Param6 As String
    Public Shared Param7 As Integer 'Two-Value as Output file
    Public Shared Param8 As Integer 'Three-Value as Output file
    Public Shared Param9 As Integer 'Grey-Scale for Three-Value as Output file

    Public Shared Param10 As String 'Comment as Input file

    Public Shared Param11 As Integer 'Script type as Input file
    Public Shared Param12 As Integer 'Read data from Excel data file
    Public Shared Param13 As Integer 'Read script from Excel data file
    Public Shared Param14 As String 'Page break line number from Excel data file
    Public Shared Param15 As String 'Omitting function name
    Public Shared Param16 As String 'Excel cell name
    Public Shared InFileName As String 'Input file name. It may contain path
    Public Shared InDirName As String 'Input directory name. It contains <Directory> only
    Public Shared OutFile_X As String
    Public Shared OutDir_X As String
    Public Shared OutDir_SVG As String
    Public Shared OutFile_DAT As String
    Public Shared OutDir_DAT As String
    Public Shared LogFileName As String
    Public Shared NTXT As Integer

    Public Shared TxtAll As String

    Public Shared N_BNF_Item As Integer
    Public Shared NType2 As Integer
    Public Shared NType3 As Integer

    ''' <summary>
    ''' Twelve numbered FG/BG/BDR triples follow, and the note at BDR11 ties the number to depth, so
    ''' a depth above 12 has no field of its own.
    ''' </summary>
    Public Shared FG1 As Integer 'Flag for foreground (Line color) -- Don't put DIM in a line containing FG1,BG1,BDR1 with colon
    Public Shared BG1 As Integer 'Flag for background (Fill color)
    Public Shared BDR1 As Integer 'Flag for Border

    Public Shared FG2 As Integer
    Public Shared BG2 As Integer
    Public Shared BDR2 As Integer

    Public Shared FG3 As Integer
    Public Shared BG3 As Integer
    Public Shared BDR3 As Integer

    Public Shared FG4 As Integer
    Public Shared BG4 As Integer
    Public Shared BDR4 As Integer

    Public Shared FG5 As Integer
    Public Shared BG5 As Integer
    Public Shared BDR5 As Integer

    Public Shared FG6 As Integer
    Public Shared BG6 As Integer
    Public Shared BDR6 As Integer
    Public Shared FG7 As Integer
    Public Shared BG7 As Integer
    Public Shared BDR7 As Integer
    Public Shared FG8 As Integer
    Public Shared BG8 As Integer
    Public Shared BDR8 As Integer

    Public Shared FG9 As Integer
    Public Shared BG9 As Integer
    Public Shared BDR9 As Integer
    Public Shared FG10 As Integer
    Public Shared BG10 As Integer
    Public Shared BDR10 As Integer
    Public Shared FG11 As Integer
    Public Shared BG11 As Integer
    Public Shared BDR11 As Integer 'Depth =11
    Public Shared FG12 As Integer
    Public Shared BG12 As Integer
    Public Shared BDR12 As Integer

    Public Shared ILANG As Integer
    Public Shared IBrowser As Integer
    Public Shared OmegaMath As Boolean
    Public Shared PrintFormIndex As Integer
    Public Shared IForm As Integer 'Do Not Use "Form" here
    Public Shared GOTO_Line As Boolean
    Public Shared Shade As Boolean
    Public Shared CommentAfter As Boolean

    Public Shared WFACTOR As Single
    Public Shared HFACTOR As Single
    Public Shared vsps As Single
    Public Shared hsps As Single
    Public Shared FntSz As Integer
    Public Shared LenLimit As Integer
    Public Shared ITruncate As Integer
    Public Shared DividerRatio As Single
    Public Shared P As String
    Public Shared L As String
    Public Shared mline As Integer

    Public Shared NAlt As Integer
    Public Shared CurrentModuleName As String
    Public Shared MyWorkBook As Microsoft.Office.Interop.Excel.Workbook
    Public Shared MyWorkSheet As Microsoft.Office.Interop.Excel.Worksheet
    Public Shared Shp As Microsoft.Office.Interop.Excel.Shape
    Public Shared NModuleName As Integer

    ''' <summary>
    ''' A declared bound of 20000 gives indices 0 through 20000, 20001 slots, the same count as seq
    ''' and seq_rev.
    ''' </summary>
    Public Shared InTxt(20000) As String
    Public Shared BNF_head(200) As String
    Public Shared NBNF(200) As Integer
    ''' <summary>
    ''' This table is 3001 by 1001 string references, about 3 million slots allocated at class
    ''' initialization whether used or not, while BNF_head and NBNF stop at index 200.
    ''' </summary>
    Public Shared BNF(3000, 1000) As String

    Public Shared Type2StrgA(100) As String
    Public Shared Type2StrgB(100) As String
    ''' <summary>
    ''' There is no As clause, so each element is Object and can hold a value of any type.
    ''' </summary>
    Public Shared Type3Strg(100, 10)

    ''' <summary>
    ''' Captured once when the shared fields initialize; later changes to the process's current
    ''' directory do not update DR.
    ''' </summary>
    Public Shared DR As String = Environment.CurrentDirectory
    Public Shared Quk As Boolean = True
    Public Shared Keep_CSV As Boolean = False

    ''' <summary>
    ''' NItem, z and the depth, stop mark and width/height arrays below all have 5001 rows, so one
    ''' index can address them together. z alone is 5001 by 801, which is 4,005,801 string
    ''' references, about 32 MB in a 64-bit process before any string is stored.
    ''' </summary>
    Public Shared NItem(5000) As Integer
    Public Shared z(5000, 800) As String

    Public Shared DepthData(5000) As Integer
    Public Shared StopMark_Block(5000) As Integer
    Public Shared StopMark_Group(5000) As Integer
    Public Shared StopMark_Section(5000) As Integer
    Public Shared NBlock_GROUP(5000) As Integer

    ''' <summary>
    ''' Block, group and section each get their own WL, WR and HT Single arrays, indexed like
    ''' DepthData.
    ''' </summary>
    Public Shared WL_BLOCK(5000) As Single
    Public Shared WR_BLOCK(5000) As Single
    Public Shared HT_BLOCK(5000) As Single

    Public Shared WL_GROUP(5000) As Single
    Public Shared WR_GROUP(5000) As Single
    Public Shared HT_GROUP(5000) As Single

    Public Shared WL_SECTION(5000) As Single
    Public Shared WR_SECTION(5000) As Single
    Public Shared HT_SECTION(5000) As Single

    Public Shared seq(20000) As Integer 'Warning of OUT OF MEMORY

    Public Shared seq_rev(20000) As Integer

    ''' <summary>
    ''' ArrayName has 3001 slots while MduleName, NormalName and AltName have 2001 each, so an index
    ''' valid for ArrayName can fall outside the other three.
    ''' </summary>
    Public Shared NArray As Integer = 0
    Public Shared ArrayName(3000) As String
    Public Shared MduleName(2000) As String
    Public Shared NormalName(2000) As String

    Public Shared AltName(2000) As String

    ''' <summary>
    ''' Using New here starts an Excel application through COM during shared initialization, before
    ''' any workbook exists; MyWorkBook, MyWorkSheet and Shp remain Nothing until assigned.
    ''' </summary>
    Public Shared objXL As New Excel.Application
    ''' <summary>
    ''' A single FORM2 instance is created with the shared state and reused by every caller instead
    ''' of being built per use.
    ''' </summary>
    Public Shared frm2 As New FORM2

    ''' <summary>
    ''' Both arrays share the bound 500, so the same index can pair an entry in ModuleListX with one
    ''' in ModuleCountX.
    ''' </summary>
    Public Shared ModuleListX(500) As String
    Public Shared ModuleCountX(500) As Integer

End Class
