Imports ELRARO.Win32.Windows

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Shows real forms on the test desktop and waits for the window manager.</summary>
Public Module Desktop

    Public Sub Pump(Optional ByVal intMilliseconds As Integer = 300)
        Dim objWatch As Stopwatch = Stopwatch.StartNew()
        Do
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While objWatch.ElapsedMilliseconds < intMilliseconds
    End Sub

    Public Function ShowForm(ByVal strTitle As String, ParamArray objControls() As Control) As Form
        Dim objForm As New Form With {.Text = strTitle, .StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(100, 100, 400, 300)}
        objForm.Controls.AddRange(objControls)
        objForm.Show()
        objForm.Activate()
        Pump(500)
        Return objForm
    End Function

End Module
