Imports System.Drawing.Printing
Imports System.Drawing.Text

''' <summary>
''' Class to contain page setup info for printing
''' </summary>
''' <remarks></remarks>
Public Class clsPageSetupData
    ' Default values for setup
    Private mszBottomMargin As String = "1.0"
    ''' <summary>
    ''' Copies, FromPage, ToPage and PrintRange are stored as given, and IsValid never checks them,
    ''' so a caller that builds a print job from them has to check the page range itself.
    ''' </summary>
    Private mintCopies As Integer = 1
    Private mszFontName As String = "Arial"
    ''' <summary>
    ''' The point size is kept as text. IsValid turns it into a Single with CSng and accepts only
    ''' values from 8 to 14, so "9.0" passes while "7.5" or "15" fail.
    ''' </summary>
    Private mszFontSize As String = "9.0"
    Private mintFromPage As Integer = 0
    ''' <summary>
    ''' Margins are text in inches. IsValid only rejects an empty string and never parses the value,
    ''' so any non-empty text counts as a margin.
    ''' </summary>
    Private mszLeftMargin As String = "1.0"
    Private mszOrientation As String = "Portrait"
    ''' <summary>
    ''' Starts as an empty array, for which UBound gives -1. The paper test in IsValid then finds no
    ''' match and fails until Papers is filled.
    ''' </summary>
    Private maPapers() As PaperSize = {}
    Private mPaperSize As New PaperSize
    ''' <summary>
    ''' An empty name matches no installed printer, so IsValid returns False until PrinterName is
    ''' set to one of the names in InstalledPrinters.
    ''' </summary>
    Private mszPrinterName As String = ""
    Private mPrintRange As PrintRange = PrintRange.AllPages
    Private mszRightMargin As String = "1.0"
    Private mintToPage As Integer = 0
    Private mszTopMargin As String = "1.0"

    ''' <summary>
    ''' Bottom margin in inches
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BottomMargin() As String
        Get
            Return Me.mszBottomMargin
        End Get
        Set(ByVal Value As String)
            Me.mszBottomMargin = Value
        End Set
    End Property
    ''' <summary>
    ''' Number of copies to print
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Copies() As Integer
        Get
            Return Me.mintCopies
        End Get
        Set(ByVal Value As Integer)
            Me.mintCopies = Value
        End Set
    End Property
    ''' <summary>
    ''' Name of Font to use for printing
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FontName() As String
        Get
            Return Me.mszFontName
        End Get
        Set(ByVal Value As String)
            Me.mszFontName = Value
        End Set
    End Property
    ''' <summary>
    ''' Point size to use for printing
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FontSize() As String
        Get
            Return Me.mszFontSize
        End Get
        Set(ByVal Value As String)
            Me.mszFontSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Starting page when printing a range of pages
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FromPage() As Integer
        Get
            Return Me.mintFromPage
        End Get
        Set(ByVal Value As Integer)
            Me.mintFromPage = Value
        End Set
    End Property

    ''' <summary>
    ''' Left margin in inches
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LeftMargin() As String
        Get
            Return Me.mszLeftMargin
        End Get
        Set(ByVal Value As String)
            Me.mszLeftMargin = Value
        End Set
    End Property
    ''' <summary>
    ''' Orientation of printed report
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Orientation() As String
        Get
            Return Me.mszOrientation
        End Get
        Set(ByVal Value As String)
            Me.mszOrientation = Value
        End Set
    End Property

    ''' <summary>
    ''' A list of the papers supported by this printer
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Papers() As PaperSize()
        Get
            ' Returns the array itself rather than a copy, so changes a caller makes to its
            ' elements are seen by this instance.
            Return Me.maPapers
        End Get
        Set(ByVal Value As PaperSize())
            Me.maPapers = Value
        End Set
    End Property

    ''' <summary>
    ''' The paper that the output is formatted for
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PaperSize() As PaperSize
        Get
            Return Me.mPaperSize
        End Get
        Set(ByVal Value As PaperSize)
            Me.mPaperSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Name of the printer to which the output is sent
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PrinterName() As String
        Get
            Return Me.mszPrinterName
        End Get
        Set(ByVal Value As String)
            Me.mszPrinterName = Value
        End Set
    End Property
    ''' <summary>
    ''' Print All, From...TO, Current
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PrintRange() As PrintRange
        Get
            Return Me.mPrintRange
        End Get
        Set(ByVal Value As PrintRange)
            Me.mPrintRange = Value
        End Set
    End Property
    ''' <summary>
    ''' Right margin in inches
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RightMargin() As String
        Get
            Return Me.mszRightMargin
        End Get
        Set(ByVal Value As String)
            Me.mszRightMargin = Value
        End Set
    End Property

    ''' <summary>
    ''' Ending page when printing a range of pages
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ToPage() As Integer
        Get
            Return Me.mintToPage
        End Get
        Set(ByVal Value As Integer)
            Me.mintToPage = Value
        End Set
    End Property
    ''' <summary>
    ''' Top margin in inches
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TopMargin() As String
        Get
            Return Me.mszTopMargin
        End Get
        Set(ByVal Value As String)
            Me.mszTopMargin = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns a copy of this instance
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Clone() As clsPageSetupData
        ' Builds a new instance through its property setters, copying the scalar values one by one
        ' from the fields.
        Dim clsResult As New clsPageSetupData
        clsResult.BottomMargin = mszBottomMargin
        clsResult.Copies = mintCopies
        clsResult.FontName = mszFontName
        clsResult.FontSize = mszFontSize
        clsResult.FromPage = mintFromPage
        clsResult.LeftMargin = mszLeftMargin
        clsResult.Orientation = mszOrientation
        ' When Papers is Nothing the new instance keeps its own empty default. Otherwise
        ' Array.Clone gives a new array that holds the same PaperSize references.
        If Not maPapers Is Nothing Then
            clsResult.Papers = CType(maPapers.Clone, Printing.PaperSize())
        End If
        ' PaperSize is a class, so the copy and the original share one PaperSize object, and
        ' changing its fields through either instance affects both.
        clsResult.PaperSize = mPaperSize
        clsResult.PrinterName = mszPrinterName
        clsResult.RightMargin = mszRightMargin
        clsResult.ToPage = mintToPage
        clsResult.TopMargin = mszTopMargin

        Return clsResult
    End Function

    ''' <summary>
    ''' Returns True if this instance is valid
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsValid() As Boolean
        ' Runs the checks in a fixed order (printer, paper, font, font size, margins) and returns
        ' False at the first one that fails, so only a setup that passes every check reaches the
        ' final True.
        Dim bTest As Boolean = False
        Dim clsFonts As FontCollection
        Dim sngFontSize As Single
        Dim szCandidate As String
        Dim szID As String
        Dim x As Integer
        Dim y As Integer
        Dim z As Integer

        ' Test the printer
        For x = 0 To PrinterSettings.InstalledPrinters.Count - 1
            ' The stored name must equal one of the names listed by InstalledPrinters for the
            ' printer test to pass.
            szCandidate = PrinterSettings.InstalledPrinters.Item(x)
            If szCandidate = mszPrinterName Then
                bTest = True
                Exit For
            End If
        Next
        If bTest = False Then
            Return False
        End If

        ' Test the paper size
        If mPaperSize Is Nothing Then
            Return False
        End If
        ' The paper kind is turned into its integer text and then back into a number in the loop
        ' below. Papers are therefore matched by Kind alone, and two sizes of the same Kind but
        ' different dimensions count as the same paper.
        szID = CStr(CInt(mPaperSize.Kind))

        'test valid papers
        If maPapers Is Nothing Then
            'shouldn't happen...
            Return False
        End If
        bTest = False
        ' For an empty Papers array UBound is -1, the loop body never runs and bTest stays False.
        For z = 0 To UBound(maPapers)
            If CDbl(szID) = CInt(maPapers(z).Kind) Then
                bTest = True
                Exit For
            End If
        Next
        If bTest = False Then
            Return False
        End If

        ' Test fonts
        bTest = False
        ' InstalledFontCollection lists the font families on this machine, and the stored name has
        ' to equal one family's Name.
        clsFonts = New InstalledFontCollection
        For y = 0 To clsFonts.Families.Count - 1
            If mszFontName = clsFonts.Families(y).Name Then
                bTest = True
                Exit For
            End If
        Next
        clsFonts.Dispose()
        If bTest = False Then
            Return False
        End If
        ' Test font size
        sngFontSize = CSng(mszFontSize)
        ' CSng raises an InvalidCastException for text that is not a number. IsValid does not
        ' catch it, so the caller sees the exception rather than False. The range is inclusive: 8
        ' and 14 pass, 7.9 fails.
        If sngFontSize < 8 Or sngFontSize > 14 Then
            Return False
        End If

        ' Test margins
        If mszBottomMargin = "" Then
            Return False
        End If
        If mszLeftMargin = "" Then
            Return False
        End If
        If mszRightMargin = "" Then
            Return False
        End If
        If mszTopMargin = "" Then
            Return False
        End If

        ' Reaching this point means every check passed. The margins were only tested for being
        ' non-empty.
        Return True
    End Function
End Class
