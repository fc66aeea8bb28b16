Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program as a user does, through Strt.main on a thread of its own, from a settings store
''' that each test begins empty, and answers its modal dialogs the way a user would.
''' </summary>
Public MustInherit Class ProgramTest
    Protected Const App As String = "Task List-Basic"
    ''' <summary>The text of each dialog shown since the last Dialogs call, in order.</summary>
    Protected Shown As New List(Of String)
    Private ReadOnly Replies As New Queue(Of Action(Of Form))
    Private ReadOnly Answered As New List(Of Form)
    Private Failure As Exception

    Public Sub New()
        Try
            DeleteSetting(App)
        Catch ex As ArgumentException
        End Try
    End Sub

    ''' <summary>Runs the program with fresh forms, runs the steps once its loop is idle, then ends it if it still runs.</summary>
    Protected Sub Run(Optional ByVal steps As Action = Nothing)
        Failure = Nothing
        Dim program As New Thread(
            Sub()
                Strt.ofrmKey = New frmKey
                Strt.ofrmMain = New frmMain
                Strt.ofrmRegister = New frmRegister
                Dim answer As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler answer.Tick, AddressOf AnswerDialog
                answer.Start()
                ' Idle comes in the loops of the trial window's own dialogs too: the steps wait for its load.
                Dim loaded = False
                AddHandler Strt.ofrmRegister.Load, Sub() loaded = True
                Dim go As EventHandler = Nothing
                go = Sub()
                         If Not loaded OrElse Strt.ofrmRegister.IsDisposed Then Return
                         RemoveHandler Application.Idle, go
                         Try
                             If steps IsNot Nothing Then steps()
                         Catch ex As Exception
                             If Failure Is Nothing Then Failure = ex
                         End Try
                         Application.Exit()
                     End Sub
                AddHandler Application.Idle, go
                Try
                    Strt.main()
                Catch ex As Exception
                    Failure = ex
                End Try
                RemoveHandler Application.Idle, go
                answer.Dispose()
            End Sub)
        program.SetApartmentState(ApartmentState.STA)
        program.Start()
        If Not program.Join(60000) Then
            program.Abort()
            Throw New TimeoutException("The program did not end.")
        End If
        If Failure IsNot Nothing Then ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    ''' <summary>Does what the user does, answers the dialogs it opens with the replies in turn (OK once none is left) and returns their texts.</summary>
    Protected Function Dialogs(ByVal action As Action, ByVal ParamArray answers() As Action(Of Form)) As String()
        Shown.Clear()
        ' A save dialog comes back as the same form, so each action starts with none answered.
        Answered.Clear()
        For Each reply In answers
            Replies.Enqueue(reply)
        Next
        action()
        Application.DoEvents()
        Return Shown.ToArray()
    End Function

    Private Sub AnswerDialog(ByVal sender As Object, ByVal e As EventArgs)
        Dim dialog As Form = Nothing
        For Each open As Form In Application.OpenForms
            If open.Modal AndAlso Not Answered.Contains(open) Then dialog = open
        Next
        If dialog Is Nothing Then Return
        Answered.Add(dialog)
        Try
            ' Mono's message box paints its text itself and keeps it in this field.
            Dim message = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            Shown.Add(If(message Is Nothing, dialog.Text, message.GetValue(dialog)))
            If Replies.Count > 0 Then Replies.Dequeue()(dialog) Else Press(dialog, "OK")
        Catch ex As Exception
            If Failure Is Nothing Then Failure = ex
            dialog.Close()
        End Try
    End Sub

    Protected Shared Sub Press(ByVal dialog As Form, ByVal button As String)
        For Each c As Control In dialog.Controls
            If TypeOf c Is Button AndAlso c.Text = button Then
                DirectCast(c, Button).PerformClick()
                Return
            End If
        Next
        Throw New InvalidOperationException("No " & button & " button on " & dialog.Text)
    End Sub

    Protected Shared ReadOnly Cancel As Action(Of Form) = Sub(dialog) Press(dialog, "Cancel")

    ''' <summary>Types the text into an input box and presses OK.</summary>
    Protected Shared Function Typed(ByVal text As String) As Action(Of Form)
        Return Sub(dialog)
                   Only(Of TextBox)(dialog).Text = text
                   Press(dialog, "OK")
               End Sub
    End Function

    ''' <summary>Names the file and picks the type (1-based) in a save dialog, then presses Save.</summary>
    Protected Shared Function SavedAs(ByVal path As String, ByVal type As Integer) As Action(Of Form)
        Return Sub(dialog)
                   For Each box In dialog.Controls.OfType(Of ComboBox)()
                       If box.DropDownStyle = ComboBoxStyle.DropDownList Then box.SelectedIndex = type - 1 Else box.Text = path
                   Next
                   Press(dialog, "Save")
               End Sub
    End Function

    Private Shared Function Only(Of T As Control)(ByVal parent As Control) As T
        Return parent.Controls.OfType(Of T)().Single()
    End Function

    ''' <summary>A control of the form by its designer name.</summary>
    Protected Shared Function Part(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>Raises a control's event as the user's mouse or keyboard would, through its protected On method.</summary>
    Protected Shared Sub Raise(ByVal target As Control, ByVal name As String, ByVal e As EventArgs)
        target.GetType().GetMethod("On" & name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    ''' <summary>Continue, as soon as the trial window allows it.</summary>
    Protected Shared Function ContinueToMain() As frmMain
        Dim cont = Part(Of Button)(Strt.ofrmRegister, "cmdContinue")
        WaitFor(Function() cont.Enabled)
        cont.PerformClick()
        Return Strt.ofrmMain
    End Function

    ''' <summary>A click on the main window's toolbar button of this name.</summary>
    Protected Shared Sub Toolbar(ByVal button As String)
        Raise(Part(Of Control)(Strt.ofrmMain, button), "Click", EventArgs.Empty)
    End Sub

    Protected Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim giveUp = Now.AddSeconds(10)
        While Not done()
            If Now > giveUp Then Throw New TimeoutException("Waited 10 seconds in vain.")
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    Protected Shared Function Setting(ByVal section As String, ByVal key As String) As String
        Return GetSetting(App, section, key, "")
    End Function

    ''' <summary>A date as the trial window stores it, through its own encryption.</summary>
    Protected Shared Function StoredDate(ByVal day As Date) As String
        Dim encrypt = GetType(frmRegister).GetMethod("Encrypt", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return encrypt.Invoke(New frmRegister, {Format(day, "MM/dd/yyyy"), "TaskList"})
    End Function
End Class
