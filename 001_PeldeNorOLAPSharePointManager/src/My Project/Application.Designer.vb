' The start of the Manager: the settings and the licence state are read, then fMain (its default
' instance, My.Forms.fMain) is the main window, and the program ends when it closes.
Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateMainForm()
            Global.PeldeNor.OLAP.SharePoint.Manager.mVariables.subReadSettings()
            Me.MainForm = Global.PeldeNor.OLAP.SharePoint.Manager.fMain
        End Sub

    End Class

End Namespace
