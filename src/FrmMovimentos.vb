''' <summary>
''' Shows a dialog that, after a Yes/No confirmation, runs two update routines on its Cl_Dados
''' instance and then reports completion. On load the form centres itself on the screen's working
''' area, borrows the main form's icon and sets the warning text. Confirming runs UpdateMovDT and
''' then UpdateMovVal, and the text is reset whether or not the user agreed. Enter and Escape move
''' focus forward and back instead of acting on the form.
''' </summary>
Public Class FrmMovimentos
    Dim myQueroSair As Boolean = False
    Dim oDados As New Cl_Dados

    Private Sub FrmMovimentos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' vai centrar o form no ecran...
        Me.Top = (My.Computer.Screen.WorkingArea.Height \ 2) - (Me.Height \ 2)
        Me.Left = (My.Computer.Screen.WorkingArea.Width \ 2) - (Me.Width \ 2)
        ' icon do sistema...
        Me.Icon = FrmMain.Icon
        Me.Text = "Atualizar Movimentos"
        ' KeyPreview lets the form's KeyDown handler see keys before the focused control does, and
        ' the Enter and Escape handling below depends on that.
        Me.KeyPreview = True
        Call LimparForm()
    End Sub

    Public Sub LimparForm()
        Me.Lb_Aviso.Text = "Esta opção vai atualizar as alterações de acordo com as especificações definidas."
    End Sub

    Private Sub Bt_sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_sair.Click
        myQueroSair = True
        Me.Close()
    End Sub

    Private Sub FrmMovimentos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        myQueroSair = True
        e.Cancel = False
    End Sub

    Private Sub FrmMovimentos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyData = Keys.Enter Then
            e.SuppressKeyPress = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
        If e.KeyData = Keys.Escape Then
            e.SuppressKeyPress = True
            ' This sends Shift+Tab, so Escape steps focus backward rather than closing the form.
            System.Windows.Forms.SendKeys.Send("+{TAB}")
        End If
    End Sub

    Private Sub Bt_Conf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_Conf.Click
        Dim StrMSG As String = ""
        StrMSG &= "Vai proceder à atualização das Alterações associadas aos Funcionários!" & vbCrLf & vbCrLf
        StrMSG &= "Pretende continuar?"
        ' DefaultButton2 makes No the default answer, so a stray Enter declines.
        If MsgBox(StrMSG, MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Seguros") = MsgBoxResult.Yes Then
            Call oDados.UpdateMovDT()
            Call oDados.UpdateMovVal()
            MsgBox("Tarefa concluída!", MsgBoxStyle.Information, "Seguros")
        End If
        LimparForm()
    End Sub
End Class
