''' <summary>
''' Keeps a month/day/year text value in step with a calendar, a month list, a year list and three
''' check boxes. Setting PickedDate parses the caller's text and pushes it into the controls, and
''' each control's change handler then moves the calendar and calls UpdateDate. UpdateDate rebuilds
''' the text and the on-screen label from whichever controls apply, and reading PickedDate calls it
''' again so the result always matches what is shown. HideCheckBoxes should run before PickedDate is
''' set, because the setter ticks a box only when its flag allows it. F1 help is routed per control
''' by adding a handler when the form loads.
''' </summary>
Public Class dlgPickDate
    ''' <summary>
    ''' Holds the last text built; an empty string means No Date was chosen.
    ''' </summary>
    Private mszPD As String = ""
    Private mbNoDateOK As Boolean = False
    Private mbNoDayOK As Boolean = False
    Private mb2DayYearOK As Boolean = False

    ''' <summary>
    ''' Read, the property returns the controls' current date, such as "3/15/2024", "3/2024" with no
    ''' day, "3/15/24" with a two-digit year, or an empty string with no date.
    ''' </summary>
    Public Property PickedDate() As String
        Get
            UpdateDate()
            PickedDate = mszPD
        End Get
        Set(ByVal Value As String)
            ' Adding "//" guarantees at least three pieces, so "3/2024" becomes "3", "2024", ""
            ' and blank input becomes three empty pieces.
            Dim aPieces() As String = Split(Value + "//", "/")
            ' Two parts are read as month/year: "3/2024" shifts to month 3, day blank, year 2024.
            If Trim(aPieces(2)) = "" Then
                aPieces(2) = aPieces(1)
                aPieces(1) = ""
            End If
            Dim dtWork As Date
            Dim idx As Integer
            Dim szYear, szMonth, szDay As String

            szMonth = Trim(aPieces(0))
            szDay = Trim(aPieces(1))
            szYear = Trim(aPieces(2))
            ' Blank input shows today, and ticks No Date only when that box is allowed.
            If szYear = "" And szMonth = "" And szDay = "" Then
                If mbNoDateOK Then
                    chkNoDate.Checked = True
                End If
                szMonth = Month(Now)
                szDay = DateAndTime.Day(Now)
                szYear = Year(Now)
            Else
                If szYear = "" Then
                    'no year, use this year
                    szYear = Year(Now)
                End If
                ' The century is taken from the current year, so "24" becomes "20" & "24" when the
                ' year is 2024.
                If Len(szYear) = 2 Then
                    'use this year as pattern
                    If mb2DayYearOK Then
                        chk2DigitYear.Checked = True
                    End If
                    szYear = Microsoft.VisualBasic.Left(Year(Now), 2) & szYear
                End If

                ' With No Day allowed, the day stays blank; otherwise today's day fills it.
                If szDay = "" Then
                    'no day, no date in noprm terms
                    If mbNoDayOK Then
                        chkNoDay.Checked = True
                        szDay = ""
                    Else
                        szDay = DateAndTime.Day(Now)
                    End If
                End If
                If szMonth = "" Then
                    'no month, use this month
                    szMonth = Month(Now)
                End If
            End If
            ' A blank day is parsed as the 1st so the calendar still gets a real date. The text is
            ' month/day/year whatever the system's date order, so it is read that way.
            Try
                If szDay = "" Then
                    dtWork = Date.Parse(szMonth & "/1/" & szYear, Globalization.CultureInfo.InvariantCulture)
                    dtWork = dtWork.Date
                Else
                    dtWork = Date.Parse(szMonth & "/" & szDay & "/" & szYear, Globalization.CultureInfo.InvariantCulture)
                    dtWork = dtWork.Date
                End If
            Catch
                ' Bad input is reported and replaced by today instead of failing the caller.
                Call Common.DisplayMessage(Nothing, "Initial value of date (" & Value & ") not valid", MsgBoxStyle.Information)
                szMonth = Month(Now)
                szDay = DateAndTime.Day(Now)
                szYear = Year(Now)
                dtWork = Now.Date
            End Try
            'first, initialize the various and sundry controls to the passed date value
            MonthCalendar1.SetDate(dtWork)
            ' Month number 1 to 12 maps to list index 0 to 11; the calendar is set first because
            ' the list handlers read its day and year.
            cboMonth.SelectedIndex = Val(szMonth) - 1
            ' FindString matches the first item starting with the text; index 0, the blank item,
            ' is the fallback.
            idx = cboYear.FindString(szYear)
            If idx > -1 Then
                cboYear.SelectedIndex = idx
            Else
                cboYear.SelectedIndex = 0
            End If
        End Set
    End Property
    Public WriteOnly Property Title() As String
        Set(ByVal Value As String)
            Me.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Hiding a box leaves its flag False, so the setter never ticks a hidden box; flags are only
    ''' ever set, never cleared.
    ''' </summary>
    Public Sub HideCheckBoxes(ByVal HideNoDate As Boolean, _
                   ByVal HideNoDay As Boolean, _
                   ByVal Hide2DigitYear As Boolean)

        If HideNoDate Then
            Me.chkNoDate.Visible = False
        Else
            mbNoDateOK = True
        End If
        If HideNoDay Then
            Me.chkNoDay.Visible = False
        Else
            mbNoDayOK = True
        End If
        If Hide2DigitYear Then
            Me.chk2DigitYear.Visible = False
        Else
            mb2DayYearOK = True
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs)

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Dim i As Integer

        ' Add any initialization after the InitializeComponent() call.
        cboMonth.Items.Add("January")
        cboMonth.Items.Add("February")
        cboMonth.Items.Add("March")
        cboMonth.Items.Add("April")
        cboMonth.Items.Add("May")
        cboMonth.Items.Add("June")
        cboMonth.Items.Add("July")
        cboMonth.Items.Add("August")
        cboMonth.Items.Add("September")
        cboMonth.Items.Add("October")
        cboMonth.Items.Add("November")
        cboMonth.Items.Add("December")
        ' The blank item at index 0 comes first, followed by years from 50 before to 50 after the
        ' current year.
        cboYear.Items.Add(" ")
        For i = Date.Today.Year - 50 To Date.Today.Year + 50
            cboYear.Items.Add(Format(i, ""))
        Next
    End Sub
    Private Sub UpdateDate()
        Dim szPD As String
        Dim szDay As String
        Dim szMonth As String
        Dim szYear As String
        ' With No Day ticked the calendar is hidden, so the month comes from its list; the year
        ' comes from the calendar, which the year list moves, so a year outside the list is kept.
        ' Otherwise all three come from the calendar.
        If chkNoDay.Checked Then
            ' The month and day parts carry their own trailing slash, so leaving the day empty
            ' yields "3/2024" and not "3//2024".
            szMonth = cboMonth.SelectedIndex + 1 & "/"
            szDay = ""
            szYear = MonthCalendar1.SelectionRange.Start.Year.ToString()
        Else
            szMonth = MonthCalendar1.SelectionRange.Start.Month.ToString() & "/"
            szDay = MonthCalendar1.SelectionRange.Start.Day.ToString() & "/"
            szYear = MonthCalendar1.SelectionRange.Start.Year.ToString()
        End If
        If chk2DigitYear.Checked Then
            ' The two digits always come from the calendar's year, for example 2024 gives "24".
            szYear = Microsoft.VisualBasic.Right(MonthCalendar1.SelectionRange.Start.Year.ToString(), 2)
        End If
        szPD = szMonth & szDay & szYear

        mszPD = szPD
        ' No Date overrides everything: the label shows "//" and the stored text becomes empty.
        If chkNoDate.Checked Then
            lblDate.Text = "//"
            mszPD = ""
        Else
            lblDate.Text = szPD
        End If
    End Sub
    ''' <summary>
    ''' Keeps both lists on the calendar's month and year, and clears No Date because choosing a day
    ''' means a date is wanted.
    ''' </summary>
    Private Sub MonthCalendar1_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        Dim szMonth As String
        Dim szYear As String
        Dim idx As Integer
        szMonth = MonthCalendar1.SelectionRange.Start.Month.ToString()
        szYear = MonthCalendar1.SelectionRange.Start.Year.ToString()
        cboMonth.SelectedIndex = Val(szMonth) - 1
        idx = cboYear.FindString(szYear)
        If idx > -1 Then
            cboYear.SelectedIndex = idx
        Else
            cboYear.SelectedIndex = 0
        End If
        chkNoDate.Checked = False
        UpdateDate()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves the calendar to the chosen month while keeping its day and year, and calls UpdateDate
    ''' after the calendar has moved.
    ''' </summary>
    Private Sub cboMonth_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMonth.SelectedValueChanged
        Dim bOK As Boolean = False
        Dim szDay As String
        Dim szMonth As String
        Dim szYear As String
        szMonth = cboMonth.SelectedIndex + 1
        szDay = MonthCalendar1.SelectionRange.Start.Day.ToString()
        szYear = MonthCalendar1.SelectionRange.Start.Year.ToString()
        mszPD = szMonth & "/" & szDay & "/" & szYear
        ' A day past the month's end fails to parse, so the day steps down until it fits: moving
        ' 31 March 2023 to February tries 31, 30, 29 and settles on 28. The text is read as
        ' month/day/year whatever the system's date order.
        Do
            Try
                MonthCalendar1.SetDate(Date.Parse(mszPD, Globalization.CultureInfo.InvariantCulture))
                bOK = True
            Catch
                szDay = CInt(szDay) - 1
                mszPD = szMonth & "/" & szDay & "/" & szYear
            End Try
        Loop Until bOK
        UpdateDate()
    End Sub

    ''' <summary>
    ''' Keeps the calendar's month and day and moves it to the year picked in the list; 29 February
    ''' moved to a year that is not a leap year becomes the 28th. The blank entry leaves the
    ''' calendar's year as it is.
    ''' </summary>
    Private Sub cboYear_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboYear.SelectedValueChanged
        Dim dtStart As Date = MonthCalendar1.SelectionRange.Start
        Dim szYear As String
        szYear = cboYear.SelectedItem
        If IsNumeric(szYear) Then MonthCalendar1.SetDate(dtStart.AddYears(CInt(szYear) - dtStart.Year))
        UpdateDate()
    End Sub

    ''' <summary>
    ''' Refreshes the label each time the dialog is shown, after PickedDate may have changed the
    ''' controls.
    ''' </summary>
    Private Sub frmPickDate_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        UpdateDate()
    End Sub

    Private Sub chkNoDay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoDay.CheckedChanged
        ' The calendar is hidden while the day is left out, so only the month and year lists are
        ' used.
        MonthCalendar1.Visible = Not chkNoDay.Checked
        UpdateDate()
    End Sub

    Private Sub chk2DigitYear_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk2DigitYear.CheckedChanged
        UpdateDate()
    End Sub

    Private Sub chkNoDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoDate.CheckedChanged
        UpdateDate()
    End Sub

#Region "HelpProvider1.HelpRequested handlr"
    ''' <summary>
    ''' Looks up a help record keyed "PD_" plus the control's name, or just "PD_" for the form
    ''' itself, while the help file path always comes from the "PD_" record.
    ''' </summary>
    Private Sub ButtonHelp(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs)
        Dim ctl As Control = Nothing
        Dim hdr As HelpCommon.clsHelpDataRecord = Nothing
        Dim navigator As HelpNavigator
        Dim KeywordString As String = ""
        Dim KeywordIndex As String = ""
        Dim HelpFilePath As String = ""

        If TypeOf sender Is Control Then
            If sender Is Me Then
                KeywordString = "PD_"
            Else
                ctl = DirectCast(sender, Control)
                KeywordString = "PD_" & ctl.Name
            End If
            If HelpCommon.HDRs.Exists(KeywordString) Then
                hdr = HelpCommon.HDRs(KeywordString)
                KeywordIndex = hdr.HelpKeyword
                navigator = hdr.HelpNavigator
                HelpFilePath = HelpCommon.HDRs("PD_").HelpNamespace
                Help.ShowHelp(Me, HelpFilePath, navigator, KeywordIndex)
                ' Marking the event handled stops the default help; with no matching record,
                ' nothing is shown and the event stays unhandled.
                hlpevent.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Attaches the help handler to every top-level control and to the children of group boxes, one
    ''' level deep.
    ''' </summary>
    Private Sub dlgPickDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oControl As Control = Nothing
        Dim oGroupBox As GroupBox
        Dim ctlChildControl As Control
        For Each oControl In Me.Controls
            If TypeOf oControl Is GroupBox Then
                oGroupBox = CType(oControl, GroupBox)
                For Each ctlChildControl In oGroupBox.Controls
                    AddHandler ctlChildControl.HelpRequested, AddressOf ButtonHelp
                Next
            Else
                AddHandler oControl.HelpRequested, AddressOf ButtonHelp
            End If
        Next
    End Sub
#End Region

End Class
