''' <summary>
''' Main window of a checklist task manager that keeps tasks and their checked states in the
''' per-user VB settings store. On load it seeds three starter tasks on first run, then rebuilds the
''' list from a saved count plus one indexed value per task. Save_Settings wipes and rewrites those
''' sections, and runs after deletions, after additions made by Enter or double-click, before export
''' and when the app exits. Toolbar clicks reach one handler that dispatches on the sending button's
''' name. Export_File writes the current list as HTML, plain text or XML.
''' </summary>
Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private tp As New CustomTip()
    ''' <summary>
    ''' Dispatches on the sender's Name through late binding, so a button whose name matches no case
    ''' is ignored; help is shown only as a message box.
    ''' </summary>
    Private Sub HandleToolBarButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Select Case sender.name
            Case "btnAddTask"
                Add_Task()
            Case "btnDeleteTask"
                Delete_Task()
            Case "btnExport"
                Export_File("Task List")
            Case "btnWebsite"
                Visit_Website()
            Case "btnHelp"
                MsgBox("Please visit http:\\www.pelrerex.com for the latest documentation" & _
                       " for Task List - Basic.")
            Case "btnExit"
                Exit_App()
        End Select
    End Sub
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fnum, count As Integer
        Dim firstrun, taskchecked As String
        'Setup ToolTips
        ToolTip1.SetToolTip(btnAddTask, "Click Here to add a new task")
        ToolTip1.SetToolTip(btnDeleteTask, "Click Here to Delete the Selected Task")
        ToolTip1.SetToolTip(btnExport, "Click Here to Export your Task List")
        ToolTip1.SetToolTip(btnWebsite, "Click Here to Visit the PelreRex Website")
        ToolTip1.SetToolTip(btnHelp, "Click Here to Get Help")
        ToolTip1.SetToolTip(btnExit, "Click Here to Exit")
        tp.CustomBalloon(ToolTip1, 0)
        ' Toolbar clicks are routed through the ButtonClick event of clstlbMain.Buttons rather
        ' than through per-button Handles clauses.
        AddHandler clstlbMain.Buttons.ButtonClick, New clsToolbarButtons.ButtonClickEventHandler(AddressOf HandleToolBarButtonClick)
        ' The empty default is not "False", so a missing key counts as a first run and seeds three
        ' tasks with a count of 3; the key stays "False" afterwards because Save_Settings never
        ' deletes the Registration section.
        firstrun = GetSetting("Task List-Basic", "Registration", "First Run", "")
        If firstrun <> "False" Then
            SaveSetting("Task List-Basic", "Registration", "First Run", "False")
            SaveSetting("Task List-Basic", "Settings", "Tasks", 3)
            SaveSetting("Task List-Basic", "Task-List", 0, "Welcome to Task List Basic")
            SaveSetting("Task List-Basic", "Task-List", 1, "Created by PelreRex")
            SaveSetting("Task List-Basic", "Task-List", 2, "Click here and hit enter to add a new task")
        End If
        AddHandler listTask.KeyPress, AddressOf keypressed
        ' Tasks are read by index 0 to count-1 from Task-List, with a parallel Task-List-Checked
        ' section. A missing count gives 0 and loads nothing. Only the exact string "True"
        ' restores a check, so seeded tasks start unchecked.
        count = GetSetting("Task List-Basic", "Settings", "Tasks", 0)
        For fnum = 0 To count - 1
            listTask.Items.Add(GetSetting("Task List-Basic", "Task-List", fnum, ""))
            taskchecked = GetSetting("Task List-Basic", "Task-List-Checked", fnum, "")
            If taskchecked = "True" Then
                listTask.SetItemChecked(fnum, True)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enter prompts for a new task and saves it; an empty reply, which is also what Cancel
    ''' returns, adds nothing. Backspace removes the selected task, and settings are saved
    ''' afterwards even when nothing was removed.
    ''' </summary>
    Public Sub keypressed(ByVal o As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim addtask As String = ""
        If e.KeyChar = Chr(13) Then
            addtask = InputBox("Enter Task", "Enter Task Information")
            If addtask = "" Then
                Exit Sub
            Else
                listTask.Items.Add(addtask)
                Save_Settings()
            End If
        End If
        If e.KeyChar = Chr(8) Then
            If listTask.Items.Count > 0 Then
                If listTask.SelectedIndex > -1 Then
                    listTask.Items.RemoveAt(listTask.SelectedIndex)
                Else
                    MsgBox("You need to select a task to delete.")
                End If
            Else
                MsgBox("There are no tasks to delete")
            End If
            Save_Settings()
        End If
    End Sub
    Public Sub Export_File(ByVal Name As String)
        ' Saving first makes the stored list match what is exported, before an empty list is
        ' refused.
        Save_Settings()
        If listTask.Items.Count < 1 Then
            MsgBox("There are no Tasks to Export.")
            Exit Sub
        End If
        SaveFileDialog1.FileName = Name
        SaveFileDialog1.Filter = "Export as HTML|*.html|Export as Text|*.txt|Export as XML|*.xml"
        SaveFileDialog1.ShowDialog()
        ' A cancelled dialog leaves FileName at the suggested name, so this comparison is how
        ' cancellation is detected.
        If SaveFileDialog1.FileName = Name Then
            Exit Sub
        Else
            Dim exp As String = Nothing
            ' FilterIndex is 1-based and follows the filter string's order: HTML, text, XML.
            Select Case SaveFileDialog1.FilterIndex
                Case 1
                    exp = "HTML"
                Case 2
                    exp = "TXT"
                Case 3
                    exp = "XML"
            End Select

            Dim writer As System.IO.StreamWriter
            Dim inc As Integer
            writer = New System.IO.StreamWriter(SaveFileDialog1.FileName)
            inc = 0
            Dim rowcolor As String = ""
            Dim taskstatus As String = ""
            Dim s As String = ""
            ' Each format writes its header when inc is 0 and its footer when inc is the last
            ' index, so a single-task list gets both in one pass.
            For inc = 0 To listTask.Items.Count - 1
                Select Case exp
                    Case "TXT"
                        If inc = 0 Then
                            writer.WriteLine("Status" & Space(10) & "Task Description")
                            writer.WriteLine("---------------------------------------------------------------")
                        End If
                        If listTask.GetItemChecked(inc) = "True" Then
                            ' "Complete" is padded to 16 characters to match the 16 blanks of an
                            ' unchecked row, so descriptions line up in one column.
                            writer.WriteLine("Complete        " & listTask.Items.Item(inc))
                        Else
                            writer.WriteLine("                " & listTask.Items.Item(inc))
                        End If
                        If inc = listTask.Items.Count - 1 Then
                            writer.WriteLine("---------------------------------------------------------------")
                        End If
                    Case "HTML"
                        If inc = 0 Then
                            writer.WriteLine("<!DOCTYPE HTML PUBLIC '-//W3C//DTD HTML 4.01 Transitional//EN'>")
                            writer.WriteLine("<html>")
                            writer.WriteLine("<head>")
                            Dim aDate As String
                            ' The hh and tt codes give a 12-hour time with an AM/PM marker.
                            aDate = Format(Now, "hh:mm:ss tt") & " on " & Format(Now, "M/d/yy")
                            writer.WriteLine("<title>Task List Created at : " & aDate & "</title>")
                            writer.WriteLine("<style type='text/css'>")
                            writer.WriteLine(".centered {margin-left: auto; margin-right: auto;}")
                            writer.WriteLine("table {border: double; width:25%;}")
                            writer.WriteLine(".altrow {background-color:#FFFf99}")
                            writer.WriteLine(".underline {border-bottom-style: double}")
                            writer.WriteLine("th {border-bottom-style: double;}")
                            writer.WriteLine("</style>")
                            writer.WriteLine("</head>")
                            writer.WriteLine("<body>")
                            writer.WriteLine("<table class='centered' rules='rows'>")
                            writer.WriteLine("<tr><th colspan=2>Task List</th></tr>")
                            writer.WriteLine("<tr><td><center><strong>Status</strong></center></td><td><center><strong>Task Description</strong></center></td></tr>")
                        End If
                        ' The class toggles before each row is written, so rows 0, 2, 4 get altrow
                        ' and rows 1, 3, 5 get none.
                        If rowcolor = "" Then
                            rowcolor = "class='altrow'"
                        Else
                            rowcolor = ""
                        End If
                        If listTask.GetItemChecked(inc) = "True" Then
                            ' Descriptions are HTML-encoded so characters such as < or & show
                            ' literally instead of becoming markup; checked tasks are struck
                            ' through.
                            writer.WriteLine("<tr " & rowcolor & "><td>Completed</td><td><Strike>" & System.Net.WebUtility.HtmlEncode(listTask.Items.Item(inc)) & "</Strike></td></tr>")
                        Else
                            writer.WriteLine("<tr " & rowcolor & "><td>&nbsp;</td><td>" & System.Net.WebUtility.HtmlEncode(listTask.Items.Item(inc)) & "</td></tr>")
                        End If
                        If inc = listTask.Items.Count - 1 Then
                            writer.WriteLine("</table>")
                            writer.WriteLine("</body>")
                            writer.WriteLine("</html>")
                        End If
                    Case "XML"
                        If inc = 0 Then writer.WriteLine("<TaskList_Basic>")
                        If inc = 0 Then writer.WriteLine("<Program_Name>Task List Basic</Program_Name>")
                        ' Each task gets its own element named from its index, e.g. Task-0,
                        ' Task-1.
                        writer.WriteLine("<Task-" & inc & ">")
                        If listTask.GetItemChecked(inc) = "True" Then
                            taskstatus = "Complete"
                        Else
                            taskstatus = "Incomplete"
                        End If
                        ' SecurityElement.Escape replaces the five XML special characters so a
                        ' description cannot break the element structure.
                        writer.WriteLine("<Task_Desc>" & System.Security.SecurityElement.Escape(listTask.Items.Item(inc)) & "</Task_Desc>")
                        writer.WriteLine("<Task_Status>" & taskstatus & "</Task_Status>")
                        writer.WriteLine("</Task-" & inc & ">")
                        If inc = listTask.Items.Count - 1 Then writer.WriteLine("</TaskList_Basic>")
                End Select
            Next
            s = " Task!"
            ' After a completed For loop inc is one past the last index, which is the task count:
            ' 1 task leaves inc = 1 and "Task!", while 3 tasks leave inc = 3 and "Tasks!".
            If inc > 1 Then
                s = " Tasks!"
            End If
            writer.Close()
            MsgBox("Sucessfully Exported " & inc & s)
        End If
    End Sub
    ''' <summary>
    ''' Rewrites the stored list from scratch. Deleting the sections first drops entries at indexes
    ''' beyond a shortened list, which overwriting alone would leave behind for no reader but still
    ''' stored.
    ''' </summary>
    Public Sub Save_Settings()
        ' DeleteSetting raises an error when a section does not exist, as Task-List-Checked does
        ' right after first-run seeding; this lets the save continue past such errors.
        On Error Resume Next
        Dim itemin As Integer
        itemin = 0
        DeleteSetting("Task List-Basic", "Settings")
        DeleteSetting("Task List-Basic", "Task-List")
        DeleteSetting("Task List-Basic", "Task-List-Checked")
        SaveSetting("Task List-Basic", "Settings", "Tasks", listTask.Items.Count)
        While itemin < listTask.Items.Count
            SaveSetting("Task List-Basic", "Task-List", itemin, listTask.Items.Item(itemin))
            ' GetItemChecked gives a Boolean, stored as "True" or "False", which Load matches
            ' against "True".
            SaveSetting("Task List-Basic", "Task-List-Checked", itemin, listTask.GetItemChecked(itemin))
            itemin = itemin + 1

        End While
    End Sub
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Mono's Application.Exit raises Closing again while it is exiting, so only the first runs.
        Static Exiting As Boolean
        If Exiting Then Exit Sub
        Exiting = True
        Save_Settings()
        Application.Exit()
    End Sub
    Private Sub frmMain_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Disposal saves and exits too, so the list is written again at teardown even after
        ' Closing has saved it.
        Save_Settings()
        Application.Exit()
    End Sub
    ''' <summary>
    ''' Toolbar counterpart of Enter and double-click. It adds the item without calling
    ''' Save_Settings, so the item is stored at the next save, such as the one made on exit.
    ''' </summary>
    Private Sub Add_Task()
        Dim addtask As String = ""
        addtask = InputBox("Enter Task", "Enter Task Information")
        If addtask = "" Then
            Exit Sub
        Else
            listTask.Items.Add(addtask)
        End If
    End Sub
    ''' <summary>
    ''' Removes only with a selection, and saves only when something was actually removed.
    ''' </summary>
    Private Sub Delete_Task()
        If listTask.Items.Count > 0 Then
            If listTask.SelectedIndex > -1 Then
                listTask.Items.RemoveAt(listTask.SelectedIndex)
                Save_Settings()
            Else
                MsgBox("You need to select a task to delete.")
            End If
        Else
            MsgBox("There are no tasks to delete")
        End If
    End Sub
    Private Sub Visit_Website()
        Dim info As System.Diagnostics.ProcessStartInfo
        info = New System.Diagnostics.ProcessStartInfo
        ' With UseShellExecute the shell opens the address in the default browser; without it,
        ' Process.Start would try to run the address as an executable.
        info.UseShellExecute = True
        info.FileName = "http://www.pelrerex.com/buyitnow.php"
        System.Diagnostics.Process.Start(info)
    End Sub
    Private Sub Exit_App()
        ' Saves before ending the application; the Closing and Disposed handlers save again if
        ' they run.
        Save_Settings()
        Application.Exit()
    End Sub
    ''' <summary>
    ''' Double-clicking anywhere in the list adds a new task rather than editing the clicked one,
    ''' and saves straight away.
    ''' </summary>
    Private Sub listTask_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listTask.DoubleClick
        Dim addtask As String = ""
        addtask = InputBox("Enter Task", "Enter Task Information")
        If addtask = "" Then
            Exit Sub
        Else
            listTask.Items.Add(addtask)
            Save_Settings()
        End If
    End Sub
End Class
