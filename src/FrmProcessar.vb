' A Windows form that merges one or two fixed-width .EUR remuneration files with an Excel sheet of
' per-employee totals and writes a new .EUR file. The user picks each file with its own button,
' and choosing the Excel file loads its first sheet into dtExcel straight away. On confirmation,
' the month and year are taken from the principal file name and both .EUR files are checked for
' tab characters. Their lines are then split by record type into dtEstab (R1), dtTotais (R3) and
' dtFunc (detail), with a social security code and rate looked up for each employee through
' Cl_Dados. Each Excel row adds a base value to the employee's positive P line and appends an SR
' line with the rest of its total. dtFunc is then sorted and written in groups, each opened by an
' R1 header and closed by an R3 total line.
Imports System.ComponentModel
Imports Syncfusion.XlsIO
Imports System.IO
Imports System.Text

Public Class FrmProcessar
    Private myQueroSair As Boolean = False
    ''' <summary>
    ''' Data access object used by ProcuraSS and ProcuraMovSA for the lookups by NISS, social
    ''' security code and month.
    ''' </summary>
    Private oDados As New Cl_Dados
    ''' <summary>
    ''' CriaDtExcel gives this table seven named columns at load, but AbrirExcel replaces it with
    ''' the exported sheet, so the confirm loop reads its cells by position only.
    ''' </summary>
    Private dtExcel As New DataTable
    ''' <summary>
    ''' Holds every detail line from both .EUR files plus the SR lines built from Excel; it is the
    ''' only table written out line by line.
    ''' </summary>
    Private dtFunc As New DataTable
    Private dtEstab As New DataTable
    Private dtTotais As New DataTable
    ''' <summary>
    ''' The R0 line of the principal file, written as the first line of the output.
    ''' </summary>
    Private sPrimeiraLinha As String
    ''' <summary>
    ''' Month and year taken from the principal file name in Bt_Conf_Click, then passed to LerMovSA
    ''' for each Excel row.
    ''' </summary>
    Private iMes As Short
    Private iAno As Short


    Private Sub FrmProcessar_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Centres the form in the screen's working area, so the taskbar is not counted.
        Me.Top = ((My.Computer.Screen.WorkingArea.Height \ 2) - (Me.Height \ 2))
        Me.Left = ((My.Computer.Screen.WorkingArea.Width \ 2) - (Me.Width \ 2))
        Me.Icon = FrmMain.Icon
        ' Lets the form's KeyDown handler see Enter and Esc before the focused control does.
        Me.KeyPreview = True

        LimparForm()
        ' Built once per form load; each successful AbrirExcel call replaces it.
        CriaDtExcel()

    End Sub

    ''' <summary>
    ''' Clears the four file boxes and disables the result box until Bt_Fic_R sets a path again.
    ''' </summary>
    Sub LimparForm()

        Tb_Fic_P.Text = ""
        Tb_Fic_S.Text = ""
        Tb_Fic_E.Text = ""
        Tb_Fic_R.Text = ""
        Tb_Fic_R.Enabled = False

    End Sub

    Private Sub FrmProcessar_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        'Teclas de Atalho
        If e.KeyData = Keys.Enter Then ' enter passa ao proximo campo
            'Referencia para passar Tab - faz o enter como o Tab
            e.SuppressKeyPress = True
            SendKeys.Send("{TAB}")
        End If

        If e.KeyData = Keys.Escape Then 'shift+tab passa de tras
            'Referencia para passar Shift+ Tab - faz o Esc como o Shift+Tab
            e.SuppressKeyPress = True
            SendKeys.Send("+{TAB}")
        End If

    End Sub

    ''' <summary>
    ''' Closing is never cancelled here; myQueroSair is also set on the Exit button path.
    ''' </summary>
    Private Sub FrmProcessar_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        myQueroSair = True
        e.Cancel = False
    End Sub

    Private Sub Bt_sair_Click(sender As Object, e As EventArgs) Handles Bt_sair.Click
        myQueroSair = True
        Me.Close()
    End Sub

    Private Sub Bt_Cancelar_Click(sender As Object, e As EventArgs) Handles Bt_Cancelar.Click
        LimparForm()
    End Sub

    ''' <summary>
    ''' Shows an open-file dialog and returns the chosen path, or Nothing on cancel; mode 0 filters
    ''' Excel workbooks, any other mode .EUR files.
    ''' </summary>
    Function GetFile(ByVal iModo As Short) As String

        Dim FD As New OpenFileDialog

        With FD
            .AddExtension = True
            If iModo = 0 Then
                .Filter = "Excel |*.xls*"
            Else
                .Filter = "Texto |*.EUR"
            End If
            .Multiselect = False
            .Title = "Selecione um Ficheiro"
            ' Turned off so a name that does not exist yet can be typed, as the result file needs;
            ' only the folder must exist.
            .CheckFileExists = False
            .CheckPathExists = True
            .FileName = ""
        End With

        If FD.ShowDialog = Windows.Forms.DialogResult.OK Then
            Return FD.FileName
        Else
            Return Nothing
        End If


    End Function

    ''' <summary>
    ''' Loads the first worksheet of sFile into dtExcel and reports success through bPode; on any
    ''' error it shows the message and leaves bPode False.
    ''' </summary>
    Sub AbrirExcel(ByVal sFile As String, ByRef bPode As Boolean)
        Dim excelEngine As ExcelEngine = New ExcelEngine
        Dim application As IApplication = excelEngine.Excel

        Try
            Dim workBook As IWorkbook = application.Workbooks.Open(sFile, ExcelOpenType.Automatic)
            Dim Ws As IWorksheet = workBook.Worksheets(0)
            ' Exports the whole used range with formula results rather than formula text, so the
            ' total column can be read as a number.
            dtExcel = Ws.ExportDataTable(Ws.UsedRange, ExcelExportDataTableOptions.ComputedFormulaValues)

            workBook.Close()

            bPode = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Seguros")
            bPode = False
        Finally
            ' Runs on both paths, so the engine is always disposed, and it is told not to raise an
            ' error for the workbook that was opened but not saved.
            excelEngine.ThrowNotSavedOnDestroy = False
            excelEngine.Dispose()
        End Try

    End Sub

    Private Sub Bt_Fic_E_Click(sender As Object, e As EventArgs) Handles Bt_Fic_E.Click

        Dim sFilePath As String
        Dim bPode As Boolean = True

        sFilePath = GetFile(0)

        ' In Visual Basic, a string that is Nothing compares equal to "", so a cancelled dialog
        ' takes this empty branch.
        If sFilePath = "" Then
            'Se o utilizador clicar em [Cancelar], GetFile retorna Nothing
        Else
            Tb_Fic_E.Text = sFilePath

            ' The workbook is read as soon as it is chosen, so dtExcel is ready before Bt_Conf is
            ' pressed.
            AbrirExcel(Tb_Fic_E.Text, bPode)
            If bPode Then
                'Nada
            Else
                ' Clearing the box makes Bt_Conf_Click refuse to run with a workbook that failed
                ' to load.
                Tb_Fic_E.Text = ""
            End If

        End If

    End Sub

    Private Sub Bt_Fic_P_Click(sender As Object, e As EventArgs) Handles Bt_Fic_P.Click

        Dim sFilePath As String

        ' The principal, second and result files all use the .EUR filter.
        sFilePath = GetFile(1)

        If sFilePath = "" Then
            'Se o utilizador clicar em [Cancelar], GetFile retorna Nothing
        Else
            Tb_Fic_P.Text = sFilePath
        End If

    End Sub

    Private Sub Bt_Fic_S_Click(sender As Object, e As EventArgs) Handles Bt_Fic_S.Click

        Dim sFilePath As String

        sFilePath = GetFile(1)

        If sFilePath = "" Then
            'Se o utilizador clicar em [Cancelar], GetFile retorna Nothing
        Else
            Tb_Fic_S.Text = sFilePath
        End If

    End Sub

    Private Sub Bt_Fic_R_Click(sender As Object, e As EventArgs) Handles Bt_Fic_R.Click

        Dim sFilePath As String

        sFilePath = GetFile(1)

        If sFilePath = "" Then
            'Se o utilizador clicar em [Cancelar], GetFile retorna Nothing
        Else
            Tb_Fic_R.Text = sFilePath
            ' The result box is only enabled once a path has been picked.
            Tb_Fic_R.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Checks the inputs, loads both .EUR files and the Excel totals into tables, and writes the
    ''' result file. It stops at the first failed check or when the user answers No.
    ''' </summary>
    Private Sub Bt_Conf_Click(sender As Object, e As EventArgs) Handles Bt_Conf.Click

        Dim sNome As String
        Dim iPos As Short
        Dim sMsg As String
        Dim bCriado As Boolean
        Dim iNegPos As Short


        ' Upper case makes the ".EUR" search case-insensitive; positions stay the same because the
        ' case change keeps the length.
        sNome = UCase(Tb_Fic_P.Text)
        iPos = InStr(sNome, ".EUR")
        ' With no ".EUR" after four MMYY digits, as in an empty box, there is no month to take.
        If iPos < 5 OrElse Not IsNumeric(Mid(sNome, iPos - 4, 4)) Then
            MsgBox("Falta preencher a identificação do ficheiro principal!", MsgBoxStyle.Critical, "Seguros")
            Exit Sub
        End If
        ' The four characters before ".EUR" are read as MMYY; for a name ending "0612.EUR", "06"
        ' gives iMes 6.
        iMes = CShort(Mid(Tb_Fic_P.Text, iPos - 4, 2))
        ' The last two digits are added to 2000, so "12" gives iAno 2012.
        iAno = Val(Mid(Tb_Fic_P.Text, iPos - 2, 2)) + 2000

        sMsg = "Processamento das Seguradoras referente a:" & vbCrLf &
                                                                "Mês: " & iMes & " Ano: " & iAno & vbCrLf &
                                                                "Pretende continuar?"

        ' No is the default button, so pressing Enter on this prompt cancels.
        If MsgBox(sMsg, vbQuestion + vbYesNo + vbDefaultButton2, "Seguros") = vbNo Then
            Exit Sub
        End If

        ' Scans both .EUR files for tab characters before anything is loaded, and stops the run if
        ' one is found.
        VerificaFicheiro(Tb_Fic_P.Text, Tb_Fic_S.Text, bCriado)

        If Not bCriado Then
            Exit Sub
        End If

        If Tb_Fic_P.Text = "" Then
            MsgBox("Falta preencher a identificação do ficheiro principal!", MsgBoxStyle.Critical, "Seguros")
        Else
            If Tb_Fic_E.Text = "" Then
                MsgBox("Falta preencher a identificação do ficheiro Excel!", MsgBoxStyle.Critical, "Seguros")
            Else
                If Tb_Fic_R.Text = "" Then
                    MsgBox("Falta preencher a identificação do ficheiro resultante!", MsgBoxStyle.Critical, "Seguros")
                Else
                    ' The paths are compared as exact text, so the same file written with
                    ' different case is not caught here.
                    If Tb_Fic_R.Text = Tb_Fic_P.Text Or Tb_Fic_R.Text = Tb_Fic_S.Text Then
                        MsgBox("O ficheiro resultante (.EUR) não pode ter o mesmo nome que os outros!", MsgBoxStyle.Critical, "Seguros")
                    Else

                        ' iNegPos starts at -1, a value no NEGPOS string equals, so the first row
                        ' written opens a group.
                        sPrimeiraLinha = ""
                        iNegPos = -1
                        ' Columns are added to the tables that the end of the previous run
                        ' replaced with new ones; adding them twice to one table would fail on the
                        ' repeated names.
                        CriaDtFunc()
                        CriaDtEstab()
                        CriaDtTotais()

                        ' The principal file is read first and is the only source of the R0 line;
                        ' its detail lines come before the second file's in dtFunc.
                        LerFxEur(Tb_Fic_P.Text, 1)
                        ' The second file is optional; an empty box skips it.
                        If Tb_Fic_S.Text > "" Then
                            LerFxEur(Tb_Fic_S.Text, 2)
                        End If


                        'Lê o ficheiro do excel - Inicio
                        iPos = 0
                        For Each row As DataRow In dtExcel.Rows

                            iPos = iPos + 1
                            ' The first exported row of the sheet is skipped; data starts on the
                            ' second row.
                            If iPos > 1 Then
                                'Linha maior que a primeira
                                If Not IsDBNull(row(0)) Then
                                    'Se o Nº Func estiver preenchido
                                    Dim sNissPs As String
                                    Dim sNumFunc As String
                                    Dim decBase As Decimal
                                    Dim dValRem As Decimal
                                    Dim sValRem As String
                                    ' Column 1 holds the NISS that links the row to dtFunc, and
                                    ' column 0 holds the employee number used for the month
                                    ' lookup.
                                    sNissPs = row(1)
                                    sNumFunc = row(0)
                                    ' decBase is 0 when no movement row exists for this employee,
                                    ' month and year.
                                    ProcuraMovSA(sNumFunc, decBase)

                                    If decBase > 0 Then
                                        Dim FoundRowsF() As DataRow
                                        ' Finds the employee's positive line of nature " P" (a
                                        ' leading space, then P, filling the two-character field).
                                        FoundRowsF = dtFunc.Select("NISSPS='" & sNissPs & "' and NEGPOS=1 and NATREM=' P'")
                                        If FoundRowsF.Count = 0 Then
                                            ' With no P line to receive it, the base is not moved,
                                            ' so the SR line below carries the full Excel total.
                                            decBase = 0
                                        Else
                                            ' VALREM holds hundredths as nine digits: "000123456"
                                            ' is 1234.56, plus a base of 100.50 gives 1335.06,
                                            ' written back as "000133506". Str puts a leading
                                            ' space before a positive number, which Mid(…, 2)
                                            ' drops.
                                            dValRem = FoundRowsF(0)("VALREM") / 100 + decBase
                                            sValRem = Mid(Str(Int(dValRem * 100)), 2)
                                            sValRem = Microsoft.VisualBasic.Right("000000000" & sValRem, 9)
                                            FoundRowsF(0)("VALREM") = sValRem
                                        End If

                                    End If

                                    Dim FoundRows() As DataRow
                                    ' Any line with this NISS, of either sign or nature, serves as
                                    ' the template for the new SR line.
                                    FoundRows = dtFunc.Select("NISSPS='" & sNissPs & "' ")
                                    If FoundRows.Count > 0 Then
                                        Dim sValRet As String
                                        Dim valorDecimal As Decimal
                                        Dim Row1(15) As String
                                        For i As Integer = 0 To 15
                                            ' Copies all 16 columns of the first match into an
                                            ' array of strings, so the new row starts as a copy of
                                            ' it.
                                            Row1(i) = FoundRows(0)(i)
                                        Next
                                        ' Val only reads a period as the decimal separator, so
                                        ' commas are replaced first. A total of "250,75" less a
                                        ' base of 100.50 gives 150.25, which becomes 15025 and
                                        ' then "000015025".
                                        valorDecimal = Int(Math.Round((Val(Replace(CStr(row(6)), ",", ".")) - decBase) * 100, 2))
                                        sValRet = Microsoft.VisualBasic.Right("000000000" & Mid(Str(valorDecimal), 2), 9)
                                        Dim rowF As DataRow = dtFunc.NewRow()
                                        For I As Integer = 0 To 15
                                            rowF(I) = Row1(I)
                                        Next
                                        ' The copied fields are overwritten so the new line is a
                                        ' positive SR remuneration with zero days.
                                        rowF("VALREM") = sValRet
                                        rowF("NATREM") = "SR"
                                        rowF("DIASTRB") = "000"
                                        rowF("SINDIA") = "0"
                                        rowF("SINREM") = "0"
                                        rowF("NEGPOS") = "1"
                                        ' SR lines go into dtFunc, so they are sorted and grouped
                                        ' with the lines read from the files.
                                        dtFunc.Rows.Add(rowF)
                                    End If

                                End If

                            End If
                        Next
                        'Lê o ficheiro do excel - Fim

                        'Ordena e produz ficheiro .EUR
                        Dim iNoReg As Short
                        Dim sNisSEE As String
                        Dim sEstab As String
                        Dim sSegSoc As String
                        Dim sTaxa As String
                        Dim decTotRem As Decimal
                        Dim bPodeCriar As Boolean
                        sNisSEE = String.Empty
                        sEstab = String.Empty
                        sSegSoc = String.Empty
                        sTaxa = String.Empty
                        bPodeCriar = True

                        'Cria estrutura do ficheiro
                        Using ficheiroSaida As New StreamWriter(Tb_Fic_R.Text, False)
                            ' The writer is opened in overwrite mode before this check, so the
                            ' result file is created or emptied even when dtFunc has no rows.
                            If dtFunc.Rows.Count > 0 Then
                                ' The R0 line is written first; it stays empty if the principal
                                ' file had none.
                                sMsg = sPrimeiraLinha & vbCrLf
                                ficheiroSaida.Write(sMsg)

                                Dim dataView As New DataView(dtFunc)
                                ' A string sort: NEGPOS "0" (negative lines) comes before "1",
                                ' then establishment, social security code and NISS order the
                                ' lines within it.
                                dataView.Sort = "NEGPOS,ESTABEE,SEGSOC,NISSPS"

                                iNoReg = 0
                                For Each drv As DataRowView In dataView

                                    ' Lines with an empty record type, such as blank lines in the
                                    ' input files, are left out of the output.
                                    If drv.Item(0) > "" Then

                                        ' iNegPos starts at -1, so the first written row always
                                        ' opens a group. iNoReg is still 0 then, so no R3 is
                                        ' written before it.
                                        If drv("NEGPOS") <> iNegPos Then
                                            'É o registo R3 o Seguinte (total do R1)
                                            If iNoReg > 0 Then
                                                ' A change of sign group closes the previous group
                                                ' with its R3 line before the new R1 header.
                                                CriaR3(sMsg, sNisSEE, sEstab, decTotRem, sTaxa, iNoReg)
                                                sMsg = sMsg & vbCrLf
                                                ficheiroSaida.Write(sMsg)
                                            End If

                                            iNegPos = drv("NegPos")
                                            sEstab = drv("ESTABEE")
                                            sSegSoc = drv("SEGSOC")
                                            sNisSEE = drv("NISSEE")
                                            sTaxa = drv("TAXA")
                                            ' When no R1 matches the establishment and reference
                                            ' month, no header is written, but the group's detail
                                            ' lines still are.
                                            CriaR1(sEstab, drv("MREFREM"), sMsg, bPodeCriar)
                                            If bPodeCriar Then
                                                sMsg = sMsg & vbCrLf
                                                ficheiroSaida.Write(sMsg)
                                            End If

                                        Else
                                            ' Within the same sign, a change of establishment also
                                            ' closes the group and opens a new one.
                                            If sEstab <> drv("ESTABEE") Then
                                                'É o registo R3 o Seguinte (total do R1)
                                                If iNoReg > 0 Then
                                                    CriaR3(sMsg, sNisSEE, sEstab, decTotRem, sTaxa, iNoReg)
                                                    sMsg = sMsg & vbCrLf
                                                    ficheiroSaida.Write(sMsg)
                                                End If

                                                iNegPos = drv("NegPos")
                                                sEstab = drv("ESTABEE")
                                                sSegSoc = drv("SEGSOC")
                                                sNisSEE = drv("NISSEE")
                                                sTaxa = drv("TAXA")
                                                CriaR1(sEstab, drv("MREFREM"), sMsg, bPodeCriar)
                                                If bPodeCriar Then
                                                    sMsg = sMsg & vbCrLf
                                                    ficheiroSaida.Write(sMsg)
                                                End If

                                            Else
                                                ' Within the same sign and establishment, a change
                                                ' of social security code closes the group as well.
                                                If sSegSoc <> drv("SEGSOC") Then
                                                    'É o registo R3 o Seguinte (total do R1)
                                                    If iNoReg > 0 Then
                                                        CriaR3(sMsg, sNisSEE, sEstab, decTotRem, sTaxa, iNoReg)
                                                        sMsg = sMsg & vbCrLf
                                                        ficheiroSaida.Write(sMsg)
                                                    End If

                                                    iNegPos = drv("NegPos")
                                                    sEstab = drv("ESTABEE")
                                                    sSegSoc = drv("SEGSOC")
                                                    sNisSEE = drv("NISSEE")
                                                    sTaxa = drv("TAXA")
                                                    CriaR1(sEstab, drv("MREFREM"), sMsg, bPodeCriar)
                                                    If bPodeCriar Then
                                                        sMsg = sMsg & vbCrLf
                                                        ficheiroSaida.Write(sMsg)
                                                    End If

                                                End If
                                            End If
                                        End If

                                        ' The trackers are refreshed on every line, so the next
                                        ' line is compared with this one and the final R3 uses the
                                        ' last group's values.
                                        iNegPos = drv("NegPos")
                                        sEstab = drv("ESTABEE")
                                        sSegSoc = drv("SEGSOC")
                                        sNisSEE = drv("NISSEE")
                                        sTaxa = drv("TAXA")

                                        ' SINREM "0" adds the converted VALREM to the group total;
                                        ' any other sign character subtracts it.
                                        decTotRem = decTotRem + IIf(drv("SINREM") = "0", RotinasBase.TransformaEmDouble(drv("VALREM")), -RotinasBase.TransformaEmDouble(drv("VALREM")))

                                        iNoReg = iNoReg + 1
                                        sMsg = ""
                                        ' Writes columns 0 to 12 (TPREG to PROFIS) and a space;
                                        ' the 123 characters of full-width fields plus the space
                                        ' make 124, the same length as the R1 and R3 lines.
                                        ' NEGPOS, SEGSOC and TAXA are not written.
                                        For index As Integer = 0 To 12
                                            sMsg = sMsg & drv(index)
                                        Next
                                        sMsg = sMsg & " "
                                        sMsg = sMsg & vbCrLf
                                        ficheiroSaida.Write(sMsg)

                                    End If

                                Next
                                ' Closes the last open group, since no later change of key would
                                ' trigger its R3.
                                If iNoReg > 0 Then
                                    CriaR3(sMsg, sNisSEE, sEstab, decTotRem, sTaxa, iNoReg)
                                    sMsg = sMsg & vbCrLf
                                    ficheiroSaida.Write(sMsg)
                                End If

                            End If
                        End Using

                        MsgBox("Tarefa concluída!", MsgBoxStyle.Information, "Seguros")
                        LimparForm()
                        ' New, empty tables let the next run's CriaDt calls add their columns
                        ' again.
                        dtEstab = New DataTable
                        dtFunc = New DataTable
                        dtTotais = New DataTable

                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads each file to its end and fails on the first line that contains a tab character, naming
    ''' the file and the line number. The second file is checked only when a path is given.
    ''' </summary>
    Sub VerificaFicheiro(ByVal sFicP As String, ByVal sFicS As String, ByRef bOk As Boolean)

        Dim rEntrada As New StreamReader(sFicP, Encoding.Default)
        Dim rEntrada2 As StreamReader
        bOk = True

        Dim sLinha As String
        Dim iCont As Short
        Dim iTam As Short
        Dim iNoReg As Short = 0
        Dim sMsg As String

        ' ReadLine returns Nothing at the end of the file; Len(Nothing) is 0, so that last pass
        ' checks nothing before the loop exits.
        Do
            sLinha = rEntrada.ReadLine()
            iNoReg = iNoReg + 1
            iTam = Len(sLinha)
            For iCont = 1 To iTam
                ' Character code 9 is the tab.
                If Asc(Mid(sLinha, iCont, 1)) = 9 Then
                    sMsg = "Ficheiro :" & sFicP & vbCrLf & "Registo: " & iNoReg & "  está inconsistente."
                    MsgBox(sMsg, MsgBoxStyle.Critical, "Seguros")
                    bOk = False
                    rEntrada.Close()
                    Exit Sub
                End If
            Next

        Loop Until sLinha Is Nothing

        rEntrada.Close()

        If sFicS = "" Then
            Exit Sub
        End If

        rEntrada2 = New StreamReader(sFicS, Encoding.Default)
        iNoReg = 0

        Do
            sLinha = rEntrada2.ReadLine()
            iNoReg = iNoReg + 1
            iTam = Len(sLinha)
            For iCont = 1 To iTam
                If Asc(Mid(sLinha, iCont, 1)) = 9 Then
                    sMsg = "Ficheiro :" & sFicS & vbCrLf & "Registo: " & iNoReg & "  está inconsistente."
                    MsgBox(sMsg, MsgBoxStyle.Critical, "Seguros")
                    bOk = False
                    rEntrada2.Close()
                    Exit Sub
                End If
            Next

        Loop Until sLinha Is Nothing

        rEntrada2.Close()


    End Sub

    ''' <summary>
    ''' The column order matters: rows are copied by index 0–15 in the Excel loop and written by
    ''' index 0–12. The trailing numbers are field widths in the .EUR line.
    ''' </summary>
    Private Sub CriaDtFunc()

        dtFunc.Columns.Add("TPREG", GetType(System.String))    '2
        dtFunc.Columns.Add("NISSEE", GetType(System.String))    '11
        dtFunc.Columns.Add("ESTABEE", GetType(System.String))    '4
        dtFunc.Columns.Add("NISSPS", GetType(System.String))    '11
        dtFunc.Columns.Add("NOMEPS", GetType(System.String))    '60
        dtFunc.Columns.Add("DATANASC", GetType(System.String))    '8
        dtFunc.Columns.Add("MREFREM", GetType(System.String))     '6
        dtFunc.Columns.Add("DIASTRB", GetType(System.String))    '3
        dtFunc.Columns.Add("SINDIA", GetType(System.String))    '1
        dtFunc.Columns.Add("NATREM", GetType(System.String))    '2
        dtFunc.Columns.Add("VALREM", GetType(System.String))    '9
        dtFunc.Columns.Add("SINREM", GetType(System.String))    '1
        dtFunc.Columns.Add("PROFIS", GetType(System.String))    '5
        ' NEGPOS, SEGSOC and TAXA do not come from the line read; ConstroiDtFunc works them out.
        dtFunc.Columns.Add("NEGPOS", GetType(System.String))    '1
        dtFunc.Columns.Add("SEGSOC", GetType(System.String))
        dtFunc.Columns.Add("TAXA", GetType(System.String))     '4

    End Sub

    Private Sub CriaDtExcel()

        dtExcel.Columns.Add("FUNC", GetType(System.String))
        dtExcel.Columns.Add("NISSPS", GetType(System.String))
        dtExcel.Columns.Add("HORASAB", GetType(System.String))
        dtExcel.Columns.Add("DIAS", GetType(System.String))
        dtExcel.Columns.Add("SUBDIARIO", GetType(System.String))
        dtExcel.Columns.Add("SUBSEMANa", GetType(System.String))
        dtExcel.Columns.Add("TOTAL", GetType(System.String))

    End Sub
    ''' <summary>
    ''' The widths add up to 122; CriaR1 adds two spaces to make a 124-character header line.
    ''' </summary>
    Private Sub CriaDtEstab()

        dtEstab.Columns.Add("TPREG", GetType(System.String))    '2
        dtEstab.Columns.Add("NISSEE", GetType(System.String))    '11
        dtEstab.Columns.Add("ESTABEE", GetType(System.String))    '4
        dtEstab.Columns.Add("NIF", GetType(System.String))    '9
        dtEstab.Columns.Add("RAZSOC", GetType(System.String))    '66
        dtEstab.Columns.Add("DATREM", GetType(System.String))    '6
        dtEstab.Columns.Add("NAPOL", GetType(System.String))    '20
        dtEstab.Columns.Add("SEGURAD", GetType(System.String))    '4
        '122 Caracteres

    End Sub
    ''' <summary>
    ''' The widths match the positions ConstroiDtTotais reads, 66 characters in all.
    ''' </summary>
    Private Sub CriaDtTotais()

        dtTotais.Columns.Add("TPREG", GetType(System.String))    '2
        dtTotais.Columns.Add("NISSEE", GetType(System.String))    '11
        dtTotais.Columns.Add("ESTABEE", GetType(System.String))    '4
        dtTotais.Columns.Add("COM_9", GetType(System.String))    '11
        dtTotais.Columns.Add("TOREM", GetType(System.String))    '14
        dtTotais.Columns.Add("SINREM", GetType(System.String))    '1
        dtTotais.Columns.Add("TOTCON", GetType(System.String))    '12
        dtTotais.Columns.Add("SINCOM", GetType(System.String))    '1
        dtTotais.Columns.Add("TAXA", GetType(System.String))    '4
        dtTotais.Columns.Add("TOTREGS", GetType(System.String))    '6
        '66 Caracteres

    End Sub

    ''' <summary>
    ''' Sends each line of a .EUR file to a table by its first two characters: R1 to dtEstab, R3 to
    ''' dtTotais, anything else to dtFunc. The R0 line is kept only when iTipo is 1.
    ''' </summary>
    Private Sub LerFxEur(ByVal sFicheiro As String, ByVal iTipo As Short)

        Dim rEntrada As New StreamReader(sFicheiro, Encoding.Default)

        Dim sLinha As String


        Do
            sLinha = rEntrada.ReadLine()
            Select Case iTipo
                Case 1     'Fx. principal
                    If Not IsNothing(sLinha) Then
                        If Mid(sLinha, 1, 2) = "R0" Then
                            sPrimeiraLinha = sLinha
                        ElseIf Mid(sLinha, 1, 2) = "R1" Then
                            ConstroiDtEstab(sLinha)
                        ElseIf Mid(sLinha, 1, 2) = "R3" Then
                            ConstroiDtTotais(sLinha)
                        Else
                            ' Any other prefix, including an empty line, is parsed as a detail
                            ' line.
                            ConstroiDtFunc(sLinha)
                        End If
                    End If
                Case 2     'Fx. segundo
                    If Not IsNothing(sLinha) Then
                        ' The second file's R0 line is skipped, so the output carries only the
                        ' principal file's R0.
                        If Mid(sLinha, 1, 2) = "R0" Then
                        ElseIf Mid(sLinha, 1, 2) = "R1" Then
                            ConstroiDtEstab(sLinha)
                        ElseIf Mid(sLinha, 1, 2) = "R3" Then
                            ConstroiDtTotais(sLinha)
                        Else
                            ConstroiDtFunc(sLinha)
                        End If
                    End If
            End Select

        Loop Until sLinha Is Nothing

        rEntrada.Close()


    End Sub

    ''' <summary>
    ''' Splits an R1 line into fields by fixed 1-based positions; Mid returns shorter or empty
    ''' strings when the line is short.
    ''' </summary>
    Private Sub ConstroiDtEstab(ByVal sReg As String)

        Dim fRow As DataRow = dtEstab.NewRow()

        fRow("TPREG") = Mid(sReg, 1, 2)
        fRow("NISSEE") = Mid(sReg, 3, 11)
        fRow("ESTABEE") = Mid(sReg, 14, 4)
        fRow("NIF") = Mid(sReg, 18, 9)
        fRow("RAZSOC") = Mid(sReg, 27, 66)
        fRow("DATREM") = Mid(sReg, 93, 6)
        fRow("NAPOL") = Mid(sReg, 99, 20)
        fRow("SEGURAD") = Mid(sReg, 119, 4)

        dtEstab.Rows.Add(fRow)

    End Sub

    ''' <summary>
    ''' Splits an R3 line by fixed positions; the field ends match the widths in CriaDtTotais.
    ''' </summary>
    Private Sub ConstroiDtTotais(ByVal sReg As String)


        Dim fRow As DataRow = dtTotais.NewRow()

        fRow("TPREG") = Mid(sReg, 1, 2)
        fRow("NISSEE") = Mid(sReg, 3, 11)
        fRow("ESTABEE") = Mid(sReg, 14, 4)
        fRow("COM_9") = Mid(sReg, 18, 11)
        fRow("TOREM") = Mid(sReg, 29, 14)
        fRow("SINREM") = Mid(sReg, 43, 1)
        fRow("TOTCON") = Mid(sReg, 44, 12)
        fRow("SINCOM") = Mid(sReg, 56, 1)
        fRow("TAXA") = Mid(sReg, 57, 4)
        fRow("TOTREGS") = Mid(sReg, 61, 6)

        dtTotais.Rows.Add(fRow)

    End Sub

    ''' <summary>
    ''' Splits a detail line by fixed positions, marks its sign group and adds its social security
    ''' code and rate.
    ''' </summary>
    Private Sub ConstroiDtFunc(ByVal sReg As String)

        Dim sSS As String = String.Empty
        Dim sTaxa As String = String.Empty
        Dim fRow As DataRow = dtFunc.NewRow()


        fRow("TPREG") = Mid(sReg, 1, 2)
        fRow("NISSEE") = Mid(sReg, 3, 11)
        fRow("ESTABEE") = Mid(sReg, 14, 4)
        fRow("NISSPS") = Mid(sReg, 18, 11)
        fRow("NOMEPS") = Mid(sReg, 29, 60)
        fRow("DATANASC") = Mid(sReg, 89, 8)
        fRow("MREFREM") = Mid(sReg, 97, 6)
        fRow("DIASTRB") = Mid(sReg, 103, 3)
        fRow("SINDIA") = Mid(sReg, 106, 1)
        fRow("NATREM") = Mid(sReg, 107, 2)
        fRow("VALREM") = Mid(sReg, 109, 9)
        fRow("SINREM") = Mid(sReg, 118, 1)
        fRow("PROFIS") = Mid(sReg, 119, 5)

        ' A "-" sign puts the line in group "0", which sorts before the positive group "1".
        If fRow("SINREM") = "-" Then
            fRow("NEGPOS") = "0"
        Else
            fRow("NEGPOS") = "1"
        End If
        ' Characters 18–28 are the NISS, the same field stored in NISSPS.
        ProcuraSS(Mid(sReg, 18, 11), sSS, sTaxa)


        fRow("SEGSOC") = sSS
        fRow("TAXA") = sTaxa

        dtFunc.Rows.Add(fRow)

    End Sub

    ''' <summary>
    ''' Looks up the employee's social security code, then that code's two rates. The result is an
    ''' empty code and "0000" when the employee is not found, or "0000" alone when the code has no
    ''' rates.
    ''' </summary>
    Private Sub ProcuraSS(ByVal sNISS As String, ByRef sSS As String, ByRef sTaxa As String)
        Dim dtRes As DataTable
        Dim fTaxa As Decimal

        dtRes = oDados.LerFuncSS(sNISS)
        If dtRes.Rows.Count > 0 Then
            sSS = dtRes.Rows(0)("CDSEGSOC")
            dtRes = oDados.LerSegSoc(sSS)
            If dtRes.Rows.Count > 0 Then
                ' The two rates are added and multiplied by 100; a sum of 23.75 gives 2375, Str
                ' gives " 2375", and Mid takes the four characters after the space, "2375".
                fTaxa = (dtRes.Rows(0)("TxBen") + dtRes.Rows(0)("TxContr")) * 100
                sTaxa = Mid(Str(fTaxa), 2, 4)
            Else
                sTaxa = "0000"
            End If
        Else
            sSS = ""
            sTaxa = "0000"
        End If

    End Sub

    ''' <summary>
    ''' Returns the ValBase of the first movement row for the employee in iAno and iMes, or 0 when
    ''' there is none.
    ''' </summary>
    Private Sub ProcuraMovSA(ByVal NoFunc As String, ByRef ValorBase As Decimal)

        Dim dtRes As DataTable

        dtRes = oDados.LerMovSA(iAno, iMes, NoFunc)
        If dtRes.Rows.Count > 0 Then
            ValorBase = dtRes.Rows(0)("ValBase")
        Else
            ValorBase = 0
        End If

    End Sub

    ''' <summary>
    ''' Builds the R1 header of a group from the stored R1 whose establishment and DATREM match the
    ''' detail line's reference month; bPode reports whether one was found.
    ''' </summary>
    Private Sub CriaR1(ByVal Estab As String, ByVal AnoMesRef As String, ByRef sReg As String, ByRef bPode As Boolean)

        Dim iPos As Integer
        Dim FoundRows() As DataRow
        bPode = False

        ' Both .EUR files can hold the same R1, so there may be several matches; only the first
        ' one is used.
        FoundRows = dtEstab.Select("ESTABEE='" & Estab & "' and DATREM='" & AnoMesRef & "' ")
        If FoundRows.Count > 0 Then
            sReg = ""
            iPos = 0
            Do
                sReg = sReg & FoundRows(0)(iPos)
                iPos = iPos + 1
            Loop Until iPos > 7

            ' The two spaces bring the header to 124 characters when the fields are full width.
            sReg = sReg & "  "

            bPode = True
        End If

    End Sub

    ''' <summary>
    ''' Builds the 124-character R3 total line from the group's total, rate and line count, then
    ''' sets both ByRef counters back to 0 so the caller's next group starts fresh.
    ''' </summary>
    Private Sub CriaR3(ByRef sReg As String, ByVal NISSEE As String, ByVal Estab As String, ByRef TotRem As Decimal, ByVal sTaxa As String, ByRef NoReg As Short)
        Dim sVal As String
        Dim decVal As Decimal
        Dim decTaxa As Decimal
        sReg = ""
        sReg = sReg & "R3"
        sReg = sReg & NISSEE
        sReg = sReg & Estab
        ' A fixed 11-character field written the same way in every R3 line.
        sReg = sReg & "99999999999"
        decVal = Math.Abs(TotRem)
        ' The absolute total is padded to 14 digits; the sign goes in the next character, "-" or
        ' "0".
        sVal = Microsoft.VisualBasic.Right("00000000000000" & Mid(Str(decVal), 2), 14)
        sReg = sReg & sVal
        If TotRem < 0 Then
            sReg = sReg & "-"
        Else
            sReg = sReg & "0"
        End If

        ' The four-digit rate string is read as hundredths: "2375" becomes 23.75.
        decTaxa = sTaxa / 100
        ' With TotRem 150025 and a rate of 23.75: 1500.25 × 23.75 / 100 = 356.309375, which rounds
        ' to 356.31 and is stored as 35631. Str gives a negative value a "-" that Mid drops, so
        ' the sign is written separately.
        decVal = Int(Math.Round((TotRem / 100) * decTaxa / 100, 2) * 100)
        sVal = Microsoft.VisualBasic.Right("000000000000" & Mid(Str(decVal), 2), 12)
        sReg = sReg & sVal

        If TotRem < 0 Then
            sReg = sReg & "-"
        Else
            sReg = sReg & "0"
        End If
        sReg = sReg & sTaxa
        ' The line count goes in six digits: 7 becomes "000007".
        sVal = Microsoft.VisualBasic.Right("000000" & Mid(Str(NoReg), 2), 6)
        sReg = sReg & sVal
        ' Fills the line out to 124 characters.
        sReg = sReg & Space(58)

        NoReg = 0
        TotRem = 0

    End Sub

End Class
