''' <summary>
''' Collects a year, a month and two employee bounds, asks for confirmation, and hands them to
''' oDados.ApagaMensagens to cancel the matching messages. On load and after every confirm or
''' cancel, LimparForm resets the fields to the current year and month with empty bounds. KeyPreview
''' lets the form-level KeyDown turn Enter into Tab and Escape into Shift+Tab, so the user can move
''' between fields from the keyboard. The key filters on the year and month boxes only block some
''' characters, so Bt_Conf_Click's TryParse checks are what actually enforce numeric input.
''' </summary>
Public Class FrmAnular
    Private myQueroSair As Boolean = False
    Dim oDados As New Cl_Dados

    Private Sub FrmAnular_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' centra o form
        Me.Top = (My.Computer.Screen.WorkingArea.Height \ 2) - (Me.Height \ 2)
        Me.Left = (My.Computer.Screen.WorkingArea.Width \ 2) - (Me.Width \ 2)
        ' icon
        Me.Icon = FrmMain.Icon
        Me.Text = "Anulação Mensagens"
        ' Without this, the focused text box would receive Enter and Escape and the form's KeyDown
        ' would never see them.
        Me.KeyPreview = True
        LimparForm()
        Tb_Ano.Select()
    End Sub

    Public Sub LimparForm()
        ' The month is written unpadded, so March shows as "3".
        Tb_Ano.Text = CStr(Year(Now))
        Tb_Mes.Text = CStr(Month(Now))
        Tb_F1.Text = ""
        Tb_F2.Text = ""
    End Sub

    Private Sub Bt_sair_Click(sender As Object, e As EventArgs) Handles Bt_sair.Click
        myQueroSair = True
        Me.Close()
    End Sub

    Private Sub FrmAnular_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyData includes modifiers, so Shift+Enter or Ctrl+Enter do not match and are not
        ' redirected.
        If e.KeyData = Keys.Enter Then
            e.SuppressKeyPress = True
            ' Suppressing the key first stops Enter from also reaching the focused control before
            ' the synthetic Tab moves focus.
            SendKeys.Send("{TAB}")
        End If

        If e.KeyData = Keys.Escape Then
            e.SuppressKeyPress = True
            SendKeys.Send("+{TAB}")
        End If
    End Sub

    Private Sub FrmAnular_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        myQueroSair = True
        e.Cancel = False
    End Sub

    Private Sub Bt_Cancelar_Click(sender As Object, e As EventArgs) Handles Bt_Cancelar.Click
        LimparForm()
        Tb_Ano.Select()
    End Sub

    Private Sub Tb_Ano_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Tb_Ano.KeyPress
        ' Digits, Backspace and spaces pass, so a value such as "20 24" can still be typed and is
        ' rejected only by TryParse on confirmation.
        If Char.IsPunctuation(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub Tb_Mes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Tb_Mes.KeyPress
        If Char.IsPunctuation(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub Bt_Conf_Click(sender As Object, e As EventArgs) Handles Bt_Conf.Click
        Dim Resp As MsgBoxResult
        Dim Linha As String = ""
        ' Or evaluates every operand, so both TryParse calls run even when the first one fails.
        Dim iAno, iMes As Short

        ' Year and month must read as Short numbers, and the employee bounds must not be empty.
        If Not Short.TryParse(Tb_Ano.Text, iAno) Or Not Short.TryParse(Tb_Mes.Text, iMes) Or Tb_F1.Text = "" Or Tb_F2.Text = "" Then
            MsgBox("Deve preencher os campos!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Seguros")
            Exit Sub
        End If

        Linha = ""
        Linha = Linha & "Vai proceder à anulação de Mensagens associadas aos funcionários!" & vbCrLf & vbCrLf
        Linha = Linha & "Ano: " & Tb_Ano.Text & vbCrLf
        Linha = Linha & "Mês: " & Tb_Mes.Text & vbCrLf
        Linha = Linha & "Entre os funcionários: " & Tb_F1.Text & " e " & Tb_F2.Text & vbCrLf & vbCrLf
        Linha = Linha & "Pretende continuar?"
        ' DefaultButton2 makes No the default, so pressing Enter on the prompt does not start the
        ' cancellation.
        Resp = MsgBox(Linha, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Seguros")

        If Resp = MsgBoxResult.Yes Then
            ' Year and month go as the Short numbers read above, and the employee bounds are passed
            ' on as the typed text.
            oDados.ApagaMensagens(iAno, iMes, Tb_F1.Text, Tb_F2.Text)
            MsgBox("Tarefa concluída!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Seguros")
        End If

        ' Runs on both Yes and No, so the entered values are cleared either way.
        LimparForm()
    End Sub

End Class
