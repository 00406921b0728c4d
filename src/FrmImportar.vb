' Imports messages from the first worksheet of a chosen Excel workbook, shows them in a grouping
' grid with each employee's name resolved, and on confirmation writes each message through oDados.
' Bt_Fix_Click drives the flow: OpenFile_Excel gets the path, AbrirExcel fills the shared dtExcel
' field and reports success through bPode, and ColocaGrelha builds the display table and binds it
' through ActGrelha and ActGrelhaCampos. Bt_Conf_Click then runs GravarMensagens, which reads the
' bound grid records rather than dtExcel, so a sheet must be loaded into the grid first.
' LimparForm clears the path and hides the grid between imports.
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.XlsIO
Public Class FrmImportar
    Dim myQueroSair As Boolean = False
    ''' <summary>
    ''' Data access object used for the employee lookup in ColocaGrelha and for reading and writing
    ''' messages in GravarMensagens.
    ''' </summary>
    Dim oDados As New Cl_Dados
    Dim PathGravar As String
    Dim sNomeRel As String
    ''' <summary>
    ''' Written by AbrirExcel and read by ColocaGrelha; after a failed open it keeps whatever the
    ''' previous import left, which is why ColocaGrelha only runs when bPode comes back True.
    ''' </summary>
    Dim dtExcel As DataTable
    '
    Private Sub FrmImportar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Centres the form in the working area with integer division, e.g. a working height of
        ' 1040 and form height of 400 gives Top = 520 - 200 = 320.
        Me.Top = My.Computer.Screen.WorkingArea.Height \ 2 - Me.Height \ 2
        Me.Left = My.Computer.Screen.WorkingArea.Width \ 2 - Me.Width \ 2
        Me.Icon = FrmMain.Icon
        Me.Text = "Mensagens"
        ' Needed so FrmImportar_KeyDown receives keys before the focused control does.
        Me.KeyPreview = True
        LimparForm()
    End Sub

    Sub LimparForm()
        Tb_Fix.Text = ""
        Grid.Visible = False
    End Sub
    '
    Private Sub Bt_sair_Click(sender As Object, e As EventArgs) Handles Bt_sair.Click
        myQueroSair = True
        Me.Close()
    End Sub
    '
    Private Sub FrmImportar_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Enter moves focus forward like Tab and Escape moves it back like Shift+Tab;
        ' SuppressKeyPress stops the original key from reaching the control.
        If e.KeyData = Keys.Enter Then
            e.SuppressKeyPress = True
            SendKeys.Send("{TAB}")
        End If
        If e.KeyData = Keys.Escape Then
            e.SuppressKeyPress = True
            SendKeys.Send("+{TAB}")
        End If
    End Sub
    '
    Private Sub FrmImportar_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        myQueroSair = True
        ' Closing is never cancelled, whichever path triggered it.
        e.Cancel = False
    End Sub
    '
    Private Sub Bt_Cancelar_Click(sender As Object, e As EventArgs) Handles Bt_Cancelar.Click
        LimparForm()
    End Sub
    '
    Private Sub Bt_Fix_Click(sender As Object, e As EventArgs) Handles Bt_Fix.Click
        Dim s As String
        Dim bPode As Boolean = True
        s = OpenFile_Excel()
        ' OpenFile_Excel returns Nothing on cancel, and in VB Nothing compares equal to "", so a
        ' cancelled dialog skips the import.
        If Not s = "" Then
            Tb_Fix.Text = s
            ' bPode is passed ByRef and is overwritten by AbrirExcel with the outcome of the open.
            AbrirExcel(Tb_Fix.Text, bPode)
            If bPode = True Then
                ColocaGrelha()
            End If
        End If
    End Sub
    Public Function OpenFile_Excel() As String
        Dim openFolder As New OpenFileDialog
        With openFolder
            .AddExtension = True
            ' The *.xls* pattern matches .xls, .xlsx and .xlsm files.
            .Filter = "Excel |*.xls*"
            .Multiselect = False
            .Title = "Selecione um Ficheiro"
            ' A typed name that does not exist is still returned; AbrirExcel's Catch reports any
            ' failure to open it.
            .CheckFileExists = False
            .CheckPathExists = True
            .FileName = ""
        End With
        If openFolder.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Return openFolder.FileName
        Else
            Return Nothing
        End If
    End Function
    Public Sub AbrirExcel(sFile As String, ByRef bPode As Boolean)
        Dim engine As ExcelEngine = New ExcelEngine()
        Dim application As IApplication = engine.Excel
        Try
            ' Automatic lets XlsIO detect the file format; only the first worksheet is used.
            Dim workbook As IWorkbook = application.Workbooks.Open(sFile, ExcelOpenType.Automatic)
            Dim sheet As IWorksheet = workbook.Worksheets(0)
            ' Because ColumnNames is not among the options, the first used row arrives as an
            ' ordinary data row, which is why ColocaGrelha skips its first row.
            dtExcel = sheet.ExportDataTable(sheet.UsedRange, ExcelExportDataTableOptions.DetectColumnTypes)
            workbook.Close()
            bPode = True
        Catch ex As Exception
            ' On any failure the error text is shown, dtExcel is left unchanged and bPode is
            ' False.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Seguros")
            bPode = False
        Finally
            ' Runs on both paths; with ThrowNotSavedOnDestroy off, disposing the engine does not
            ' throw over the unsaved workbook.
            engine.ThrowNotSavedOnDestroy = False
            engine.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Expects the sheet columns in the order year, month number, employee number, message, and
    ''' builds a string-keyed table plus hidden MesNum and Existe columns that GravarMensagens needs
    ''' later.
    ''' </summary>
    Public Sub ColocaGrelha()
        Dim dtEvar As DataTable
        Dim dtTT As New DataTable
        Dim drTT As DataRow
        Dim drEv As DataRow
        Dim Existe As Short
        Dim sNome As String
        Dim sMes As String = String.Empty
        dtTT.Columns.Add("Ano", GetType(String))
        dtTT.Columns.Add("Mes", GetType(String))
        dtTT.Columns.Add("NoFunc", GetType(String))
        dtTT.Columns.Add("NomeFunc", GetType(String))
        dtTT.Columns.Add("Mensagem", GetType(String))
        dtTT.Columns.Add("MesNum", GetType(Int16))
        dtTT.Columns.Add("Existe", GetType(Int16))
        ' iLin is Int16, so a sheet with more than 32767 rows raises an overflow here.
        Dim iLin As Int16 = 0
        For Each drEv In dtExcel.Rows
            iLin = iLin + 1
            ' The first row holds the sheet's headers and is never imported.
            If iLin > 1 Then
                drTT = dtTT.NewRow()
                sMes = ""
                ' Rows with an empty year cell, such as blank trailing rows, are dropped entirely.
                If Not IsDBNull(drEv(0)) Then
                    ' Looks the employee up by the number in the third column; any returned row
                    ' marks Existe = 1 and supplies the name from its first row, cut to 50
                    ' characters.
                    dtEvar = oDados.LerFuncionario(drEv(2))
                    If dtEvar.Rows.Count > 0 Then
                        Existe = 1
                        sNome = Mid(dtEvar.Rows(0).Item("Nome"), 1, 50)
                    Else
                        Existe = 0
                        ' Unknown employees still appear with this placeholder name, but Existe =
                        ' 0 makes GravarMensagens skip them.
                        sNome = "Funcionário não existente"
                    End If
                    drTT("Ano") = drEv(0)
                    drTT("MesNum") = drEv(1)
                    drTT("NoFunc") = drEv(2)
                    drTT("NomeFunc") = sNome
                    ' This 50-character cut is what GravarMensagens saves, so a 60-character
                    ' message is stored as its first 50; an empty cell gives an empty message.
                    drTT("Mensagem") = Mid(drEv(3) & "", 1, 50)
                    drTT("Existe") = Existe
                    ' The month cell is converted to Int16 for LerMes; sMes was reset to "" above
                    ' so an unmapped number leaves the Mes column blank.
                    LerMes(drEv(1), sMes)
                    drTT("Mes") = sMes
                    dtTT.Rows.Add(drTT)
                End If
            End If
        Next
        '
        ActGrelha(False, False, False)
        ActGrelhaCampos(dtTT)
        Grid.Visible = True
    End Sub
    ''' <summary>
    ''' Maps 0 to all months, 1 to 12 to month names, and 13 and 14 to the two subsidies; any other
    ''' value, e.g. 15, leaves sMes as passed in.
    ''' </summary>
    Public Sub LerMes(iMes As Int16, ByRef sMes As String)
        If iMes = 0 Then
            sMes = "Todos Meses"
        ElseIf iMes = 1 Then
            sMes = "Janeiro"
        ElseIf iMes = 2 Then
            sMes = "Fevereiro"
        ElseIf iMes = 3 Then
            sMes = "Março"
        ElseIf iMes = 4 Then
            sMes = "Abril"
        ElseIf iMes = 5 Then
            sMes = "Maio"
        ElseIf iMes = 6 Then
            sMes = "Junho"
        ElseIf iMes = 7 Then
            sMes = "Julho"
        ElseIf iMes = 8 Then
            sMes = "Agosto"
        ElseIf iMes = 9 Then
            sMes = "Setembro"
        ElseIf iMes = 10 Then
            sMes = "Outubro"
        ElseIf iMes = 11 Then
            sMes = "Novembro"
        ElseIf iMes = 12 Then
            sMes = "Dezembro"
        ElseIf iMes = 13 Then
            sMes = "Subsídio Férias"
        ElseIf iMes = 14 Then
            sMes = "Subsídio Natal"
        End If
    End Sub

    Public Sub ActGrelha(bPodeAdicionar As Boolean, bPodeApagar As Boolean, bPodeEditar As Boolean)
        With Grid
            .GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.Office2016Colorful 'Office2016Colorful
            .EnableAutoSize = True
            .Table.DefaultRecordRowHeight = 20
            .Table.DefaultColumnHeaderRowHeight = 20
            ' DisableCounters turns off the engine's counter bookkeeping for the bound table.
            .AllowedOptimizations = EngineOptimizations.DisableCounters
            .TableOptions.AllowSortColumns = True 'If set to false, disable Sort
            .TableOptions.ListBoxSelectionMode = SelectionMode.One
            .TableOptions.ListBoxSelectionColorOptions = GridListBoxSelectionColorOptions.ApplySelectionColor
            .TableDescriptor.AllowEdit = bPodeEditar
            .TableDescriptor.AllowNew = bPodeAdicionar
            .TableDescriptor.AllowRemove = bPodeApagar
            .TopLevelGroupOptions.ShowCaption = False
            .BorderStyle = BorderStyle.None
        End With
    End Sub
    ''' <summary>
    ''' Binds the table from ColocaGrelha and sets width, header, alignment and read-only per
    ''' column, using the column names created there.
    ''' </summary>
    Public Sub ActGrelhaCampos(dtexcelFinal As DataTable)
        With Grid
            .DataSource = dtexcelFinal
            .TableOptions.AllowSelection = GridSelectionFlags.Row Or GridSelectionFlags.AlphaBlend
            .TableModel.Options.AlphaBlendSelectionColor = Color.Blue 'cor da selecao 
            .TopLevelGroupOptions.ShowCaption = False
            .TableDescriptor.Columns("Ano").Width = 50
            .TableDescriptor.Columns("Ano").HeaderText = "Ano"
            'alinhamento à esquerda 
            .TableDescriptor.Columns("Ano").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left  'alinhamento à esquerda 
            'alinhamento ao centro 
            .TableDescriptor.Columns("Ano").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle  'alinhamento ao centro 
            .TableDescriptor.Columns("Ano").ReadOnly = True
            '
            .TableDescriptor.Columns("Mes").Width = 90
            .TableDescriptor.Columns("Mes").HeaderText = "Mês"
            'alinhamento à esquerda 
            .TableDescriptor.Columns("Mes").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left  'alinhamento à esquerda 
            'alinhamento ao centro 
            .TableDescriptor.Columns("Mes").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle  'alinhamento ao centro 
            .TableDescriptor.Columns("Mes").ReadOnly = True
            '
            .TableDescriptor.Columns("NoFunc").Width = 70
            .TableDescriptor.Columns("NoFunc").HeaderText = "Func."
            'alinhamento à esquerda 
            .TableDescriptor.Columns("NoFunc").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left  'alinhamento à esquerda 
            'alinhamento ao centro 
            .TableDescriptor.Columns("NoFunc").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle  'alinhamento ao centro 
            .TableDescriptor.Columns("NoFunc").ReadOnly = True
            '
            .TableDescriptor.Columns("NomeFunc").Width = 190
            .TableDescriptor.Columns("NomeFunc").HeaderText = "Nome Funcionário"
            'alinhamento à esquerda 
            .TableDescriptor.Columns("NomeFunc").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left  'alinhamento à esquerda 
            'alinhamento ao centro 
            .TableDescriptor.Columns("NomeFunc").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle  'alinhamento ao centro 
            .TableDescriptor.Columns("NomeFunc").ReadOnly = True
            '
            .TableDescriptor.Columns("Mensagem").Width = 325
            .TableDescriptor.Columns("Mensagem").HeaderText = "Mensagem"
            'alinhamento à esquerda 
            .TableDescriptor.Columns("Mensagem").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Left  'alinhamento à esquerda 
            'alinhamento ao centro 
            .TableDescriptor.Columns("Mensagem").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle  'alinhamento ao centro 
            .TableDescriptor.Columns("Mensagem").ReadOnly = True
            '
            .TableDescriptor.Columns("MesNum").Width = 80
            .TableDescriptor.Columns("MesNum").HeaderText = "MesNum"
            .TableDescriptor.Columns("MesNum").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Center
            'alinhamento ao centro 
            .TableDescriptor.Columns("MesNum").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle 'alinhamento ao centro 
            ' MesNum stays in the data source but hidden, because GravarMensagens reads it back
            ' with GetValue as the month key.
            .TableDescriptor.VisibleColumns.Remove("MesNum")
            '
            .TableDescriptor.Columns("Existe").Width = 80
            .TableDescriptor.Columns("Existe").HeaderText = "Existe"
            .TableDescriptor.Columns("Existe").Appearance.AnyRecordFieldCell.HorizontalAlignment = GridHorizontalAlignment.Center
            'alinhamento ao centro 
            .TableDescriptor.Columns("Existe").Appearance.AnyRecordFieldCell.VerticalAlignment = GridVerticalAlignment.Middle 'alinhamento ao centro 
            ' Existe is likewise hidden yet still read by GravarMensagens to skip unknown
            ' employees.
            .TableDescriptor.VisibleColumns.Remove("Existe")
        End With
    End Sub
    '
    Private Sub Bt_Conf_Click(sender As Object, e As EventArgs) Handles Bt_Conf.Click
        Dim Resp As Microsoft.VisualBasic.MsgBoxResult
        Dim s As String
        s = "Vai proceder à gravação da informação." & vbNewLine
        s = s & "Pretende continuar?"
        ' DefaultButton2 makes No the default, so pressing Enter on the prompt does not save.
        Resp = MsgBox(s, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Seguros")
        '
        If Resp = MsgBoxResult.Yes Then
            GravarMensagens()
            MsgBox("Tarefa concluída!", MsgBoxStyle.Information, "Seguros")
            ' After saving, the preview is cleared and focus returns to the file button for the
            ' next import.
            LimparForm()
            Bt_Fix.Select()
        End If
    End Sub
    Sub GravarMensagens()
        Dim RecGrid As Record
        ' With no records RecQt is -1 and the loop body never runs.
        Dim RecQt As Int16 = Grid.Table.Records.Count - 1
        Dim i As Int16
        Dim dtMsg As DataTable
        Dim dtRow As DataRow
        Dim iModo As Short
        '
        For i = 0 To RecQt
            RecGrid = Grid.Table.Records(i)
            ' Saves only rows with a non-empty year and employee number whose employee was found
            ' during the import.
            If RecGrid.GetValue("Ano") > "" And
                RecGrid.GetValue("NoFunc") > "" And
                RecGrid.GetValue("Existe") = 1 Then
                ' Fetches any stored message for this year, month number and employee; none found
                ' means a new row is added (iModo 1), otherwise the first row's Texto is
                ' overwritten (iModo 0).
                dtMsg = oDados.LerUmaMensagem(RecGrid.GetValue("Ano"), RecGrid.GetValue("MesNum"), RecGrid.GetValue("NoFunc"))
                If dtMsg.Rows.Count = 0 Then
                    dtRow = dtMsg.NewRow
                    dtRow("Ano") = RecGrid.GetValue("Ano")
                    ' The grid's MesNum is stored in the Mes column and NoFunc in NFunc of the
                    ' message table.
                    dtRow("Mes") = RecGrid.GetValue("MesNum")
                    dtRow("NFunc") = RecGrid.GetValue("NoFunc")
                    dtRow("Texto") = RecGrid.GetValue("Mensagem")
                    dtMsg.Rows.Add(dtRow)
                    iModo = 1
                Else
                    dtMsg.Rows(0).Item("Texto") = RecGrid.GetValue("Mensagem")
                    iModo = 0
                End If
                ' The mode and the same three key values go to GravaMensagem together with the
                ' prepared table.
                oDados.GravaMensagem(iModo, dtMsg, RecGrid.GetValue("Ano"), RecGrid.GetValue("MesNum"), RecGrid.GetValue("NoFunc"))
            End If
        Next
    End Sub
    '
End Class
