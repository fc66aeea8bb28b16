Public Class CustomTip

    ''' <summary>
    ''' Toolbar Tip Styles
    ''' </summary>
    Private Enum ToolTipIcon
        TTI_INFO = 1
        TTI_WARNING = 2
        TTI_ERROR = 3
    End Enum

    ''' <summary>
    ''' Toolbar Tip Styles
    ''' </summary>
    Private Enum ToolTipStyle
        TTS_BALLOON = &H40
        WS_BORDER = &H800000
        TTS_NOPREFIX = &H2
        TTM_SETTITLE = &H420
        TTM_UPDATETIPTEXT = &H40C
        TTM_SETTIPBKCOLOR = &H413
        TTM_SETTIPTEXTCOLOR = &H414

    End Enum

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Modifys Normal tooltip to a balloon type with Borders
    ''' </summary>
    Public Sub CustomBalloon(ByVal tip As ToolTip, Optional ByVal style As Integer = 0)
        ' Where the native tooltip window or user32 is missing (Mono), the plain tooltip stays.
        On Error Resume Next
        ' Custom Tooltip Controls did not work Because of 'No-Visible' Tooltip problems
        ' Also Custom tips could not be positioned in the correct places
        ' Uses Native Win32 calls and Reflection to modify Standard tooltip's

        ' Get the native window under the Tooltip
        Dim nwin As NativeWindow = DirectCast(GetType(ToolTip).GetField("window", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance).GetValue(tip), NativeWindow)

        'Get Window Style Ballon,no-prefix and border
        style = style Or Win32.GetWindowLong(nwin.Handle, Win32.GWL_STYLE)
        style = style Or ToolTipStyle.WS_BORDER
        ' Balloon and no-prefix bits are added with Or, so setting them again leaves the style
        ' unchanged.
        style = style Or ToolTipStyle.TTS_BALLOON Or ToolTipStyle.TTS_NOPREFIX

        'Set Window Style
        Win32.SetWindowLong(nwin.Handle, Win32.GWL_STYLE, style)

        'Set Tooltip Caption,BackColor && ForeColor
        SetToolTipCaption(nwin, "this is the tooltip Caption")

        SetToolTipBackColor(nwin, Color.GhostWhite)
        SetToolTipForeColor(nwin, Color.BlueViolet)



    End Sub

    ''' <summary>
    ''' Sets the Tooltip's Caption
    ''' </summary>
    ''' <param name="tip">Native window of Tooltip</param>
    ''' <param name="Caption">Caption</param>
    Private Sub SetToolTipCaption(ByVal tip As NativeWindow, ByVal Caption As String)
        Win32.SendMessage(tip.Handle, ToolTipStyle.TTM_SETTITLE, ToolTipIcon.TTI_INFO, Caption)
    End Sub

    ''' <summary>
    ''' Sets the Tooltip's Backcolor
    ''' </summary>
    ''' <param name="tip">Native window of Tooltip</param>
    ''' <param name="c">ColorCode</param>
    Private Sub SetToolTipBackColor(ByVal tip As NativeWindow, ByVal c As Color)
        ' Alpha is dropped before conversion, because ToWin32 yields a 0x00BBGGRR value. For
        ' example, GhostWhite (248,248,255) becomes &HFFF8F8.
        Dim col As Integer = ColorTranslator.ToWin32(Color.FromArgb(c.R, c.G, c.B))
        Win32.SetToolColors(tip.Handle, ToolTipStyle.TTM_SETTIPBKCOLOR, col, 0)
    End Sub

    ''' <summary>
    ''' Sets the Tooltip's ForeColor
    ''' </summary>
    ''' <param name="tip">Native window of Tooltip</param>
    ''' <param name="c">ColorCode</param>
    Private Sub SetToolTipForeColor(ByVal tip As NativeWindow, ByVal c As Color)
        Dim col As Integer = ColorTranslator.ToWin32(Color.FromArgb(c.R, c.G, c.B))
        Win32.SetToolColors(tip.Handle, ToolTipStyle.TTM_SETTIPTEXTCOLOR, col, 0)
    End Sub

End Class

''' <summary>
''' Win32 Basic API imports
''' General Info on WIN32 API'S
''' http://msdn.microsoft.com/library/default.asp?url=/library/en-us/winui/winui/windows/windowstructures/windowstructuresreference.asp
''' General Style Info :
''' http://msdn.microsoft.com/library/default.asp?url=/library/en-us/winui/winui/windows/windowstructures/windowstylesandoptions.asp
''' </summary>
Public Class Win32
    ''' <summary>
    ''' Index passed to Get/SetWindowLong to read or write the window style bits.
    ''' </summary>
    Public Const GWL_STYLE As Integer = -16

    'CONTAINS THE API CALLS
    'SEE API-GUIDE Help File

    ' The SendMessage function sends a message to a window or windows. It calls the window procedure for 
    ' the specified window and does not return until the window procedure has processed the message. 
    Public Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As String) As Integer

    ' Post your message only if this call is to increment an (overloaded SendMessage)
    Public Declare Function SetToolColors Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    ' Win API (users) Calls are in user32.dll
    'used to get style bits
    Public Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer) As Integer
    'used to set style bits
    Public Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer

    Public Sub New()
    End Sub

End Class
