Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs each test body on one long-lived STA thread, the program's UI thread, and answers the
''' modal boxes a test expects: each Expect handler gets the next modal form shown. A modal form
''' with no handler waiting is closed with Cancel (or OK) and its text kept in Seen.
''' </summary>
Public Module UI
    Private ReadOnly mWork As New BlockingCollection(Of Action)
    Private mThread As Thread
    Private ReadOnly mHandlers As New Queue(Of Action(Of Form))
    Private mHandled As Form
    Private mSeenOnce As Form
    Public ReadOnly Seen As New List(Of String)
    Public ReadOnly Crashes As New List(Of Exception)

    ''' <summary>
    ''' Runs the body on the UI thread; the trial install, when missing, runs first on its own, as
    ''' installutil does before the program starts.
    ''' </summary>
    Public Sub Run(ByVal body As Action)
        If Not Program.Installed() Then Execute(AddressOf Program.TrialInstall)
        Execute(body)
    End Sub

    Private Sub Execute(ByVal body As Action)
        If mThread Is Nothing Then
            mThread = New Thread(AddressOf WorkLoop) With {.IsBackground = True}
            mThread.SetApartmentState(ApartmentState.STA)
            mThread.Start()
        End If
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim(False)
        mWork.Add(Sub()
                      Try
                          mHandlers.Clear()
                          Seen.Clear()
                          Crashes.Clear()
                          body()
                          If Crashes.Count > 0 Then failure = Crashes(0)
                      Catch ex As Exception
                          failure = ex
                      Finally
                          done.Set()
                      End Try
                  End Sub)
        If Not done.Wait(120000) Then Throw New TimeoutException("UI thread busy: " & String.Join(" | ", Seen))
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub WorkLoop()
        AddHandler Application.ThreadException, Sub(s, e) Crashes.Add(e.Exception)
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, AddressOf Answer
        t.Start()
        For Each work As Action In mWork.GetConsumingEnumerable()
            work()
        Next
    End Sub

    ''' <summary>The next modal form shown is handed to this handler.</summary>
    Public Sub Expect(ByVal handler As Action(Of Form))
        mHandlers.Enqueue(handler)
    End Sub

    ''' <summary>The next modal form shown gets its button with this text clicked.</summary>
    Public Sub Press(ByVal szButton As String)
        Expect(Sub(f) Click(f, szButton))
    End Sub

    Public Sub Click(ByVal f As Control, ByVal szText As String)
        Dim b As Button = FindAll(Of Button)(f).First(Function(x) x.Text.Replace("&", "") = szText)
        b.PerformClick()
    End Sub

    ''' <summary>Types into a box and leaves it for another control, as a user would.</summary>
    Public Sub Type(ByVal box As TextBox, ByVal szText As String, ByVal leaveTo As Control)
        box.Focus()
        box.Text = szText
        leaveTo.Focus()
    End Sub

    ''' <summary>
    ''' Sends keys, in SendKeys' notation, through Mono's keyboard as typed keys to the focused
    ''' control. SendKeys itself sends to the active window, and under Xvfb, which runs no window
    ''' manager, Mono knows none.
    ''' </summary>
    Public Sub Keys(ByVal box As Control, ByVal szKeys As String)
        Const SHARED_MEMBER As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        box.Focus()
        GetType(SendKeys).GetMethod("Parse", SHARED_MEMBER).Invoke(Nothing, {szKeys})
        Dim queue As Object = GetType(SendKeys).GetField("keys", SHARED_MEMBER).GetValue(Nothing)
        GetType(SendKeys).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethod("SendInput", SHARED_MEMBER).Invoke(Nothing, {box.Handle, queue})
        Pump()
    End Sub

    Public Function FindAll(Of T As Control)(ByVal parent As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then found.Add(CType(c, T))
            found.AddRange(FindAll(Of T)(c))
        Next
        Return found
    End Function

    Public Function TextOf(ByVal f As Control) As String
        ' Mono's message box paints its text instead of holding it in a label.
        Dim message As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If message IsNot Nothing Then Return f.Text & ": " & CStr(message.GetValue(f))
        Return f.Text & ": " & String.Join(" ", FindAll(Of Control)(f).Select(Function(c) c.Text))
    End Function

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        Dim modal As Form = Nothing
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible AndAlso f IsNot mHandled Then modal = f
        Next
        If modal Is Nothing Then Exit Sub
        ' A box is answered on the tick after it first shows, once its own Shown work is done.
        If modal IsNot mSeenOnce Then
            mSeenOnce = modal
            Exit Sub
        End If
        mHandled = modal
        Seen.Add(TextOf(modal))
        If mHandlers.Count > 0 Then
            Dim handler As Action(Of Form) = mHandlers.Dequeue()
            modal.BeginInvoke(Sub() handler(modal))
        Else
            Dim b As Button = FindAll(Of Button)(modal).FirstOrDefault(Function(x) x.Text.Replace("&", "") = "Cancel")
            If b Is Nothing Then b = FindAll(Of Button)(modal).FirstOrDefault()
            If b IsNot Nothing Then modal.BeginInvoke(Sub() b.PerformClick()) Else modal.BeginInvoke(Sub() modal.Close())
        End If
    End Sub

    ''' <summary>Lets the window messages run for a while, as the program's own loop would.</summary>
    Public Sub Pump(Optional ByVal ms As Integer = 300)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Now < until
    End Sub
End Module
