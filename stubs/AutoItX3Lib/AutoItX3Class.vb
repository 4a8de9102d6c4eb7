' Stand-in for AutoItX's COM library (AutoItX3Lib), which only Windows has. Its windows are the
' WinForms forms open in the calling process, its controls their child controls, named ClassNameNN
' after the .NET type name. Only the members that ELRARO.Win32 calls are here.
Imports System.Drawing
Imports System.Runtime.InteropServices

Namespace AutoItX3Lib

    Public Class AutoItX3Class

        ' The options as the stand-in starts them. MouseCoordMode starts at 0, the library's own
        ' default (Mouse settings' CoordinateMode, ActiveWindow).
        Private ReadOnly mobjOptions As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
            {"WinTitleMatchMode", 1}, {"WinDetectHiddenText", 0}, {"WinWaitDelay", 250},
            {"MouseCoordMode", 0}, {"MouseClickDelay", 10}, {"MouseClickDownDelay", 10}}

        Public ReadOnly Property SW_HIDE() As Integer = 0
        Public ReadOnly Property SW_MAXIMIZE() As Integer = 3
        Public ReadOnly Property SW_SHOW() As Integer = 5
        Public ReadOnly Property SW_MINIMIZE() As Integer = 6
        Public ReadOnly Property SW_RESTORE() As Integer = 9

        ''' <summary>Keeps the option and returns its previous value.</summary>
        Public Function Opt(ByVal strOption As String, ByVal vValue As Object) As Object
            Dim objOld As Object = Nothing
            mobjOptions.TryGetValue(strOption, objOld)
            mobjOptions(strOption) = vValue
            Return objOld
        End Function

        Private Function OptionValue(ByVal strOption As String) As Integer
            Dim objValue As Object = Nothing
            If mobjOptions.TryGetValue(strOption, objValue) Then Return CInt(objValue)
            Return 0
        End Function

#Region " Windows"

        Private Function FindForm(ByVal strTitle As String) As Form
            If strTitle = "" Then Return Form.ActiveForm
            For Each objForm As Form In System.Windows.Forms.Application.OpenForms
                Select Case OptionValue("WinTitleMatchMode")
                    Case 2 : If objForm.Text.Contains(strTitle) Then Return objForm
                    Case 3 : If objForm.Text = strTitle Then Return objForm
                    Case Else : If objForm.Text.StartsWith(strTitle) Then Return objForm
                End Select
            Next
            Return Nothing
        End Function

        Private Function GetForm(ByVal strTitle As String) As Form
            Dim objForm As Form = FindForm(strTitle)
            If objForm Is Nothing Then Throw New COMException("No window matches '" & strTitle & "'.")
            Return objForm
        End Function

        ''' <summary>Lets the form and the window manager act on a change for WinWaitDelay ms.</summary>
        Private Sub Pump(ByVal intMilliseconds As Integer)
            Dim objWatch As Stopwatch = Stopwatch.StartNew()
            Do
                System.Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop While objWatch.ElapsedMilliseconds < intMilliseconds
        End Sub

        Private Function Done() As Integer
            Pump(OptionValue("WinWaitDelay"))
            Return 1
        End Function

        Public Function WinGetTitle(ByVal strTitle As String, Optional ByVal strText As String = "") As String
            Return GetForm(strTitle).Text
        End Function

        Public Function WinGetHandle(ByVal strTitle As String, Optional ByVal strText As String = "") As String
            Return GetForm(strTitle).Handle.ToInt64().ToString("X8")
        End Function

        Public Function WinExists(ByVal strTitle As String, Optional ByVal strText As String = "") As Integer
            Return If(FindForm(strTitle) Is Nothing, 0, 1)
        End Function

        Public Function WinActive(ByVal strTitle As String, Optional ByVal strText As String = "") As Integer
            Dim objForm As Form = FindForm(strTitle)
            Return If(objForm IsNot Nothing AndAlso objForm Is Form.ActiveForm, 1, 0)
        End Function

        Public Function WinActivate(ByVal strTitle As String, Optional ByVal strText As String = "") As Integer
            GetForm(strTitle).Activate()
            Return Done()
        End Function

        Public Function WinClose(ByVal strTitle As String, Optional ByVal strText As String = "") As Integer
            GetForm(strTitle).Close()
            Return Done()
        End Function

        Public Function WinKill(ByVal strTitle As String, Optional ByVal strText As String = "") As Integer
            GetForm(strTitle).Dispose()
            Return Done()
        End Function

        Public Function WinSetState(ByVal strTitle As String, ByVal strText As String, ByVal nFlags As Integer) As Integer
            Dim objForm As Form = GetForm(strTitle)
            Select Case nFlags
                Case SW_HIDE : objForm.Hide()
                Case SW_SHOW : objForm.Show()
                Case SW_MINIMIZE : objForm.WindowState = FormWindowState.Minimized
                Case SW_MAXIMIZE : objForm.WindowState = FormWindowState.Maximized
                Case SW_RESTORE : objForm.WindowState = FormWindowState.Normal
                Case 64 : objForm.Enabled = True
                Case 65 : objForm.Enabled = False
                Case Else : Return 0
            End Select
            Return Done()
        End Function

        ''' <summary>The window's controls, depth-first, as AutoItX walks them.</summary>
        Private Iterator Function AllControls(ByVal objParent As System.Windows.Forms.Control) As IEnumerable(Of System.Windows.Forms.Control)
            For Each objChild As System.Windows.Forms.Control In objParent.Controls
                Yield objChild
                For Each objGrandChild In AllControls(objChild)
                    Yield objGrandChild
                Next
            Next
        End Function

        Public Function WinGetText(ByVal strTitle As String, Optional ByVal strText As String = "") As String
            Dim blnHidden As Boolean = OptionValue("WinDetectHiddenText") <> 0
            Dim objText As New System.Text.StringBuilder()
            For Each objControl In AllControls(GetForm(strTitle))
                If objControl.Text <> "" AndAlso (blnHidden OrElse objControl.Visible) Then objText.Append(objControl.Text & vbLf)
            Next
            Return objText.ToString()
        End Function

        Public Function WinGetClassList(ByVal strTitle As String, Optional ByVal strText As String = "") As String
            Dim objForm As Form = FindForm(strTitle)
            If objForm Is Nothing Then Return "1"
            Return String.Concat(AllControls(objForm).Select(Function(c) c.GetType().Name & vbLf))
        End Function

        Public Function WinGetPosX(ByVal strTitle As String, Optional ByVal strText As String = "") As Integer
            Return GetForm(strTitle).Left
        End Function

        Public Function WinGetPosY(ByVal strTitle As String, Optional ByVal strText As String = "") As Integer
            Return GetForm(strTitle).Top
        End Function

        Public Function WinGetPosWidth(ByVal strTitle As String, Optional ByVal strText As String = "") As Integer
            Return GetForm(strTitle).Width
        End Function

        Public Function WinGetPosHeight(ByVal strTitle As String, Optional ByVal strText As String = "") As Integer
            Return GetForm(strTitle).Height
        End Function

        ''' <summary>-1 for width and height keeps the size.</summary>
        Public Function WinMove(ByVal strTitle As String, ByVal strText As String, ByVal nX As Integer, ByVal nY As Integer,
                                Optional ByVal nWidth As Integer = -1, Optional ByVal nHeight As Integer = -1) As Integer
            Dim objForm As Form = GetForm(strTitle)
            objForm.SetBounds(nX, nY, If(nWidth = -1, objForm.Width, nWidth), If(nHeight = -1, objForm.Height, nHeight))
            Return Done()
        End Function

#End Region

#Region " Controls"

        ''' <summary>ClassNameNN: the NNth control of type ClassName in the window, counted from 1.</summary>
        Private Function FindControl(ByVal strTitle As String, ByVal strControl As String) As System.Windows.Forms.Control
            Dim objForm As Form = FindForm(strTitle)
            Dim strNumber As String = New String(strControl.Reverse().TakeWhile(AddressOf Char.IsDigit).Reverse().ToArray())
            If objForm Is Nothing OrElse strNumber = "" Then Return Nothing
            Dim strClass As String = strControl.Substring(0, strControl.Length - strNumber.Length)
            Return AllControls(objForm).Where(Function(c) c.GetType().Name = strClass).ElementAtOrDefault(CInt(strNumber) - 1)
        End Function

        Private Function GetControl(ByVal strTitle As String, ByVal strControl As String) As System.Windows.Forms.Control
            Dim objControl As System.Windows.Forms.Control = FindControl(strTitle, strControl)
            If objControl Is Nothing Then Throw New COMException("No control '" & strControl & "' in '" & strTitle & "'.")
            Return objControl
        End Function

        ''' <summary>The control's place in its window's client area.</summary>
        Private Function ClientPosition(ByVal objControl As System.Windows.Forms.Control) As Point
            Return objControl.FindForm().PointToClient(objControl.Parent.PointToScreen(objControl.Location))
        End Function

        Public Function ControlGetHandle(ByVal strTitle As String, ByVal strText As String, ByVal strControl As String) As String
            Dim objControl As System.Windows.Forms.Control = FindControl(strTitle, strControl)
            Return If(objControl Is Nothing, "", objControl.Handle.ToInt64().ToString("X8"))
        End Function

        Public Function ControlGetPosX(ByVal strTitle As String, ByVal strText As String, ByVal strControl As String) As Integer
            Return ClientPosition(GetControl(strTitle, strControl)).X
        End Function

        Public Function ControlGetPosY(ByVal strTitle As String, ByVal strText As String, ByVal strControl As String) As Integer
            Return ClientPosition(GetControl(strTitle, strControl)).Y
        End Function

        Public Function ControlGetPosWidth(ByVal strTitle As String, ByVal strText As String, ByVal strControl As String) As Integer
            Return GetControl(strTitle, strControl).Width
        End Function

        Public Function ControlGetPosHeight(ByVal strTitle As String, ByVal strText As String, ByVal strControl As String) As Integer
            Return GetControl(strTitle, strControl).Height
        End Function

        Public Function ControlMove(ByVal strTitle As String, ByVal strText As String, ByVal strControl As String, ByVal nX As Integer,
                                    ByVal nY As Integer, Optional ByVal nWidth As Integer = -1, Optional ByVal nHeight As Integer = -1) As Integer
            Dim objControl As System.Windows.Forms.Control = GetControl(strTitle, strControl)
            Dim objOffset As Point = ClientPosition(objControl) - New Size(objControl.Location)
            objControl.SetBounds(nX - objOffset.X, nY - objOffset.Y, If(nWidth = -1, objControl.Width, nWidth),
                                 If(nHeight = -1, objControl.Height, nHeight))
            Return Done()
        End Function

        Public Function ControlFocus(ByVal strTitle As String, ByVal strText As String, ByVal strControl As String) As Integer
            Dim objControl As System.Windows.Forms.Control = GetControl(strTitle, strControl)
            objControl.FindForm().Activate()
            Pump(50)
            objControl.Focus()
            Return Done()
        End Function

        ''' <summary>Flag 0 reads AutoIt's key names ({ENTER}); 1 sends the text as it is.</summary>
        Public Function ControlSend(ByVal strTitle As String, ByVal strText As String, ByVal strControl As String,
                                    ByVal strSendText As String, Optional ByVal nMode As Integer = 0) As Integer
            ControlFocus(strTitle, strText, strControl)
            If nMode = 1 Then strSendText = System.Text.RegularExpressions.Regex.Replace(strSendText, "[+^%~(){}\[\]]", "{$0}")
            SendKeys.SendWait(strSendText)
            Return Done()
        End Function

        ''' <summary>A missing window or control answers "1", as AutoItX does on failure.</summary>
        Public Function ControlListView(ByVal strTitle As String, ByVal strText As String, ByVal strControl As String,
                                        ByVal strCommand As String, ByVal strOption1 As String, ByVal strOption2 As String) As String
            Dim objList As ListView = TryCast(FindControl(strTitle, strControl), ListView)
            If objList Is Nothing Then Return "1"
            strCommand = strCommand.ToLower()
            Select Case strCommand
                Case "getitemcount" : Return objList.Items.Count.ToString()
                Case "getselectedcount" : Return objList.SelectedIndices.Count.ToString()
                Case "getsubitemcount" : Return objList.Columns.Count.ToString()
                Case "gettext"
                    Dim intRow As Integer = CInt(strOption1), intColumn As Integer = CInt(strOption2)
                    If intRow < 0 OrElse intRow >= objList.Items.Count Then Return ""
                    If intColumn < 0 OrElse intColumn >= objList.Items(intRow).SubItems.Count Then Return ""
                    Return objList.Items(intRow).SubItems(intColumn).Text
                Case "isselected"
                    Dim intRow As Integer = CInt(strOption1)
                    Return If(intRow >= 0 AndAlso intRow < objList.Items.Count AndAlso objList.Items(intRow).Selected, "1", "0")
                Case "select", "deselect"
                    Dim intFrom As Integer = CInt(strOption1)
                    Dim intTo As Integer = If(strOption2 = "", intFrom, CInt(strOption2))
                    For intRow As Integer = Math.Max(intFrom, 0) To Math.Min(intTo, objList.Items.Count - 1)
                        objList.Items(intRow).Selected = (strCommand = "select")
                    Next
                Case "selectall", "selectclear"
                    For Each objItem As ListViewItem In objList.Items
                        objItem.Selected = (strCommand = "selectall")
                    Next
                Case "viewchange"
                    Select Case strOption1.ToLower()
                        Case "list" : objList.View = View.List
                        Case "details" : objList.View = View.Details
                        Case "smallicons" : objList.View = View.SmallIcon
                        Case "largeicons" : objList.View = View.LargeIcon
                        Case Else : Throw New COMException("Unknown view '" & strOption1 & "'.")
                    End Select
                Case Else
                    Throw New COMException("Unknown ControlListView command '" & strCommand & "'.")
            End Select
            Pump(0)
            Return ""
        End Function

#End Region

#Region " Mouse"

        <DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(ByVal strDisplay As IntPtr) As IntPtr
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XFlush(ByVal ptrDisplay As IntPtr) As Integer
        End Function
        <DllImport("libX11.so.6")> Private Shared Function XCloseDisplay(ByVal ptrDisplay As IntPtr) As Integer
        End Function
        <DllImport("libXtst.so.6")> Private Shared Function XTestFakeMotionEvent(ByVal ptrDisplay As IntPtr, ByVal intScreen As Integer,
                                                                                 ByVal intX As Integer, ByVal intY As Integer, ByVal lngDelay As IntPtr) As Integer
        End Function
        <DllImport("libXtst.so.6")> Private Shared Function XTestFakeButtonEvent(ByVal ptrDisplay As IntPtr, ByVal intButton As Integer,
                                                                                 ByVal blnPress As Boolean, ByVal lngDelay As IntPtr) As Integer
        End Function

        ''' <summary>
        ''' A real pointer click on the X display. MouseCoordMode 1 takes screen coordinates, any
        ''' other value coordinates relative to the active window.
        ''' </summary>
        Public Function MouseClick(Optional ByVal strButton As String = "LEFT", Optional ByVal nX As Integer = 0, Optional ByVal nY As Integer = 0,
                                   Optional ByVal nClicks As Integer = 1, Optional ByVal nSpeed As Integer = -1) As Integer
            Dim intButton As Integer
            Select Case strButton.ToLower()
                Case "left", "main", "primary" : intButton = 1
                Case "middle" : intButton = 2
                Case "right", "menu", "secondary" : intButton = 3
                Case Else : Return 0
            End Select
            If OptionValue("MouseCoordMode") <> 1 Then
                nX += WinGetPosX("")
                nY += WinGetPosY("")
            End If
            Dim ptrDisplay As IntPtr = XOpenDisplay(IntPtr.Zero)
            If ptrDisplay = IntPtr.Zero Then Throw New COMException("No X display.")
            Try
                XTestFakeMotionEvent(ptrDisplay, -1, nX, nY, IntPtr.Zero)
                For intClick As Integer = 1 To nClicks
                    XTestFakeButtonEvent(ptrDisplay, intButton, True, IntPtr.Zero)
                    XFlush(ptrDisplay)
                    Pump(OptionValue("MouseClickDownDelay"))
                    XTestFakeButtonEvent(ptrDisplay, intButton, False, IntPtr.Zero)
                    XFlush(ptrDisplay)
                    Pump(OptionValue("MouseClickDelay"))
                Next
            Finally
                XCloseDisplay(ptrDisplay)
            End Try
            Return Done()
        End Function

#End Region

    End Class

End Namespace
