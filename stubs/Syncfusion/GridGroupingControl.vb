' Stand-in for Syncfusion's GridGroupingControl, a licensed control: WinForms' DataGridView with
' the members that FrmImportar calls and no others. The purely visual options are plain
' properties; the descriptors, options and records act on the DataGridView itself.
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid

Namespace Syncfusion.Windows.Forms

    Public Enum GridVisualStyles
        Office2016Colorful
    End Enum

End Namespace

Namespace Syncfusion.Grouping

    Public Enum EngineOptimizations
        DisableCounters
    End Enum

    ''' <summary>
    ''' One row of the grid, read by column name.
    ''' </summary>
    Public Class Record

        Private ReadOnly oLinha As DataRowView

        Public Sub New(ByVal oLinha As DataRowView)
            Me.oLinha = oLinha
        End Sub

        Public Function GetValue(ByVal sNome As String) As Object
            Return oLinha(sNome)
        End Function

    End Class

End Namespace

Namespace Syncfusion.Windows.Forms.Grid

    Public Enum GridShowCurrentCellBorder
        GrayWhenLostFocus
    End Enum

    Public Enum GridListBoxSelectionColorOptions
        ApplySelectionColor
    End Enum

    <Flags>
    Public Enum GridSelectionFlags
        Row = 1
        AlphaBlend = 2
    End Enum

    ' The values multiply into DataGridViewContentAlignment: Middle * Left is MiddleLeft.
    Public Enum GridHorizontalAlignment
        Left = 1
        Center = 2
        Right = 4
    End Enum

    Public Enum GridVerticalAlignment
        Top = 1
        Middle = 16
        Bottom = 256
    End Enum

    ''' <summary>
    ''' The alignment of a column's cells, kept in the column's DataGridViewCellStyle.
    ''' </summary>
    Public Class GridStyleInfo

        Private ReadOnly oEstilo As DataGridViewCellStyle

        Public Sub New(ByVal oEstilo As DataGridViewCellStyle)
            Me.oEstilo = oEstilo
        End Sub

        Public Property HorizontalAlignment As GridHorizontalAlignment
            Get
                Return Alinhamento() \ VerticalAlignment
            End Get
            Set(ByVal value As GridHorizontalAlignment)
                oEstilo.Alignment = value * VerticalAlignment
            End Set
        End Property

        Public Property VerticalAlignment As GridVerticalAlignment
            Get
                Return If(Alinhamento() >= GridVerticalAlignment.Bottom, GridVerticalAlignment.Bottom,
                          If(Alinhamento() >= GridVerticalAlignment.Middle, GridVerticalAlignment.Middle, GridVerticalAlignment.Top))
            End Get
            Set(ByVal value As GridVerticalAlignment)
                oEstilo.Alignment = HorizontalAlignment * value
            End Set
        End Property

        Private Function Alinhamento() As Integer
            Return If(oEstilo.Alignment = DataGridViewContentAlignment.NotSet, DataGridViewContentAlignment.MiddleLeft, oEstilo.Alignment)
        End Function

    End Class

End Namespace

Namespace Syncfusion.Windows.Forms.Grid.Grouping

    Public Class GridGroupingControl
        Inherits DataGridView

        Public Property AlphaBlendSelectionColor As Color
        Public Property ShowCurrentCellBorderBehavior As GridShowCurrentCellBorder
        Public Property UseRightToLeftCompatibleTextBox As Boolean
        Public Property VersionInfo As String
        ''' <summary>
        ''' Stored only, so the grid keeps DataGridView's own look, whereas in Syncfusion this
        ''' property applies the grid's colour theme.
        ''' </summary>
        Public Property GridVisualStyles As GridVisualStyles
        Public Property EnableAutoSize As Boolean
        Public Property AllowedOptimizations As EngineOptimizations
        Public ReadOnly Property TopLevelGroupOptions As New GridGroupOptions
        Public ReadOnly Property TableOptions As New GridTableOptions
        Public ReadOnly Property TableModel As New GridTableModel
        Public ReadOnly Property TableDescriptor As GridTableDescriptor
        Public ReadOnly Property Table As GridTable

        Public Sub New()
            TableDescriptor = New GridTableDescriptor(Me)
            Table = New GridTable(Me)
        End Sub

        Protected Overrides Sub OnColumnAdded(ByVal e As DataGridViewColumnEventArgs)
            e.Column.SortMode = If(TableOptions.AllowSortColumns, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
            TableDescriptor.Acertar(e.Column)
            MyBase.OnColumnAdded(e)
        End Sub

    End Class

    Public Class GridGroupOptions
        Public Property ShowAddNewRecordAfterDetails As Boolean
        Public Property ShowAddNewRecordBeforeDetails As Boolean
        ''' <summary>
        ''' Stored only, so no caption bar appears, whereas in Syncfusion a true ShowCaption draws a
        ''' caption above the records.
        ''' </summary>
        Public Property ShowCaption As Boolean = True
    End Class

    ''' <summary>
    ''' AllowSortColumns holds for the columns that the grid adds after it is set.
    ''' </summary>
    Public Class GridTableOptions
        Public Property AllowSortColumns As Boolean = True
        ''' <summary>
        ''' These three selection options are only stored and nothing in this stub reads them, so
        ''' the DataGridView keeps its default selection behaviour, whereas in Syncfusion they
        ''' decide how records are selected and coloured.
        ''' </summary>
        Public Property ListBoxSelectionMode As SelectionMode
        Public Property ListBoxSelectionColorOptions As GridListBoxSelectionColorOptions
        Public Property AllowSelection As GridSelectionFlags
    End Class

    Public Class GridTableModel
        Public ReadOnly Property Options As New GridModelOptions
    End Class

    Public Class GridModelOptions
        Public Property AlphaBlendSelectionColor As Color
    End Class

    Public Class GridTableDescriptor

        Private ReadOnly oGrelha As GridGroupingControl
        Private ReadOnly colColunas As New Dictionary(Of String, GridColumnDescriptor)

        Public ReadOnly Property TopLevelGroupOptions As New GridGroupOptions

        Public Sub New(ByVal oGrelha As GridGroupingControl)
            Me.oGrelha = oGrelha
        End Sub

        Public WriteOnly Property AllowEdit As Boolean
            Set(ByVal value As Boolean)
                oGrelha.ReadOnly = Not value
            End Set
        End Property

        Public WriteOnly Property AllowNew As Boolean
            Set(ByVal value As Boolean)
                oGrelha.AllowUserToAddRows = value
            End Set
        End Property

        Public WriteOnly Property AllowRemove As Boolean
            Set(ByVal value As Boolean)
                oGrelha.AllowUserToDeleteRows = value
            End Set
        End Property

        Public ReadOnly Property Columns(ByVal sNome As String) As GridColumnDescriptor
            Get
                If Not colColunas.ContainsKey(sNome) Then colColunas(sNome) = New GridColumnDescriptor(oGrelha, sNome)
                Return colColunas(sNome)
            End Get
        End Property

        ''' <summary>
        ''' Remove hides a column; its values stay in the records.
        ''' </summary>
        Public ReadOnly Property VisibleColumns As GridVisibleColumns
            Get
                Return New GridVisibleColumns(Me)
            End Get
        End Property

        ''' <summary>
        ''' Gives a column that the grid adds, or adds anew when it binds its data again, the
        ''' settings made for its name.
        ''' </summary>
        Friend Sub Acertar(ByVal oColuna As DataGridViewColumn)
            If colColunas.ContainsKey(oColuna.Name) Then
                For Each acerto In colColunas(oColuna.Name).colAcertos.Values
                    acerto(oColuna)
                Next
            End If
        End Sub

    End Class

    Public Class GridVisibleColumns

        Private ReadOnly oDescritor As GridTableDescriptor

        Public Sub New(ByVal oDescritor As GridTableDescriptor)
            Me.oDescritor = oDescritor
        End Sub

        Public Sub Remove(ByVal sNome As String)
            oDescritor.Columns(sNome).Acertar("Visible", Sub(c) c.Visible = False)
        End Sub

    End Class

    ''' <summary>
    ''' The settings of a column by name, kept so that they outlast the grid's own columns.
    ''' </summary>
    Public Class GridColumnDescriptor

        Private ReadOnly oGrelha As GridGroupingControl
        Private ReadOnly sNome As String
        Private ReadOnly oEstilo As New DataGridViewCellStyle
        Friend ReadOnly colAcertos As New Dictionary(Of String, Action(Of DataGridViewColumn))

        Public Sub New(ByVal oGrelha As GridGroupingControl, ByVal sNome As String)
            Me.oGrelha = oGrelha
            Me.sNome = sNome
        End Sub

        Friend Sub Acertar(ByVal sPropriedade As String, ByVal acerto As Action(Of DataGridViewColumn))
            colAcertos(sPropriedade) = acerto
            If oGrelha.Columns.Contains(sNome) Then acerto(oGrelha.Columns(sNome))
        End Sub

        Public WriteOnly Property Width As Integer
            Set(ByVal value As Integer)
                Acertar("Width", Sub(c) c.Width = value)
            End Set
        End Property

        Public WriteOnly Property HeaderText As String
            Set(ByVal value As String)
                Acertar("HeaderText", Sub(c) c.HeaderText = value)
            End Set
        End Property

        Public WriteOnly Property [ReadOnly] As Boolean
            Set(ByVal value As Boolean)
                Acertar("ReadOnly", Sub(c) c.ReadOnly = value)
            End Set
        End Property

        Public ReadOnly Property Appearance As GridColumnDescriptor
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' The style that the column's cells share; the alignments set on it show at once.
        ''' </summary>
        Public ReadOnly Property AnyRecordFieldCell As GridStyleInfo
            Get
                Acertar("DefaultCellStyle", Sub(c) c.DefaultCellStyle = oEstilo)
                Return New GridStyleInfo(oEstilo)
            End Get
        End Property

    End Class

    Public Class GridTable

        Private ReadOnly oGrelha As GridGroupingControl

        Public Sub New(ByVal oGrelha As GridGroupingControl)
            Me.oGrelha = oGrelha
        End Sub

        Public WriteOnly Property DefaultRecordRowHeight As Integer
            Set(ByVal value As Integer)
                oGrelha.RowTemplate.Height = value
            End Set
        End Property

        Public WriteOnly Property DefaultColumnHeaderRowHeight As Integer
            Set(ByVal value As Integer)
                oGrelha.ColumnHeadersHeight = value
            End Set
        End Property

        Public ReadOnly Property Records As GridRecords
            Get
                Return New GridRecords(oGrelha)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The grid's rows in their current order, the row for a new record, always the last, left
    ''' out. A record is read from its row when it is asked for.
    ''' </summary>
    Public Class GridRecords

        Private ReadOnly oGrelha As GridGroupingControl

        Public Sub New(ByVal oGrelha As GridGroupingControl)
            Me.oGrelha = oGrelha
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return oGrelha.Rows.Count - If(oGrelha.Rows.Count > 0 AndAlso oGrelha.Rows(oGrelha.Rows.Count - 1).IsNewRow, 1, 0)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal iIndice As Integer) As Record
            Get
                Return New Record(CType(oGrelha.Rows(iIndice).DataBoundItem, DataRowView))
            End Get
        End Property

    End Class

End Namespace
