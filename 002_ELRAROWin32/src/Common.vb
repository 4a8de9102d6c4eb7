''' <summary>
''' Gives every class the one WindowsManager, as Common.WindowManager or, through Imports,
''' WindowManager.
''' </summary>
Public Module Common

    Public ReadOnly Property WindowManager() As WindowsManager
        Get
            Return WindowsManager.GetInstance()
        End Get
    End Property

End Module
