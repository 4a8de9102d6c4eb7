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

Public Module MessageBoxes

    ''' <summary>Runs the call, closing each dialog that it shows.</summary>
    Public Sub ClosingDialogs(ByVal objCall As Action)
        Using objTimer As New Timer With {.Interval = 300}
            AddHandler objTimer.Tick, Sub()
                                          For Each objDialog In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
                                              objDialog.Close()
                                          Next
                                      End Sub
            objTimer.Start()
            objCall()
        End Using
    End Sub

End Module
