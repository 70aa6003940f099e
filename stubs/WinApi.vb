' STAND-IN for the Windows API calls (user32 LockWindowUpdate and SendMessage, kernel32
' GetTempFileName and GetTempPath) that the program declared; neither DLL exists under Mono.
' Same names and parameter lists, done in managed code. The two kernel32 calls fill their string
' buffer, so that parameter is ByRef here.
Partial Module modUtils
    ''' <summary>The redraw lock is not needed here: nothing is done.</summary>
    Public Function LockWindowUpdate(ByVal hWnd As Integer) As Integer
        Return 1
    End Function

    ''' <summary>WM_PASTE pastes the clipboard into the text box with that handle; WM_CLEAR clears its selection.</summary>
    Public Function SendMessage(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Long) As Integer
        Dim box As TextBoxBase = TryCast(Control.FromHandle(New IntPtr(hWnd)), TextBoxBase)
        If box Is Nothing Then Return 0
        If wMsg = WM_PASTE Then
            box.Paste()
        ElseIf wMsg = WM_CLEAR Then
            box.SelectedText = ""
        End If
        Return 1
    End Function

    ''' <summary>Creates an empty temp file in lpszPath and puts its name in lpTempFilename.</summary>
    Public Function GetTempFilename(ByVal lpszPath As String, ByVal lpPrefixString As String, ByVal wUnique As Integer, ByRef lpTempFilename As String) As Integer
        lpTempFilename = System.IO.Path.GetTempFileName()
        Return 1
    End Function

    ''' <summary>Puts the temp folder in lpBuffer and returns its length.</summary>
    Public Function GetTempPath(ByVal nBufferLength As Integer, ByRef lpBuffer As String) As Integer
        lpBuffer = System.IO.Path.GetTempPath()
        Return lpBuffer.Length
    End Function
End Module
