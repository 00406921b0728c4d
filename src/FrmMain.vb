''' <summary>
''' Main menu window: each of the five menu items builds a new instance of the screen it names and
''' hands it to Abrir, so the handlers share no state and a screen can be opened again once the
''' previous one has closed.
''' </summary>
Public Class FrmMain

    Private Sub MnuProcessar_Click(sender As Object, e As EventArgs) Handles MnuProcessar.Click
        Abrir(New FrmProcessar)
    End Sub

    Private Sub MnuImportar_Click(sender As Object, e As EventArgs) Handles MnuImportar.Click
        Abrir(New FrmImportar)
    End Sub

    Private Sub MnuAnular_Click(sender As Object, e As EventArgs) Handles MnuAnular.Click
        Abrir(New FrmAnular)
    End Sub

    Private Sub MnuMovimentos_Click(sender As Object, e As EventArgs) Handles MnuMovimentos.Click
        Abrir(New FrmMovimentos)
    End Sub

    Private Sub MnuMovimentos037_Click(sender As Object, e As EventArgs) Handles MnuMovimentos037.Click
        Abrir(New FrmMovimentos_037)
    End Sub

    ' Each screen opens modally, new each time, and is disposed when it closes.
    Private Sub Abrir(ByVal oForm As Form)
        Using oForm
            ' ShowDialog returns only when the screen closes, so the Using disposes a screen only
            ' after the user has finished with it.
            oForm.ShowDialog(Me)
        End Using
    End Sub

End Class
