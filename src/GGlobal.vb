Imports Skidata.Internationalization

Module GGlobal
    Public Config As GBasic.GConfig
    Public MMessage As GBasic.GMMessage
    Public MDataBaseName As String
    Public IsModeRepair As Boolean

    <STAThread()>
    Sub Main()

        'Handle Exceptions
        GBasicCS.HandleException.ActivateExceptionHandler()

        ' Lot of global variables from Other DLL, cant be init without being in STA thread
        If Command() = "-r" Then
            ' Repair mode is on only when the argument string is exactly -r; anything else leaves
            ' it False.
            IsModeRepair = True
        End If
        UpgradeSupport.InitUpgradeSupport()

        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        ' Releases translation resources even if the form throws.
        Try
            Application.Run(New frmInfo)
        Finally
            ' Dispose of translation Resources
            ResourceFileManager.MyInstance.Dispose()
        End Try
    End Sub

End Module
