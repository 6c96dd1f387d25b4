' STAND-IN: Acrobat's ActiveX PDF viewer control (AxAcroPDFLib.AxAcroPDF) cannot be had here
' (no ActiveX). This plain control keeps only the member that frmAdobeViewer calls: LoadFile
' remembers the file and the control shows its name; it renders no PDF.
Namespace Global.AxAcroPDFLib
    Public Class AxAcroPDF
        Inherits System.Windows.Forms.Control

        Private mszFileName As String = ""

        Public Function LoadFile(ByVal fileName As String) As Boolean
            mszFileName = fileName
            Invalidate()
            Return System.IO.File.Exists(fileName)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.DrawString("PDF viewer stand-in" & vbCrLf & mszFileName, Font, System.Drawing.Brushes.Black, 10, 10)
        End Sub
    End Class
End Namespace
