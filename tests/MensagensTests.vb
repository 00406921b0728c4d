''' <summary>
''' Tests of the two screens that write to Mensagens: FrmAnular deletes one year and month's
''' messages for a range of staff numbers, and FrmImportar shows a sheet's messages in a grid and
''' saves them. Each test starts from a new database and checks the table afterwards through the
''' Mensagens query.
''' </summary>
Public Class MensagensTests

    ''' <summary>
    ''' The || operator joins the values as text, so a row reads like "2024/3/3 d"; NFunc is text,
    ''' so "10" sorts before "2".
    ''' </summary>
    Private Const Mensagens As String = "SELECT Ano || '/' || Mes || '/' || NFunc || ' ' || Texto FROM Mensagens ORDER BY Ano, Mes, NFunc"

    <Fact>
    Public Sub AnularApagaAsMensagensDoIntervalo()
        ' With the range "1" to "2", the text comparison also takes "10", which sorts between
        ' them; "3" and April's "1" are left.
        NovaBase("INSERT INTO Mensagens VALUES (2024, 3, '1', 'a'), (2024, 3, '10', 'b'), (2024, 3, '2', 'c'), (2024, 3, '3', 'd'), (2024, 4, '1', 'e')")
        Using oForm As New FrmAnular
            oForm.Show()
            oForm.Tb_Ano.Text = "2024"
            oForm.Tb_Mes.Text = "3"
            oForm.Tb_F1.Text = "1"
            oForm.Tb_F2.Text = "2"
            ' The first answer confirms the deletion, and "OK" closes the final message, whose
            ' text is checked.
            Assert.Equal("Tarefa concluída!", Responder(AddressOf oForm.Bt_Conf.PerformClick, "Yes", "OK").Last())
        End Using
        Assert.Equal({"2024/3/3 d", "2024/4/1 e"}, Linhas(Mensagens))
    End Sub

    <Fact>
    Public Sub AnularComCampoVazioNaoApaga()
        NovaBase("INSERT INTO Mensagens VALUES (2024, 3, '1', 'a')")
        Using oForm As New FrmAnular
            oForm.Show()
            oForm.Tb_F1.Text = "1"
            Assert.Equal({"Deve preencher os campos!"}, Responder(AddressOf oForm.Bt_Conf.PerformClick, "OK"))
            oForm.Tb_Ano.Text = " "
            oForm.Tb_F2.Text = "1"
            ' Mes is still empty here, so the same message comes back even though Ano and both
            ' staff numbers now hold text.
            Assert.Equal({"Deve preencher os campos!"}, Responder(AddressOf oForm.Bt_Conf.PerformClick, "OK"))
        End Using
        Assert.Equal({"2024/3/1 a"}, Linhas(Mensagens))
    End Sub

    ''' <summary>
    ''' The sheet holds a message for a new one, one that replaces a message already there, one
    ''' for a staff number that Func1 does not know, which is shown and not saved, and an empty
    ''' message, saved empty.
    ''' </summary>
    <Fact>
    Public Sub ImportarGravaAsMensagensDaFolha()
        NovaBase("INSERT INTO Func1 VALUES ('101', 'Ana Silva', '11111111111', 'A'), ('102', 'Bruno Costa', '22222222222', 'A')",
                 "INSERT INTO Mensagens VALUES (2024, 3, '102', 'Texto antigo')")
        Using oForm As New FrmImportar
            oForm.Show()
            oForm.Tb_Fix.Text = Dados("Mensagens.xlsx")
            oForm.AbrirExcel(oForm.Tb_Fix.Text, True)
            oForm.ColocaGrelha()
            Assert.Equal({"Ano", "Mês", "Func.", "Nome Funcionário", "Mensagem"},
                         From oColuna As DataGridViewColumn In oForm.Grid.Columns Where oColuna.Visible Select oColuna.HeaderText)
            ' The sheet's rows appear in the grid in sheet order, with the month shown by name and
            ' the staff name looked up in Func1.
            Assert.Equal({"Março Ana Silva", "Março Bruno Costa", "Março Funcionário não existente", "Abril Ana Silva"},
                         From oLinha As DataGridViewRow In oForm.Grid.Rows Select oLinha.Cells("Mes").Value & " " & oLinha.Cells("NomeFunc").Value)
            Assert.Equal("Tarefa concluída!", Responder(AddressOf oForm.Bt_Conf.PerformClick, "Yes", "OK").Last())
        End Using
        Assert.Equal({"2024/3/101 Bom trabalho em março", "2024/3/102 Texto novo", "2024/4/101 "}, Linhas(Mensagens))
    End Sub

End Class
