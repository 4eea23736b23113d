Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs ImportProduit as a user starts it: its entry point, with the given arguments, on a thread of
''' its own. The test drives the main window from its own thread: a WinForms timer of the program's
''' thread runs the test's reads and clicks there, between the window's events and inside its modal
''' dialogs; the test answers the message boxes and error lists that the program shows (Mono's
''' MessageBox is a form of its own, found in Application.OpenForms).
''' </summary>
Public NotInheritable Class AppSession
    Implements IDisposable

    Private ReadOnly uiThread As Thread
    Private ReadOnly work As New ConcurrentQueue(Of Action)
    Public ReadOnly Property Form As frmImport

    Public Sub New(ByVal ParamArray args() As String)
        uiThread = New Thread(Sub() Start(args))
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        Form = WaitFor(Function() Read(Function() Application.OpenForms.OfType(Of frmImport).FirstOrDefault(Function(f) f.Visible)))
    End Sub

    ''' <summary>
    ''' Mono's application base reads its command line from the process, not from the arguments
    ''' of Run: the arguments are put where it keeps them, in this thread's My.Application, before
    ''' the entry point runs with them.
    ''' </summary>
    Private Sub Start(ByVal args() As String)
        GetType(Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase).GetField("arguments", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Global.ImportProduit.My.MyProject.Application, Array.AsReadOnly(args))
        Dim pump As New System.Windows.Forms.Timer With {.Interval = 20}
        AddHandler pump.Tick, Sub()
                                  ' One action a tick: after an answer, the next one runs once the dialog's
                                  ' modal loop has ended.
                                  Dim action As Action = Nothing
                                  If work.TryDequeue(action) Then
                                      action()
                                  End If
                              End Sub
        pump.Start()
        ' The settings tie their save at exit to the My.Application of the thread that reads them
        ' first, here the test's: let the program's thread tie it to its own, as in use.
        GetType(Global.ImportProduit.My.MySettings).GetField("addedHandler", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, False)
        GetType(frmImport).Assembly.EntryPoint.Invoke(Nothing, New Object() {args})
    End Sub

    Public Shared Function WaitFor(Of T As Class)(ByVal find As Func(Of T), Optional ByVal seconds As Integer = 60) As T
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do
            Dim found As T = Nothing
            found = find()
            If found IsNot Nothing Then
                Return found
            End If
            If Date.Now > limit Then
                Throw New TimeoutException("Nothing came within " & seconds & " s.")
            End If
            Thread.Sleep(50)
        Loop
    End Function

    ''' <summary>Runs getter on the program's thread and gives its result.</summary>
    Public Function Read(Of T)(ByVal getter As Func(Of T)) As T
        Dim result As T = Nothing
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            work.Enqueue(Sub()
                             Try
                                 result = getter()
                             Catch ex As Exception
                                 failure = ex
                             End Try
                             done.Set()
                         End Sub)
            If Not done.Wait(60000) Then
                Throw New TimeoutException("The program's thread did not answer.")
            End If
        End Using
        If failure IsNot Nothing Then
            Throw New TargetInvocationException(failure)
        End If
        Return result
    End Function

    Public Sub Run(ByVal action As Action)
        Read(Function()
                 action()
                 Return True
             End Function)
    End Sub

    ''' <summary>
    ''' Clicks without waiting: the click may open a modal dialog. It is posted out of the timer's
    ''' tick, since Mono's timer does not tick again until its handler returns.
    ''' </summary>
    Public Sub Click(ByVal button As Button)
        work.Enqueue(Sub() button.BeginInvoke(New Action(AddressOf button.PerformClick)))
    End Sub

    ''' <summary>
    ''' Waits for the next message box or error list, closes it with the given answer and gives its
    ''' title and text.
    ''' </summary>
    Public Function Answer(Optional ByVal result As DialogResult = DialogResult.OK) As String
        Dim dialog As Form = WaitFor(Function() Read(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(
            Function(f) f.Visible AndAlso (TypeOf f Is frmErrorList OrElse f.GetType().Name = "MessageBoxForm"))))
        Dim text As String = Read(Function()
                                      Dim shown As String = dialog.Text & ": " & DialogText(dialog)
                                      dialog.DialogResult = result
                                      Return shown
                                  End Function)
        WaitFor(Function() If(Read(Function() dialog.Visible), Nothing, dialog))
        Return text
    End Function

    ''' <summary>Clicks Start, accepts the preview and gives the next message.</summary>
    Public Function Import() As String
        Click(Form.btStart)
        Assert.StartsWith("Validation des positions: Voici les valeurs", Answer())
        Return Answer()
    End Function

    Private Shared Function DialogText(ByVal dialog As Form) As String
        If TypeOf dialog Is frmErrorList Then
            Return CType(dialog, frmErrorList).lblDesc.Text & vbLf & CType(dialog, frmErrorList).tbError.Text
        End If
        Return CStr(dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog))
    End Function

    ''' <summary>Closes the dialogs that a failed test left open, then the window.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim limit As Date = Date.Now.AddSeconds(30)
        While uiThread.IsAlive AndAlso Date.Now < limit
            work.Enqueue(Sub()
                             ' A window closed while a dialog is still in its modal loop, even one already
                             ' answered, would make the application framework take that dialog as its main form.
                             Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso f IsNot Form)
                             If dialog IsNot Nothing Then
                                 If dialog.Modal Then dialog.DialogResult = DialogResult.Cancel
                             ElseIf Form.IsHandleCreated Then
                                 Form.BeginInvoke(New Action(AddressOf Form.Close))
                             End If
                         End Sub)
            uiThread.Join(1000)
        End While
    End Sub
End Class
