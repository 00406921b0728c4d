Public Class ProcessarTests

    Private Const Base As String = "INSERT INTO Func1 VALUES ('101', 'Ana Silva', '11111111111', 'A'), ('102', 'Bruno Costa', '22222222222', 'A'), ('103', 'Carla Dias', '33333333333', 'B')"

    ''' <summary>
    ''' Opens FrmProcessar with the files of data/ chosen, as its buttons leave them, and the
    ''' result in a new file; returns that file's name.
    ''' </summary>
    Private Function Escolher(ByVal oForm As FrmProcessar, ByVal sPrincipal As String, ByVal sExcel As String) As String
        oForm.Show()
        oForm.Tb_Fic_P.Text = sPrincipal
        oForm.Tb_Fic_S.Text = Dados("SEC0324.EUR")
        If sExcel > "" Then
            oForm.Tb_Fic_E.Text = sExcel
            oForm.AbrirExcel(sExcel, True)
        End If
        oForm.Tb_Fic_R.Text = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".EUR")
        Return oForm.Tb_Fic_R.Text
    End Function

    ''' <summary>
    ''' March 2024: Ana's base of 100.00 from Mov goes into her " P" record, the sheet's totals
    ''' less the base become SR records, Bruno's "-" record makes a group of its own, and the
    ''' secondary file's establishment 0002 comes last, each group between its R1 and an R3 whose
    ''' rate is the sum of SegSoc's two rates. What the result file held before is replaced.
    ''' </summary>
    <Fact>
    Public Sub ConfirmarEscreveOFicheiroDasSeguradoras()
        NovaBase(Base, "INSERT INTO SegSoc VALUES ('A', 23.75, 11.00), ('B', 11.00, 0)",
                 "INSERT INTO Mov VALUES (2024, 3, '101', '002', 100.00), (2024, 3, '102', '001', 50.00), (2024, 2, '102', '002', 30.00)")
        Dim sResultado As String
        Using oForm As New FrmProcessar
            sResultado = Escolher(oForm, Dados("SEG0324.EUR"), Dados("Seguradoras.xlsx"))
            File.WriteAllText(sResultado, "R0 antigo" & vbCrLf)
            Assert.Equal("Tarefa concluída!", Responder(AddressOf oForm.Bt_Conf.PerformClick, "Yes", "OK").Last())
        End Using
        Assert.Equal(File.ReadAllLines(Dados("Resultado0324.EUR")), File.ReadAllLines(sResultado))
    End Sub

    <Fact>
    Public Sub ConfirmarSemPrincipalOuExcelNaoEscreve()
        NovaBase(Base)
        Using oForm As New FrmProcessar
            Dim sResultado = Escolher(oForm, "", "")
            Assert.Equal({"Falta preencher a identificação do ficheiro principal!"}, Responder(AddressOf oForm.Bt_Conf.PerformClick, "OK"))
            oForm.Tb_Fic_P.Text = Dados("SEG0324.EUR")
            Assert.Equal("Falta preencher a identificação do ficheiro Excel!", Responder(AddressOf oForm.Bt_Conf.PerformClick, "Yes", "OK").Last())
            Assert.False(File.Exists(sResultado))
        End Using
    End Sub

    <Fact>
    Public Sub ConfirmarParaNumFicheiroComTabulacao()
        NovaBase(Base)
        Dim sPrincipal = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & "0324.EUR")
        File.WriteAllText(sPrincipal, File.ReadAllText(Dados("SEG0324.EUR")).Replace("ANA SILVA", "ANA" & vbTab & "SILVA"))
        Using oForm As New FrmProcessar
            Dim sResultado = Escolher(oForm, sPrincipal, Dados("Seguradoras.xlsx"))
            Assert.EndsWith("Registo: 3  está inconsistente.", Responder(AddressOf oForm.Bt_Conf.PerformClick, "Yes", "OK").Last())
            Assert.False(File.Exists(sResultado))
        End Using
    End Sub

End Class
