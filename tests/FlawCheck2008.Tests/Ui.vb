Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one UI thread, where the program's main window lives, and answers the
''' dialogs the program shows while a step runs.
''' </summary>
Public Module Ui
    Private ReadOnly mWork As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private mThread As Thread
    Private ReadOnly mAnswers As New List(Of Func(Of Form, Boolean))
    Private mTimer As Windows.Forms.Timer
    ''' <summary>Texts of the message boxes answered during the last Run.</summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>The program's main window, started once (frmMain_Load runs then).</summary>
    Public ReadOnly Property Main As frmMain
        Get
            Dim f As frmMain = FlawCheck2008.My.MyProject.Forms.frmMain
            If Not f.Visible Then f.Show()
            Return f
        End Get
    End Property

    ''' <summary>Runs a step on the UI thread; each answer handles the first open form it accepts.</summary>
    Public Sub Run(ByVal action As Action, ByVal ParamArray answers As Func(Of Form, Boolean)())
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
                              If mTimer Is Nothing Then
                                  mTimer = New Windows.Forms.Timer With {.Interval = 50}
                                  AddHandler mTimer.Tick, AddressOf Answer
                              End If
                              mTimer.Start()
                              Dim m As frmMain = Main
                              action()
                              Application.DoEvents()
                          Catch ex As Exception
                              failure = ex
                          Finally
                              mTimer.Stop()
                              done.Set()
                          End Try
                      End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception("UI step failed: " & failure.Message, failure)
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible OrElse TypeOf f Is frmMain Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(MessageText(f))
            End If
            For Each a In mAnswers.ToList()
                If a(f) Then
                    mAnswers.Remove(a)
                    Return
                End If
            Next
            ' A message box nobody asked to answer is closed with its first button.
            If f.GetType().Name = "MessageBoxForm" Then
                Click(f, Nothing)
                Return
            End If
        Next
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

    Public Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Dim list As New List(Of Control)
        For Each c As Control In parent.Controls
            list.Add(c)
            list.AddRange(AllControls(c))
        Next
        Return list
    End Function

    ''' <summary>An answer: on a form of type T, do act.</summary>
    Public Function OnForm(Of T As Form)(ByVal act As Action(Of T)) As Func(Of Form, Boolean)
        Return Function(f)
                   If Not TypeOf f Is T Then Return False
                   act(DirectCast(f, T))
                   Return True
               End Function
    End Function

    ''' <summary>An answer: a message box containing text gets the button caption.</summary>
    Public Function OnMessage(ByVal text As String, ByVal caption As String) As Func(Of Form, Boolean)
        Return Function(f)
                   If f.GetType().Name <> "MessageBoxForm" OrElse Not MessageText(f).Contains(text) Then Return False
                   Click(f, caption)
                   Return True
               End Function
    End Function

    ''' <summary>An answer: the open or save file dialog gets the file name and is confirmed.</summary>
    Public Function OnFileDialog(ByVal fileName As String) As Func(Of Form, Boolean)
        Return Function(f)
                   If f.GetType().Name <> "DialogForm" Then Return False
                   Dim box = AllControls(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                   box.Text = fileName
                   Dim ok = AllControls(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open" OrElse b.Text.Replace("&", "") = "Save")
                   ok.PerformClick()
                   Return True
               End Function
    End Function
End Module
