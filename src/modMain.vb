' Startup shows the splash dialog until it closes, disposes it, then runs frmMain as the main
' window.
Option Strict On
Option Explicit On 

Module modMain
    <STAThread()> _
    Public Sub main()
        Application.EnableVisualStyles()
        Application.DoEvents()
        Dim objfrmSplash As New frmSplash
        objfrmSplash.ShowDialog()
        objfrmSplash.Dispose()
        Application.Run(New frmMain)
    End Sub
End Module
