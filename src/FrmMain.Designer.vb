<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MnuProcessar = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuImportar = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuAnular = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuMovimentos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuMovimentos037 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuProcessar, Me.MnuImportar, Me.MnuAnular, Me.MnuMovimentos, Me.MnuMovimentos037})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(820, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'MnuProcessar
        '
        Me.MnuProcessar.Name = "MnuProcessar"
        Me.MnuProcessar.Text = "&Processar Seguradoras"
        '
        'MnuImportar
        '
        Me.MnuImportar.Name = "MnuImportar"
        Me.MnuImportar.Text = "&Importar Mensagens"
        '
        'MnuAnular
        '
        Me.MnuAnular.Name = "MnuAnular"
        Me.MnuAnular.Text = "A&nular Mensagens"
        '
        'MnuMovimentos
        '
        Me.MnuMovimentos.Name = "MnuMovimentos"
        Me.MnuMovimentos.Text = "A&tualizar Movimentos"
        '
        'MnuMovimentos037
        '
        Me.MnuMovimentos037.Name = "MnuMovimentos037"
        Me.MnuMovimentos037.Text = "Alteração &037"
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(820, 450)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Seguros"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MnuProcessar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuImportar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuAnular As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuMovimentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuMovimentos037 As System.Windows.Forms.ToolStripMenuItem
End Class
