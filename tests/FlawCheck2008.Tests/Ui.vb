Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one UI thread, where the program's main window lives, and answers the
''' dialogs the program shows while a step runs.
''' </summary>
Public Module Ui
    Private ReadOnly mWork As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private mThread As Thread
    Private ReadOnly mAnswers As New List(Of Answer)
    Private mPosted As Boolean
    Private mStart As DateTime
    Private mStuck As String
    Private mError As Exception
    Private mTimer As Windows.Forms.Timer
    ''' <summary>Texts of the message boxes seen during the last Run.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The units, fatigue method and fracture method combo indexes right after the start.</summary>
    Public StartIndexes As Integer()

    ''' <summary>What to do with a form the step opens.</summary>
    Public Class Answer
        Public Match As Func(Of Form, Boolean)
        Public Act As Action(Of Form)
    End Class

    ''' <summary>The program's main window, started once (frmMain_Load runs then).</summary>
    Public ReadOnly Property Main As frmMain
        Get
            ' Default form instances belong to the thread that asks for them.
            If Thread.CurrentThread IsNot mThread Then Throw New InvalidOperationException("Ui.Main is used only inside Ui.Run")
            Dim f As frmMain = FlawCheck2008.My.MyProject.Forms.frmMain
            If Not f.Visible Then
                f.Show()
                ' Tests share the window, so what the start set is kept for the start test.
                If StartIndexes Is Nothing Then StartIndexes = {f.cboUnitsLoad.SelectedIndex, f.cboFtgForm.SelectedIndex, f.cboFracForm.SelectedIndex}
            End If
            Return f
        End Get
    End Property

    ''' <summary>Runs a step on the UI thread; the answers handle, in their order, the forms the step opens.</summary>
    Public Sub Run(ByVal action As Action, ByVal ParamArray answers As Answer())
        If mThread Is Nothing Then
            mThread = New Thread(Sub()
                                     For Each a As Action In mWork.GetConsumingEnumerable()
                                         a()
                                     Next
                                 End Sub)
            mThread.SetApartmentState(ApartmentState.STA)
            mThread.IsBackground = True
            mThread.Start()
        End If
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            mWork.Add(Sub()
                          Try
                              Messages.Clear()
                              mAnswers.Clear()
                              mAnswers.AddRange(answers)
                              mPosted = False
                              mStart = DateTime.Now
                              mStuck = Nothing
                              mError = Nothing
                              If mTimer Is Nothing Then
                                  mTimer = New Windows.Forms.Timer With {.Interval = 50}
                                  AddHandler mTimer.Tick, AddressOf Tick
                              End If
                              mTimer.Start()
                              Dim m As frmMain = Main
                              action()
                              Application.DoEvents()
                              If mError IsNot Nothing Then Throw New Exception("an answer failed", mError)
                              If mStuck IsNot Nothing Then Throw New TimeoutException("no answer for " & mStuck)
                              If mAnswers.Count > 0 Then Throw New InvalidOperationException(mAnswers.Count & " expected form(s) did not open")
                          Catch ex As Exception
                              failure = ex
                          Finally
                              mTimer.Stop()
                              done.Set()
                          End Try
                      End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception("UI step failed: " & failure.ToString(), failure)
    End Sub

    ''' <summary>
    ''' Tries the next answer on the top-most form (the one that takes input). Its action is
    ''' posted, so the timer keeps ticking while the action waits in a dialog of its own.
    ''' </summary>
    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        If mPosted Then Return
        If Environment.GetEnvironmentVariable("UI_TRACE") = "1" Then Console.Error.WriteLine(String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(x) x.GetType().Name & If(x.Visible, "+", "-") & "'" & x.Text & "'")) & " answers=" & mAnswers.Count)
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Visible And Not TypeOf x Is frmMain)
        If f Is Nothing Then Return
        ' A step that waits a minute on a form nobody answers is ended: its forms are closed.
        If (DateTime.Now - mStart).TotalSeconds > 60 Then
            mStuck = f.GetType().Name & " '" & f.Text & "'"
            f.Close()
            Return
        End If
        Dim isMessage As Boolean = f.GetType().Name = "MessageBoxForm"
        Dim a As Answer = If(mAnswers.Count > 0 AndAlso mAnswers(0).Match(f), mAnswers(0), Nothing)
        If a Is Nothing AndAlso Not isMessage Then Return
        If isMessage Then Messages.Add(MessageText(f))
        If a IsNot Nothing Then mAnswers.RemoveAt(0)
        ' A message box nobody asked to answer is closed with its first button.
        Dim act As Action(Of Form) = If(a Is Nothing, Sub(x) Click(x, Nothing), a.Act)
        mPosted = True
        f.BeginInvoke(New MethodInvoker(Sub()
                                            mPosted = False
                                            Try
                                                act(f)
                                            Catch ex As Exception
                                                ' The step fails with this, after its forms are closed.
                                                If mError Is Nothing Then mError = ex
                                                mStart = DateTime.MinValue
                                            End Try
                                        End Sub))
    End Sub

    Private Function MessageText(ByVal f As Form) As String
        Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(fi Is Nothing, f.Text, CStr(fi.GetValue(f)))
    End Function

    ''' <summary>Clicks the button of the form whose text is caption (the first button when Nothing).</summary>
    Public Sub Click(ByVal f As Form, ByVal caption As String)
        For Each b As Button In AllControls(f).OfType(Of Button)()
            If caption Is Nothing OrElse b.Text.Replace("&", "") = caption Then
                b.PerformClick()
                Return
            End If
        Next
        Throw New InvalidOperationException("No button " & caption & " on " & f.Text)
    End Sub

    ''' <summary>A left click on the control, as its MouseUp handlers see it.</summary>
    Public Sub MouseClick(ByVal c As Control)
        If TypeOf c Is RadioButton Then DirectCast(c, RadioButton).Checked = True
        GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
    End Sub

    Public Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Dim list As New List(Of Control)
        For Each c As Control In parent.Controls
            list.Add(c)
            list.AddRange(AllControls(c))
        Next
        Return list
    End Function

    ''' <summary>An answer: on a form of type T, do act.</summary>
    Public Function OnForm(Of T As Form)(ByVal act As Action(Of T)) As Answer
        Return New Answer With {.Match = Function(f) TypeOf f Is T, .Act = Sub(f) act(DirectCast(f, T))}
    End Function

    ''' <summary>An answer: a message box containing text gets the button caption.</summary>
    Public Function OnMessage(ByVal text As String, ByVal caption As String) As Answer
        Return New Answer With {.Match = Function(f) f.GetType().Name = "MessageBoxForm" AndAlso MessageText(f).Contains(text),
                                .Act = Sub(f) Click(f, caption)}
    End Function

    ''' <summary>An answer: the open or save file dialog gets the file name and is confirmed.</summary>
    Public Function OnFileDialog(ByVal fileName As String) As Answer
        Return New Answer With {.Match = Function(f) f.GetType().Name = "DialogForm",
                                .Act = Sub(f)
                                           Dim box = AllControls(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                           box.Text = fileName
                                           AllControls(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open" OrElse b.Text.Replace("&", "") = "Save").PerformClick()
                                       End Sub}
    End Function

    ''' <summary>An answer: the input box titled title gets the text and OK.</summary>
    Public Function OnInputBox(ByVal title As String, ByVal text As String) As Answer
        Return New Answer With {.Match = Function(f) f.Text = title AndAlso AllControls(f).OfType(Of TextBox)().Count = 1,
                                .Act = Sub(f)
                                           AllControls(f).OfType(Of TextBox)().First().Text = text
                                           Click(f, "OK")
                                       End Sub}
    End Function
End Module
