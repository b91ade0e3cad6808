' Shows an image full-size in a window that closes on any key release, whether on the form or on
' the image control, or on a click on the image.
Imports Leadtools.Codecs
Imports Leadtools.WinForms
Imports System.Windows.Forms

Public Class frmVollbild

    Private Sub frmVollbild_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Close()
    End Sub

    Private Sub frmVollbild_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = ProgrammIcon
    End Sub

    Private Sub ltBigThumb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ltBigThumb.Click
        Try
            ' Close runs only if disposing the image succeeds; any exception is swallowed and
            ' leaves the window open.
            ltBigThumb.Image.Dispose()
            Close()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ltBigThumb_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ltBigThumb.KeyUp
        Close()
    End Sub

End Class
