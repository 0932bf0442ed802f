' Shows an exception's message and stack trace in a Form_errore dialog, through two handlers: one
' takes ThreadExceptionEventArgs and the other takes UnhandledExceptionEventArgs. Both work the
' same way: they try the dialog, and if building or showing it throws, they try once more and then
' exit the application. UnhandledException first casts the event's object to Exception.
Imports System.Threading
Imports VB = Microsoft.VisualBasic
Public Class MdlErrorManager
Friend Class CustomExceptionHandler

    Public Sub OnThreadException(ByVal Sender As Object, ByVal t As ThreadExceptionEventArgs)
        Dim Errore As Form_errore
        Try
            Errore = New Form_errore(t.Exception.Message + vbNewLine + t.Exception.StackTrace)
            Errore.ShowDialog()
        Catch
            Try
                Errore = New Form_errore(t.Exception.Message + vbNewLine + t.Exception.StackTrace)
                Errore.ShowDialog()
            Finally
                Application.Exit()
            End Try
        End Try
    End Sub

    Public Sub UnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Dim Errore As Form_errore
        Dim e1 As Exception = DirectCast(e.ExceptionObject, Exception)
        ' Only an exception whose exact type is ObjectDisposedException returns silently; its
        ' subclasses still get the dialog.
        If e1.GetType() Is GetType(ObjectDisposedException) Then Return
        Try
            Errore = New Form_errore(e1.Message + vbNewLine + e1.StackTrace)
            Errore.ShowDialog()
        Catch
            Try
                Errore = New Form_errore(e1.Message + vbNewLine + e1.StackTrace)
                Errore.ShowDialog()
            Finally
                Application.Exit()
            End Try
        End Try
    End Sub
End Class
End Class
