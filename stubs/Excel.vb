' Stand-in for Microsoft Excel and its Office interop assemblies, which can't be had here.
' It holds only the types, members and enum values that Form1 and xl_display.vb call. It keeps
' what the code draws, and Workbook.SaveAs writes it to the named file as plain text: a
' "[Sheet name]" line per sheet, then one tab-separated line per shape, back to front:
' kind, left, top, width, height, text, font colour, line colour, fill colour, line style, arrow.
Namespace Global.Microsoft.Office.Core
    Public Enum MsoTriState
        msoFalse = 0
        msoTrue = -1
    End Enum
    Public Enum MsoTextOrientation
        msoTextOrientationHorizontal = 1
    End Enum
    Public Enum MsoLineStyle
        msoLineSingle = 1
        msoLineThinThin = 2
    End Enum
    Public Enum MsoLineDashStyle
        msoLineSolid = 1
        msoLineDash = 4
    End Enum
    Public Enum MsoArrowheadStyle
        msoArrowheadNone = 1
        msoArrowheadTriangle = 2
    End Enum
    Public Enum MsoArrowheadLength
        msoArrowheadShort = 1
    End Enum
    Public Enum MsoArrowheadWidth
        msoArrowheadNarrow = 1
    End Enum
    Public Enum MsoZOrderCmd
        msoSendToBack = 1
    End Enum
    Public Enum MsoAutoShapeType
        msoShapeFlowchartProcess = 61
        msoShapeFlowchartDecision = 63
        msoShapeFlowchartData = 64
        msoShapeFlowchartPreparation = 65
        msoShapeFlowchartTerminator = 69
        msoShapeFlowchartMagneticDisk = 73
    End Enum
End Namespace

Namespace Global.Microsoft.Office.Interop.Excel
    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        Public Visible As Boolean
        Public ReadOnly Workbooks As New Workbooks
        Public ReadOnly ActiveWindow As New Window

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' An empty body here; Excel's Quit closes the application.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Window
        Public DisplayGridlines As Boolean = True
    End Class

    Public Class Workbooks
        Public Function Add() As Workbook
            Return New Workbook
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Sheets As New Sheets

        Public Sub SaveAs(ByVal Filename As String)
            Dim sw As New System.IO.StreamWriter(Filename)
            For Each ws As Worksheet In Sheets.List
                sw.WriteLine("[" & ws.Name & "]")
                For Each s As Shape In ws.Shapes.List
                    sw.WriteLine(s.Describe())
                Next
            Next
            sw.Close()
        End Sub

        ''' <summary>
        ''' Does nothing in this stub; Excel's Workbook.Close closes the workbook.
        ''' </summary>
        Public Sub Close()
        End Sub
    End Class

    Public Class Sheets
        Public ReadOnly List As New System.Collections.Generic.List(Of Worksheet)

        ' Like Excel, a new sheet goes before the active one, which is the last one added.
        Public Function Add() As Worksheet
            Dim ws As New Worksheet With {.Name = "Sheet" & (List.Count + 1)}
            List.Insert(0, ws)
            Return ws
        End Function
    End Class

    Public Class Worksheet
        Public Name As String
        Public ReadOnly Shapes As New Shapes
        Private ReadOnly AllColumns As New Range

        ''' <summary>
        ''' Index is ignored, so every column gives the same Range, and a ColumnWidth set on one is
        ''' seen on all; Excel returns only the columns asked for.
        ''' </summary>
        Public ReadOnly Property Columns(Optional ByVal Index As Object = Nothing) As Range
            Get
                Return AllColumns
            End Get
        End Property
    End Class

    Public Class Range
        Public ColumnWidth As Object
    End Class

    Public Class Shapes
        Public ReadOnly List As New System.Collections.Generic.List(Of Shape)

        Private Function Append(ByVal Kind As String, ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single) As Shape
            Dim s As New Shape(Me) With {.Kind = Kind, .Left = Left, .Top = Top, .Width = Width, .Height = Height}
            List.Add(s)
            Return s
        End Function

        Public Function AddTextbox(ByVal Orientation As Microsoft.Office.Core.MsoTextOrientation, ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single) As Shape
            Return Append("Textbox", Left, Top, Width, Height)
        End Function

        Public Function AddShape(ByVal Type As Microsoft.Office.Core.MsoAutoShapeType, ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single) As Shape
            Return Append(Type.ToString().Replace("msoShape", ""), Left, Top, Width, Height)
        End Function

        ' A line keeps its two ends as left, top and the offset to the second end.
        Public Function AddLine(ByVal BeginX As Single, ByVal BeginY As Single, ByVal EndX As Single, ByVal EndY As Single) As Shape
            Return Append("Line", BeginX, BeginY, EndX - BeginX, EndY - BeginY)
        End Function
    End Class

    Public Class Shape
        Public Name As String
        Public Kind As String
        Public Left, Top, Width, Height As Single
        Public ReadOnly TextFrame As New TextFrame
        Public ReadOnly Line As New LineFormat
        Public ReadOnly Fill As New FillFormat
        Private ReadOnly Owner As Shapes

        Public Sub New(ByVal Owner As Shapes)
            Me.Owner = Owner
        End Sub

        ''' <summary>
        ''' The command is ignored and the shape always goes to the back, the front of List; Excel
        ''' also brings a shape forward or to the front.
        ''' </summary>
        Public Sub ZOrder(ByVal ZOrderCmd As Microsoft.Office.Core.MsoZOrderCmd)
            Owner.List.Remove(Me)
            Owner.List.Insert(0, Me)
        End Sub

        Friend Function Describe() As String
            Dim dash As String = If(Line.DashStyle = Microsoft.Office.Core.MsoLineDashStyle.msoLineDash, "dash", "solid")
            Dim arrow As String = If(Line.EndArrowheadStyle = Microsoft.Office.Core.MsoArrowheadStyle.msoArrowheadTriangle, "arrow", "")
            Return String.Join(vbTab, Kind, Left, Top, Width, Height, TextFrame.Text.Replace(vbLf, "\n"), TextFrame.Font.Color,
                               Line.Describe(), Fill.Describe(), dash, arrow)
        End Function
    End Class

    Public Class TextFrame
        Friend Text As String = ""
        Friend ReadOnly Font As New Font

        ''' <summary>
        ''' Start and Length are ignored, so the whole frame's text and its single Font are
        ''' returned; Excel returns only the chosen characters.
        ''' </summary>
        Public Function Characters(Optional ByVal Start As Object = Nothing, Optional ByVal Length As Object = Nothing) As Characters
            Return New Characters(Me)
        End Function
    End Class

    Public Class Characters
        Private ReadOnly Frame As TextFrame

        Public Sub New(ByVal Frame As TextFrame)
            Me.Frame = Frame
        End Sub

        Public Property Text As String
            Get
                Return Frame.Text
            End Get
            Set(ByVal value As String)
                Frame.Text = value
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return Frame.Font
            End Get
        End Property
    End Class

    Public Class Font
        Public Name, FontStyle As String
        Public Size As Object
        Public Strikethrough, Superscript, Subscript, OutlineFont, Shadow As Boolean
        Public ColorIndex As Integer
        Public Color As Integer
    End Class

    Public Class ColorFormat
        Public SchemeColor As Integer = -1
        Public RGB As Integer

        Friend Function Describe() As String
            Return If(SchemeColor >= 0, "scheme" & SchemeColor, RGB.ToString())
        End Function
    End Class

    Public Class LineFormat
        Public ReadOnly ForeColor As New ColorFormat
        Public Visible As Microsoft.Office.Core.MsoTriState = Microsoft.Office.Core.MsoTriState.msoTrue
        Public Style As Microsoft.Office.Core.MsoLineStyle
        Public Weight As Single
        Public DashStyle As Microsoft.Office.Core.MsoLineDashStyle
        Public EndArrowheadStyle As Microsoft.Office.Core.MsoArrowheadStyle
        Public EndArrowheadLength As Microsoft.Office.Core.MsoArrowheadLength
        Public EndArrowheadWidth As Microsoft.Office.Core.MsoArrowheadWidth

        Friend Function Describe() As String
            Return If(Visible = Microsoft.Office.Core.MsoTriState.msoFalse, "none", ForeColor.Describe())
        End Function
    End Class

    Public Class FillFormat
        Public ReadOnly ForeColor As New ColorFormat
        Public Visible As Microsoft.Office.Core.MsoTriState = Microsoft.Office.Core.MsoTriState.msoTrue

        ''' <summary>
        ''' Solid does nothing here; Excel switches the fill to a solid colour.
        ''' </summary>
        Public Sub Solid()
        End Sub

        Friend Function Describe() As String
            Return If(Visible = Microsoft.Office.Core.MsoTriState.msoFalse, "none", ForeColor.Describe())
        End Function
    End Class
End Namespace
