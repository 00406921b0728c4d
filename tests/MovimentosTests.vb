''' <summary>
''' Tests of the two screens that rewrite MovManua: FrmMovimentos fills in missing reference dates
''' and unit values, and FrmMovimentos_037 gathers code 037 movements into the 19th of the chosen
''' month. Each test starts from a new database and compares every row, as read by the Movimentos
''' query, with the expected rows.
''' </summary>
Public Class MovimentosTests

    ''' <summary>
    ''' In SQLite, joining NULL with || gives NULL for the whole string, so coalesce shows a missing
    ''' DtRef as "-" and keeps the row readable as text.
    ''' </summary>
    Private Const Movimentos As String = "SELECT NFunc || ' ' || CdAlt || ' ' || DtAlt || ' ' || coalesce(DtRef, '-') || ' ' || Qtd || ' ' || ValUnit FROM MovManua ORDER BY NFunc, CdAlt, DtAlt"

    <Fact>
    Public Sub AtualizarPreencheDtRefEValUnit()
        NovaBase("INSERT INTO MovManua VALUES ('1', '037', '2024-03-05 00:00:00', NULL, 1, 0), ('2', '050', '2024-03-06 00:00:00', NULL, 2, 0), ('3', '050', '2024-03-07 00:00:00', NULL, 1, 5), ('4', '045', '2024-03-08 00:00:00', '2024-03-01 00:00:00', 1, 2)")
        Using oForm As New FrmMovimentos
            oForm.Show()
            ' Skip(1) drops the confirmation that was answered Yes, so exactly one more MsgBox,
            ' the success message, must follow.
            Assert.Equal({"Tarefa concluída!"}, Responder(AddressOf oForm.Bt_Conf.PerformClick, "Yes", "OK").Skip(1))
        End Using
        ' Rows with DtRef NULL and ValUnit 0 get DtRef equal to DtAlt, and the 037 row's ValUnit
        ' becomes 1 while the 050 row keeps 0; row 3, with ValUnit 5, keeps its NULL DtRef, and
        ' row 4 is unchanged.
        Assert.Equal({"1 037 2024-03-05 00:00:00 2024-03-05 00:00:00 1 1",
                      "2 050 2024-03-06 00:00:00 2024-03-06 00:00:00 2 0",
                      "3 050 2024-03-07 00:00:00 - 1 5",
                      "4 045 2024-03-08 00:00:00 2024-03-01 00:00:00 1 2"}, Linhas(Movimentos))
    End Sub

    ''' <summary>
    ''' Processing March 2024: the window is 20 to 29 February. Employee 1 has two movements on
    ''' the 19th of March, the first of which takes the window's quantities once; employee 2 has
    ''' none, so his first movement in the window is moved there with the whole quantity. What
    ''' lies outside the window, or has another code, stays.
    ''' </summary>
    <Fact>
    Public Sub Alteracao037JuntaAJanelaNoDia19()
        NovaBase("INSERT INTO MovManua VALUES ('1', '037', '2024-02-20 00:00:00', '2024-02-20 00:00:00', 2, 1), ('1', '037', '2024-02-25 00:00:00', '2024-02-25 00:00:00', 3, 1), ('1', '037', '2024-03-19 00:00:00', '2024-03-19 00:00:00', 1, 1), ('1', '037', '2024-03-19 10:00:00', '2024-03-19 10:00:00', 4, 1)",
                 "INSERT INTO MovManua VALUES ('2', '037', '2024-02-21 10:00:00', '2024-02-21 10:00:00', 4, 1), ('2', '037', '2024-02-29 00:00:00', '2024-02-29 00:00:00', 1, 1)",
                 "INSERT INTO MovManua VALUES ('3', '037', '2024-02-19 00:00:00', '2024-02-19 00:00:00', 7, 1), ('3', '043', '2024-02-22 00:00:00', '2024-02-22 00:00:00', 8, 1)")
        Using oForm As New FrmMovimentos_037
            oForm.Show()
            oForm.Tb_Ano.Text = "2024"
            oForm.Tb_Mes.Text = "3"
            ' Single means that only the confirmation opens; any further MsgBox would be closed by
            ' Responder and add a second text.
            Assert.Single(Responder(AddressOf oForm.Bt_Conf.PerformClick, "Yes"))
        End Using
        ' Employee 1: 1 + 2 + 3 = 6 on the midnight row of 19 March, and the 10:00 row keeps 4.
        ' Employee 2: 4 + 1 = 5 on one row moved from 21 February 10:00 to 19 March at midnight,
        ' and the 29 February row is gone.
        Assert.Equal({"1 037 2024-03-19 00:00:00 2024-03-19 00:00:00 6 1",
                      "1 037 2024-03-19 10:00:00 2024-03-19 10:00:00 4 1",
                      "2 037 2024-03-19 00:00:00 2024-03-19 00:00:00 5 1",
                      "3 037 2024-02-19 00:00:00 2024-02-19 00:00:00 7 1",
                      "3 043 2024-02-22 00:00:00 2024-02-22 00:00:00 8 1"}, Linhas(Movimentos))
    End Sub

    <Fact>
    Public Sub Alteracao037EmJaneiroLeDezembroDoAnoAnterior()
        NovaBase("INSERT INTO MovManua VALUES ('1', '037', '2024-12-31 00:00:00', '2024-12-31 00:00:00', 2, 1), ('1', '037', '2025-01-02 00:00:00', '2025-01-02 00:00:00', 3, 1)")
        Using oForm As New FrmMovimentos_037
            oForm.Show()
            oForm.Tb_Ano.Text = "2025"
            oForm.Tb_Mes.Text = ""
            ' The answers allow for a confirmation answered Yes before the empty month is
            ' reported, and the last text must be that report.
            Assert.Equal("Deve preencher os campos!", Responder(AddressOf oForm.Bt_Conf.PerformClick, "Yes", "OK").Last())
            oForm.Tb_Mes.Text = "1"
            Responder(AddressOf oForm.Bt_Conf.PerformClick, "Yes")
        End Using
        ' January reads the previous December, so the 31 December row moves to 19 January 2025
        ' with its quantity of 2, while the 2 January row lies outside the window and stays.
        Assert.Equal({"1 037 2025-01-02 00:00:00 2025-01-02 00:00:00 3 1",
                      "1 037 2025-01-19 00:00:00 2025-01-19 00:00:00 2 1"}, Linhas(Movimentos))
    End Sub

End Class
