Imports System.IO

''' <summary>The main window's jobs, through frmMain as the program opens it after Continue.</summary>
Public Class MainTests
    Inherits ProgramTest

    Private Shared ReadOnly Welcome As String() = {"Welcome to Task List Basic", "Created by PelreRex", "Click here and hit enter to add a new task"}

    ''' <summary>
    ''' The list is looked up by its designer name on each call rather than kept, because every Run
    ''' builds fresh forms for its program start.
    ''' </summary>
    Private Shared Function Tasks() As CheckedListBox
        Return Part(Of CheckedListBox)(Strt.ofrmMain, "listTask")
    End Function

    Private Shared Function Items() As String()
        Return Tasks().Items.Cast(Of String)().ToArray()
    End Function

    ''' <summary>The stored list, as the main window's load reads it back.</summary>
    Private Shared Function Saved() As String()
        ' The stored "Tasks" count sets how many Task-List keys are read, numbered from 0. A count
        ' of "3" reads keys "0", "1" and "2", so entries stored past the count are never compared.
        Return Enumerable.Range(0, CInt(Setting("Settings", "Tasks"))).Select(Function(i) Setting("Task-List", i)).ToArray()
    End Function

    <Fact>
    Public Sub FirstRunSeedsTheWelcomeTasks()
        Run(Sub()
                ' The base constructor empties the settings store before each test, so this start
                ' is a first run.
                ContinueToMain()
                Assert.Equal(Welcome, Items())
                ' The count is stored as text, and "3" matches the three seeded tasks.
                Assert.Equal("3", Setting("Settings", "Tasks"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ALaterStartLoadsTheSavedTasksInOrderWithTheirCheckMarks()
        Run(Sub()
                ContinueToMain()
                ' The store is cleared only in the constructor, so the second Run in this test
                ' starts over the same store. With fresh forms, it must find the check on the
                ' middle task.
                Tasks().SetItemChecked(1, True)
                Strt.ofrmMain.Close()
            End Sub)
        Run(Sub()
                ContinueToMain()
                Assert.Equal(Welcome, Items())
                ' CheckedIndices yields Integer positions, and {1} means only the middle task came
                ' back checked.
                Assert.Equal({1}, Tasks().CheckedIndices.Cast(Of Integer)())
            End Sub)
    End Sub

    <Fact>
    Public Sub AddTaskAddsWhatThePromptReturnsAndNothingOnCancelOrBlank()
        Run(Sub()
                ContinueToMain()
                ' Dialogs returns the text of each dialog the action opened. Here that is the one
                ' input box, which Typed fills before pressing OK.
                Assert.Equal({"Enter Task Information"}, Dialogs(Sub() Toolbar("btnAddTask"), Typed("Buy milk")))
                ' Both the cancelled prompt and the blank OK are checked by the single list
                ' comparison below: neither may add an item.
                Dialogs(Sub() Toolbar("btnAddTask"), Cancel)
                Dialogs(Sub() Toolbar("btnAddTask"), Typed(""))
                Assert.Equal(Welcome.Concat({"Buy milk"}), Items())
            End Sub)
    End Sub

    <Theory>
    <InlineData("KeyPress")>
    <InlineData("DoubleClick")>
    Public Sub EnterOrADoubleClickInTheListAddsTheTaskAndSaves(ByVal action As String)
        Run(Sub()
                ContinueToMain()
                ' ChrW(13) is the carriage return that Enter produces. The double click takes
                ' EventArgs.Empty, which Raise hands to OnDoubleClick.
                Dim e = If(action = "KeyPress", New KeyPressEventArgs(ChrW(13)), EventArgs.Empty)
                Assert.Equal({"Enter Task Information"}, Dialogs(Sub() Raise(Tasks(), action, e), Typed("Call Bob")))
                Assert.Equal(Welcome.Concat({"Call Bob"}), Items())
                ' The stored list is compared with the shown one, so the add must also have
                ' rewritten the stored count and each task.
                Assert.Equal(Items(), Saved())
            End Sub)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub DeleteTaskAndBackspaceRemoveTheSelectedTaskAndSave(ByVal backspace As Boolean)
        Run(Sub()
                ContinueToMain()
                Dim delete As Action = Sub() Toolbar("btnDeleteTask")
                ' ChrW(8) is backspace. Both ways to delete then go through the same assertions.
                If backspace Then delete = Sub() Raise(Tasks(), "KeyPress", New KeyPressEventArgs(ChrW(8)))
                Tasks().SelectedIndex = 1
                ' No dialog opens when a task is selected.
                Assert.Empty(Dialogs(delete))
                Assert.Equal({Welcome(0), Welcome(2)}, Items())
                Assert.Equal(Items(), Saved())
                ' The save clears what an earlier, longer list left.
                Assert.Equal("", Setting("Task-List", "2"))
                ' Key "2" held the third seeded task before the list shrank to two, so a leftover
                ' value would show here.
                Assert.Equal("", Setting("Task-List-Checked", "2"))
                ' With the selection cleared and two tasks still listed, the select-first message
                ' is expected, not the empty-list one.
                Tasks().SelectedIndex = -1
                Assert.Equal({"You need to select a task to delete."}, Dialogs(delete))
                Assert.Equal(2, Tasks().Items.Count)
                ' The items are cleared on the control directly, to reach the empty-list message.
                Tasks().Items.Clear()
                Assert.Equal({"There are no tasks to delete"}, Dialogs(delete))
            End Sub)
    End Sub

    <Theory>
    <InlineData(1, "html", 22, "<!DOCTYPE HTML PUBLIC '-//W3C//DTD HTML 4.01 Transitional//EN'>", "<tr class='altrow'><td>&nbsp;</td><td>Welcome to Task List Basic</td></tr>", "<tr ><td>Completed</td><td><Strike>Created by PelreRex</Strike></td></tr>", "</html>")>
    <InlineData(2, "txt", 6, "Status          Task Description", "                Welcome to Task List Basic", "Complete        Created by PelreRex", "---------------------------------------------------------------")>
    <InlineData(3, "xml", 15, "<TaskList_Basic>", "<Task_Desc>Welcome to Task List Basic</Task_Desc>", "<Task_Status>Complete</Task_Status>", "</TaskList_Basic>")>
    Public Sub ExportWritesTheChosenTypeAndCountsTheTasks(ByVal type As Integer, ByVal extension As String, ByVal lines As Integer, ByVal header As String, ByVal task As String, ByVal completed As String, ByVal footer As String)
        ' A GUID file name in the temp folder keeps runs apart, and the extension matches the type
        ' picked in the save dialog.
        Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & "." & extension)
        Dim written As String() = Nothing
        ' The file is read while the success message shows: it is whole by then.
        Dim readThenOK As Action(Of Form) = Sub(box)
                                                written = IO.File.ReadAllLines(file)
                                                Press(box, "OK")
                                            End Sub
        Run(Sub()
                ContinueToMain()
                Tasks().SetItemChecked(1, True)
                ' The type is the 1-based entry in the save dialog's type list. Checking the
                ' middle task gives the completed row. All three seeded tasks are counted.
                Assert.Equal({"Save As", "Sucessfully Exported 3 Tasks!"}, Dialogs(Sub() Toolbar("btnExport"), SavedAs(file, type), readThenOK))
            End Sub)
        ' The file is removed before the assertions, so a failing assertion leaves nothing behind.
        IO.File.Delete(file)
        Assert.Equal(lines, written.Length)
        Assert.Equal({header, footer}, {written.First(), written.Last()})
        Assert.Contains(task, written)
        Assert.Contains(completed, written)
    End Sub

    <Fact>
    Public Sub ExportAsXmlKeepsATasksMarkupCharactersAsText()
        Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xml")
        Run(Sub()
                ContinueToMain()
                ' The task is added straight to the control and becomes the fourth item, at index
                ' 3. Export takes the list as it stands.
                Tasks().Items.Add("Milk & <eggs>")
                Dialogs(Sub() Toolbar("btnExport"), SavedAs(file, 3))
            End Sub)
        Dim written = IO.File.ReadAllText(file)
        IO.File.Delete(file)
        ' XDocument.Parse throws unless the & and < were written escaped. The element Task-3
        ' belongs to the fourth task, so element names count from 0.
        Assert.Equal("Milk & <eggs>", Xml.Linq.XDocument.Parse(written).Root.Element("Task-3").Element("Task_Desc").Value)
    End Sub

    <Fact>
    Public Sub ExportWritesNothingWhenCancelledOrEmptyAndCountsOneTask()
        Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".txt")
        Run(Sub()
                ContinueToMain()
                ' Cancelling shows only the save dialog and writes no file.
                Assert.Equal({"Save As"}, Dialogs(Sub() Toolbar("btnExport"), Cancel))
                ' Index 2 is removed before index 1, so the second index is still valid. One task
                ' left gives the singular "Task".
                Tasks().Items.RemoveAt(2)
                Tasks().Items.RemoveAt(1)
                Assert.Equal({"Save As", "Sucessfully Exported 1 Task!"}, Dialogs(Sub() Toolbar("btnExport"), SavedAs(file, 2)))
                ' The file is deleted inside the run, so the Exists check after it proves the
                ' empty-list export wrote nothing.
                IO.File.Delete(file)
                Tasks().Items.Clear()
                ' With no items, only the message opens, with no save dialog before it.
                Assert.Equal({"There are no Tasks to Export."}, Dialogs(Sub() Toolbar("btnExport")))
            End Sub)
        Assert.False(IO.File.Exists(file))
    End Sub

    <Fact>
    Public Sub HelpShowsItsMessage()
        Run(Sub()
                ContinueToMain()
                Assert.Equal({"Please visit http:\\www.pelrerex.com for the latest documentation for Task List - Basic."}, Dialogs(Sub() Toolbar("btnHelp")))
            End Sub)
    End Sub

    <Fact>
    Public Sub ExitSavesAndEndsTheProgram()
        Run(Sub()
                ContinueToMain()
                Tasks().Items.Add("Last one")
                ' The task was added on the control only, so finding it in the store after the run
                ' shows it was saved along the Exit path.
                Toolbar("btnExit")
                ' IsDisposed shows the main window was closed, not just hidden.
                Assert.True(Strt.ofrmMain.IsDisposed)
            End Sub)
        ' The store is read after Run returns, when the program thread has ended.
        Assert.Equal(Welcome.Concat({"Last one"}), Saved())
    End Sub
End Class
