Imports System.Xml.XPath

Partial Public Class frmBudgetMDI
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "

#End Region
End Class
