' For a chosen processing year and month, moves the quantities that Cl_Dados reports per employee
' between the 20th and the last day of the previous month onto a movement dated the 19th of the
' processing month, then calls Apaga for that window. Bt_Conf_Click validates the fields and
' derives the window and the target day. For each employee it then either adds the quantity to a
' movement already on the 19th or re-dates one row from the window to that day. Both fields
' default to the current year and month, and Cancel restores them.
Imports System.ComponentModel
Public Class FrmMovimentos_037
    Dim myQueroSair As Boolean = False
    Dim oDados As New Cl_Dados

    Private Sub FrmMovimentos_037_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' vai centrar o form no ecran...
        Me.Top = (My.Computer.Screen.WorkingArea.Height \ 2) - (Me.Height \ 2)
        Me.Left = (My.Computer.Screen.WorkingArea.Width \ 2) - (Me.Width \ 2)
        ' icon do sistema...
        Me.Icon = FrmMain.Icon
        Me.Text = "Alteração 037"
        ' KeyPreview is needed so the form-level KeyDown handler receives Enter and Escape while a
        ' text box has focus.
        Me.KeyPreview = True
        Call LimparForm()
        Me.Tb_Ano.Select()
    End Sub

    Public Sub LimparForm()
        ' Both fields reset to the current year and month as unpadded numbers, so month 5 shows as
        ' 5.
        Me.Tb_Ano.Text = Year(Now)
        Me.Tb_Mes.Text = Month(Now)
        Me.Lb_Aviso.Text = "Esta opção vai atualizar a alteração 037 de acordo com as especificações definidas."
    End Sub

    Private Sub Bt_sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_sair.Click
        myQueroSair = True
        Me.Close()
    End Sub

    Private Sub FrmMovimentos_037_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyData = Keys.Enter Then
            e.SuppressKeyPress = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
        If e.KeyData = Keys.Escape Then
            e.SuppressKeyPress = True
            System.Windows.Forms.SendKeys.Send("+{TAB}")
        End If
    End Sub

    Private Sub FrmMovimentos_037_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        myQueroSair = True
        e.Cancel = False
    End Sub

    Private Sub Bt_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_Cancelar.Click
        Call LimparForm()
        Me.Tb_Ano.Select()
    End Sub

    Private Sub Tb_Ano_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Tb_Ano.KeyPress
        ' Digits, whitespace and control keys such as Backspace still get through, so the parse
        ' check in Bt_Conf_Click remains the real validation.
        If Char.IsPunctuation(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub Tb_Mes_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Tb_Mes.KeyPress
        If Char.IsPunctuation(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub Bt_Conf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_Conf.Click
        Dim StrMSG As String = ""
        StrMSG &= "Vai proceder à atualização da alteração 037 associadas aos funcionários!" & vbCrLf & vbCrLf
        StrMSG &= "Pretende continuar?"
        If MsgBox(StrMSG, MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Seguros") = MsgBoxResult.Yes Then
            Dim iAno As Integer               ' ano processamento 
            Dim iMes As Integer               ' mes processamento
            ' An empty or non-numeric field, or a month outside 1 to 12, stops here with a message.
            If Not Integer.TryParse(Tb_Ano.Text, iAno) Or Not Integer.TryParse(Tb_Mes.Text, iMes) Or iMes < 1 Or iMes > 12 Then
                MsgBox("Deve preencher os campos!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Seguros")
                Exit Sub
            End If
            ' The reference month is the one before the processing month, and the year wraps in
            ' January: 1/2024 gives 12/2023, and 5/2024 gives 4/2024.
            Dim AnoRefen As Integer = 0
            Dim MesRefen As Integer = 0
            If iMes = 1 Then
                AnoRefen = iAno - 1               ' ano referência 
                MesRefen = 12               ' mes referência
            Else
                AnoRefen = iAno
                MesRefen = iMes - 1
            End If
            ' tratar do data inicial(d1)  => mês processamento
            Dim dtAux As Date = "19-" & Microsoft.VisualBasic.Strings.Right("000" + iMes, 2) & "-" & iAno
            Dim d1 As Date = "20-" & Microsoft.VisualBasic.Strings.Right("000" + MesRefen, 2) & "-" & AnoRefen
            Dim d2 As Date
            ' tratar do data final(d2)  => mês anterior ao mês processamento
            If MesRefen = 12 Then
                d2 = "31-12-" & AnoRefen  ' caso mês refer. = 12 , não se pode usar o DateAdd
            Else
                ' The last day is taken as the day before the 1st of the next month, so reference
                ' 4/2024 gives d2 as 30-04-2024, whatever the month's length.
                d2 = DateAdd("d", -1, ("01-" & Microsoft.VisualBasic.Strings.Right("000" + MesRefen + 1, 2) & "-" & AnoRefen))
            End If
            Dim StrDtIni As String = Format(d1, "yyyy-MM-dd")
            Dim StrDtFim As String = Format(d2, "yyyy-MM-dd")
            ' These two strings span the whole of the 19th, so LerMovimentos finds any movement
            ' already dated on that day.
            Dim StrDtIni2 As String = Format(dtAux, "yyyy-MM-dd 00:00:00")
            Dim StrDtFim2 As String = Format(dtAux, "yyyy-MM-dd 23:59:59")
            Dim MyDadosF As DataTable = oDados.LerFuncfromMov(StrDtIni, StrDtFim)
            If MyDadosF.Rows.Count > 0 Then
                For Each oRowF As DataRow In MyDadosF.Rows
                    Dim NFunc As String = oRowF("NFunc")
                    Dim MyDadosAux As DataTable = oDados.LerQuantMov(NFunc, StrDtIni, StrDtFim)
                    If MyDadosAux.Rows.Count > 0 Then
                        For Each oRowAux As DataRow In MyDadosAux.Rows
                            ' Only positive quantities are moved, and only then is Apaga called,
                            ' so zero or negative entries leave the window's records in place.
                            If oRowAux("Quant") > 0 Then
                                Dim Myd As DataTable = oDados.LerMovimentos(NFunc, StrDtIni2, StrDtFim2)      ' ja existe alteração para o mês referente
                                If Myd.Rows.Count > 0 Then
                                    ' The quantity goes once, onto the first of the rows.
                                    Myd.Rows(0)("Qtd") += oRowAux("Quant")
                                    Call oDados.Atualiza(Myd)
                                Else
                                    ' When there is no movement on the 19th yet, one row from the
                                    ' window is reused: its quantity is replaced and both of its
                                    ' dates are set to the 19th.
                                    Myd = oDados.LerUmMovimento(NFunc, StrDtIni, StrDtFim)      ' ainda não existe alteração para o mês referente
                                    ' This value is captured before DtAlt is overwritten, so
                                    ' AtualizaEspecial receives the row's former DtAlt alongside
                                    ' the changed row.
                                    Dim StrDtAux As String = Format(Myd.Rows(0)("DtAlt"), "yyyy-MM-dd HH:mm:ss")
                                    Myd.Rows(0)("Qtd") = oRowAux("Quant")
                                    Myd.Rows(0)("DtAlt") = dtAux
                                    Myd.Rows(0)("DtRef") = dtAux
                                    Call oDados.AtualizaEspecial(Myd, StrDtAux)
                                End If
                                ' apagar a alteração de 037 na tabela movimentos
                                Call oDados.Apaga(NFunc, StrDtIni, StrDtFim)
                            End If
                        Next
                    End If
                Next
            Else
                MsgBox("Não existem Funcionários nas condições definidas!", MsgBoxStyle.Information, "Seguros")
            End If
            ' This is reached only after Yes; a validation failure exits earlier and keeps the
            ' typed values for correction.
            LimparForm()
        End If
    End Sub
End Class
