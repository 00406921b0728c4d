' Stand-in for Syncfusion.XlsIO, a licensed library: opens a workbook with ExcelDataReader and
' hands a sheet's used range back as a DataTable, with only the members that the forms call.
Imports System.IO
Imports ExcelDataReader

Namespace Syncfusion.XlsIO

    Public Enum ExcelOpenType
        Automatic
    End Enum

    <Flags>
    Public Enum ExcelExportDataTableOptions
        ComputedFormulaValues = 1
        DetectColumnTypes = 2
    End Enum

    Public Interface IApplication
        ReadOnly Property Workbooks As IWorkbooks
    End Interface

    Public Interface IWorkbooks
        Function Open(ByVal sFicheiro As String, ByVal eTipo As ExcelOpenType) As IWorkbook
    End Interface

    Public Interface IWorkbook
        ReadOnly Property Worksheets(ByVal iIndice As Integer) As IWorksheet
        Sub Close()
    End Interface

    Public Interface IRange
    End Interface

    Public Interface IWorksheet
        ReadOnly Property UsedRange As IRange
        Function ExportDataTable(ByVal oIntervalo As IRange, ByVal eOpcoes As ExcelExportDataTableOptions) As DataTable
    End Interface

    Public Class ExcelEngine

        Public ReadOnly Property Excel As IApplication = New Aplicacao
        Public Property ThrowNotSavedOnDestroy As Boolean = True

        Public Sub Dispose()
        End Sub

    End Class

    Friend Class Aplicacao
        Implements IApplication, IWorkbooks

        Public ReadOnly Property Workbooks As IWorkbooks Implements IApplication.Workbooks
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Reads every sheet of an .xls or .xlsx file: a column for each sheet column, a row for
        ''' each sheet row from the first, numbers as Double, text as String, empty cells as
        ''' DBNull. A file that can't be read throws.
        ''' </summary>
        Public Function Open(ByVal sFicheiro As String, ByVal eTipo As ExcelOpenType) As IWorkbook Implements IWorkbooks.Open
            Dim oLivro As New Livro
            Using oFicheiro = File.OpenRead(sFicheiro), oLeitor = ExcelReaderFactory.CreateReader(oFicheiro)
                Do
                    Dim oFolha As New Folha
                    While oLeitor.Read()
                        While oFolha.Tabela.Columns.Count < oLeitor.FieldCount
                            oFolha.Tabela.Columns.Add(Nothing, GetType(Object))
                        End While
                        Dim oLinha = oFolha.Tabela.NewRow()
                        For i = 0 To oLeitor.FieldCount - 1
                            oLinha(i) = If(oLeitor.GetValue(i), DBNull.Value)
                        Next
                        oFolha.Tabela.Rows.Add(oLinha)
                    End While
                    oLivro.Folhas.Add(oFolha)
                Loop While oLeitor.NextResult()
            End Using
            Return oLivro
        End Function

    End Class

    Friend Class Livro
        Implements IWorkbook

        Public ReadOnly Folhas As New List(Of Folha)

        Public ReadOnly Property Worksheets(ByVal iIndice As Integer) As IWorksheet Implements IWorkbook.Worksheets
            Get
                Return Folhas(iIndice)
            End Get
        End Property

        Public Sub Close() Implements IWorkbook.Close
        End Sub

    End Class

    Friend Class Folha
        Implements IWorksheet, IRange

        Public ReadOnly Tabela As New DataTable

        Public ReadOnly Property UsedRange As IRange Implements IWorksheet.UsedRange
            Get
                Return Me
            End Get
        End Property

        Public Function ExportDataTable(ByVal oIntervalo As IRange, ByVal eOpcoes As ExcelExportDataTableOptions) As DataTable Implements IWorksheet.ExportDataTable
            Return CType(oIntervalo, Folha).Tabela
        End Function

    End Class

End Namespace
