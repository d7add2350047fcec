' Stand-in for the Acrobat PDF viewer control, which can't be had here. It has only the members
' that the program calls (LoadFile and its size), and shows which file it loaded.
Namespace Global.AxAcroPDFLib
    Public Class AxAcroPDF
        Inherits System.Windows.Forms.Label

        Public Function LoadFile(ByVal fileName As String) As Boolean
            Dim found As Boolean = System.IO.File.Exists(fileName)
            Text = If(found, "Loaded: ", "Not found: ") & System.IO.Path.GetFullPath(fileName)
            Return found
        End Function
    End Class
End Namespace
