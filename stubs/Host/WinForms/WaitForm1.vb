' Stand-in for the host platform's class NASA.CONSOFT.CoreFoundation.WaitForm1: the wait form that
' SplashScreenManager.ShowForm opens during the module's install.

Namespace NASA.CONSOFT.CoreFoundation

    Public Class WaitForm1
        Inherits DevExpress.XtraWaitForm.WaitForm

        Public Sub New()
            Name = "WaitForm1"
            Text = "WaitForm1"
            SetCaption("Por favor espere...")
        End Sub
    End Class

End Namespace
