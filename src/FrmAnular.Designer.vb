<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAnular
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Tb_F2 = New System.Windows.Forms.TextBox()
        Me.Tb_F1 = New System.Windows.Forms.TextBox()
        Me.Tb_Mes = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Tb_Ano = New System.Windows.Forms.TextBox()
        Me.Bt_Conf = New System.Windows.Forms.Button()
        Me.Bt_sair = New System.Windows.Forms.Button()
        Me.Bt_Cancelar = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Tb_F2)
        Me.GroupBox1.Controls.Add(Me.Tb_F1)
        Me.GroupBox1.Controls.Add(Me.Tb_Mes)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Tb_Ano)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(389, 217)
        Me.GroupBox1.TabIndex = 756
        Me.GroupBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(20, 152)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 20)
        Me.Label4.TabIndex = 760
        Me.Label4.Text = "Ult. Funcionário"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(20, 109)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 20)
        Me.Label3.TabIndex = 759
        Me.Label3.Text = "Pri. Funcionário"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_F2
        '
        Me.Tb_F2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tb_F2.Location = New System.Drawing.Point(141, 152)
        Me.Tb_F2.MaxLength = 10
        Me.Tb_F2.Name = "Tb_F2"
        Me.Tb_F2.Size = New System.Drawing.Size(98, 20)
        Me.Tb_F2.TabIndex = 758
        Me.Tb_F2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tb_F1
        '
        Me.Tb_F1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tb_F1.Location = New System.Drawing.Point(141, 109)
        Me.Tb_F1.MaxLength = 10
        Me.Tb_F1.Name = "Tb_F1"
        Me.Tb_F1.Size = New System.Drawing.Size(98, 20)
        Me.Tb_F1.TabIndex = 757
        Me.Tb_F1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tb_Mes
        '
        Me.Tb_Mes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tb_Mes.Location = New System.Drawing.Point(141, 66)
        Me.Tb_Mes.MaxLength = 2
        Me.Tb_Mes.Name = "Tb_Mes"
        Me.Tb_Mes.Size = New System.Drawing.Size(51, 20)
        Me.Tb_Mes.TabIndex = 755
        Me.Tb_Mes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(20, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 20)
        Me.Label2.TabIndex = 756
        Me.Label2.Text = "Mês Processamento"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(20, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 20)
        Me.Label1.TabIndex = 755
        Me.Label1.Text = "Ano Processamento"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_Ano
        '
        Me.Tb_Ano.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tb_Ano.Location = New System.Drawing.Point(141, 23)
        Me.Tb_Ano.MaxLength = 4
        Me.Tb_Ano.Name = "Tb_Ano"
        Me.Tb_Ano.Size = New System.Drawing.Size(51, 20)
        Me.Tb_Ano.TabIndex = 754
        Me.Tb_Ano.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Bt_Conf
        '
        Me.Bt_Conf.Location = New System.Drawing.Point(5, 228)
        Me.Bt_Conf.Name = "Bt_Conf"
        Me.Bt_Conf.Size = New System.Drawing.Size(75, 23)
        Me.Bt_Conf.TabIndex = 759
        Me.Bt_Conf.Text = "&Confirmar"
        Me.Bt_Conf.UseVisualStyleBackColor = True
        '
        'Bt_sair
        '
        Me.Bt_sair.CausesValidation = False
        Me.Bt_sair.Location = New System.Drawing.Point(319, 228)
        Me.Bt_sair.Name = "Bt_sair"
        Me.Bt_sair.Size = New System.Drawing.Size(75, 23)
        Me.Bt_sair.TabIndex = 761
        Me.Bt_sair.Text = "&Sair"
        Me.Bt_sair.UseVisualStyleBackColor = True
        '
        'Bt_Cancelar
        '
        Me.Bt_Cancelar.Location = New System.Drawing.Point(86, 228)
        Me.Bt_Cancelar.Name = "Bt_Cancelar"
        Me.Bt_Cancelar.Size = New System.Drawing.Size(75, 23)
        Me.Bt_Cancelar.TabIndex = 760
        Me.Bt_Cancelar.Text = "Ca&ncelar"
        Me.Bt_Cancelar.UseVisualStyleBackColor = True
        '
        'FrmAnular
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(403, 258)
        Me.Controls.Add(Me.Bt_Conf)
        Me.Controls.Add(Me.Bt_sair)
        Me.Controls.Add(Me.Bt_Cancelar)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAnular"
        Me.Text = "Anulação Mensagens"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Tb_Mes As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Tb_Ano As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Tb_F2 As System.Windows.Forms.TextBox
    Friend WithEvents Tb_F1 As System.Windows.Forms.TextBox
    Friend WithEvents Bt_Conf As System.Windows.Forms.Button
    Friend WithEvents Bt_sair As System.Windows.Forms.Button
    Friend WithEvents Bt_Cancelar As System.Windows.Forms.Button
End Class
