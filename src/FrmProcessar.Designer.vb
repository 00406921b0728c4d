<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmProcessar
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
        Me.Bt_Conf = New System.Windows.Forms.Button()
        Me.Bt_sair = New System.Windows.Forms.Button()
        Me.Bt_Cancelar = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Bt_Fic_R = New System.Windows.Forms.Button()
        Me.Bt_Fic_E = New System.Windows.Forms.Button()
        Me.Bt_Fic_S = New System.Windows.Forms.Button()
        Me.Bt_Fic_P = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Tb_Fic_R = New System.Windows.Forms.TextBox()
        Me.Tb_Fic_E = New System.Windows.Forms.TextBox()
        Me.Tb_Fic_S = New System.Windows.Forms.TextBox()
        Me.Tb_Fic_P = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Bt_Conf
        '
        Me.Bt_Conf.Location = New System.Drawing.Point(5, 212)
        Me.Bt_Conf.Name = "Bt_Conf"
        Me.Bt_Conf.Size = New System.Drawing.Size(75, 23)
        Me.Bt_Conf.TabIndex = 762
        Me.Bt_Conf.Text = "&Confirmar"
        Me.Bt_Conf.UseVisualStyleBackColor = True
        '
        'Bt_sair
        '
        Me.Bt_sair.CausesValidation = False
        Me.Bt_sair.Location = New System.Drawing.Point(662, 212)
        Me.Bt_sair.Name = "Bt_sair"
        Me.Bt_sair.Size = New System.Drawing.Size(75, 23)
        Me.Bt_sair.TabIndex = 764
        Me.Bt_sair.Text = "&Sair"
        Me.Bt_sair.UseVisualStyleBackColor = True
        '
        'Bt_Cancelar
        '
        Me.Bt_Cancelar.Location = New System.Drawing.Point(86, 212)
        Me.Bt_Cancelar.Name = "Bt_Cancelar"
        Me.Bt_Cancelar.Size = New System.Drawing.Size(75, 23)
        Me.Bt_Cancelar.TabIndex = 763
        Me.Bt_Cancelar.Text = "Ca&ncelar"
        Me.Bt_Cancelar.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Bt_Fic_R)
        Me.GroupBox1.Controls.Add(Me.Bt_Fic_E)
        Me.GroupBox1.Controls.Add(Me.Bt_Fic_S)
        Me.GroupBox1.Controls.Add(Me.Bt_Fic_P)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Tb_Fic_R)
        Me.GroupBox1.Controls.Add(Me.Tb_Fic_E)
        Me.GroupBox1.Controls.Add(Me.Tb_Fic_S)
        Me.GroupBox1.Controls.Add(Me.Tb_Fic_P)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(732, 201)
        Me.GroupBox1.TabIndex = 765
        Me.GroupBox1.TabStop = False
        '
        'Bt_Fic_R
        '
        Me.Bt_Fic_R.CausesValidation = False
        Me.Bt_Fic_R.Location = New System.Drawing.Point(689, 145)
        Me.Bt_Fic_R.Name = "Bt_Fic_R"
        Me.Bt_Fic_R.Size = New System.Drawing.Size(21, 22)
        Me.Bt_Fic_R.TabIndex = 763
        Me.Bt_Fic_R.TabStop = False
        Me.Bt_Fic_R.Text = "..."
        Me.Bt_Fic_R.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Bt_Fic_R.UseVisualStyleBackColor = True
        '
        'Bt_Fic_E
        '
        Me.Bt_Fic_E.CausesValidation = False
        Me.Bt_Fic_E.Location = New System.Drawing.Point(689, 108)
        Me.Bt_Fic_E.Name = "Bt_Fic_E"
        Me.Bt_Fic_E.Size = New System.Drawing.Size(21, 22)
        Me.Bt_Fic_E.TabIndex = 762
        Me.Bt_Fic_E.TabStop = False
        Me.Bt_Fic_E.Text = "..."
        Me.Bt_Fic_E.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Bt_Fic_E.UseVisualStyleBackColor = True
        '
        'Bt_Fic_S
        '
        Me.Bt_Fic_S.CausesValidation = False
        Me.Bt_Fic_S.Location = New System.Drawing.Point(689, 71)
        Me.Bt_Fic_S.Name = "Bt_Fic_S"
        Me.Bt_Fic_S.Size = New System.Drawing.Size(21, 22)
        Me.Bt_Fic_S.TabIndex = 761
        Me.Bt_Fic_S.TabStop = False
        Me.Bt_Fic_S.Text = "..."
        Me.Bt_Fic_S.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Bt_Fic_S.UseVisualStyleBackColor = True
        '
        'Bt_Fic_P
        '
        Me.Bt_Fic_P.CausesValidation = False
        Me.Bt_Fic_P.Location = New System.Drawing.Point(689, 34)
        Me.Bt_Fic_P.Name = "Bt_Fic_P"
        Me.Bt_Fic_P.Size = New System.Drawing.Size(21, 22)
        Me.Bt_Fic_P.TabIndex = 760
        Me.Bt_Fic_P.TabStop = False
        Me.Bt_Fic_P.Text = "..."
        Me.Bt_Fic_P.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Bt_Fic_P.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 145)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 20)
        Me.Label4.TabIndex = 759
        Me.Label4.Text = "Fich. Resultante (.EUR)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(137, 20)
        Me.Label3.TabIndex = 758
        Me.Label3.Text = "Fich. Excel (.xls)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(137, 20)
        Me.Label2.TabIndex = 757
        Me.Label2.Text = "Fich. Secundário (.EUR)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 20)
        Me.Label1.TabIndex = 756
        Me.Label1.Text = "Fich. Principal (.EUR)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tb_Fic_R
        '
        Me.Tb_Fic_R.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tb_Fic_R.Enabled = False
        Me.Tb_Fic_R.Location = New System.Drawing.Point(149, 146)
        Me.Tb_Fic_R.MaxLength = 0
        Me.Tb_Fic_R.Name = "Tb_Fic_R"
        Me.Tb_Fic_R.Size = New System.Drawing.Size(538, 20)
        Me.Tb_Fic_R.TabIndex = 750
        '
        'Tb_Fic_E
        '
        Me.Tb_Fic_E.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tb_Fic_E.Enabled = False
        Me.Tb_Fic_E.Location = New System.Drawing.Point(149, 109)
        Me.Tb_Fic_E.MaxLength = 0
        Me.Tb_Fic_E.Name = "Tb_Fic_E"
        Me.Tb_Fic_E.Size = New System.Drawing.Size(538, 20)
        Me.Tb_Fic_E.TabIndex = 749
        '
        'Tb_Fic_S
        '
        Me.Tb_Fic_S.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tb_Fic_S.Enabled = False
        Me.Tb_Fic_S.Location = New System.Drawing.Point(149, 72)
        Me.Tb_Fic_S.MaxLength = 0
        Me.Tb_Fic_S.Name = "Tb_Fic_S"
        Me.Tb_Fic_S.Size = New System.Drawing.Size(538, 20)
        Me.Tb_Fic_S.TabIndex = 748
        '
        'Tb_Fic_P
        '
        Me.Tb_Fic_P.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tb_Fic_P.Enabled = False
        Me.Tb_Fic_P.Location = New System.Drawing.Point(149, 35)
        Me.Tb_Fic_P.MaxLength = 0
        Me.Tb_Fic_P.Name = "Tb_Fic_P"
        Me.Tb_Fic_P.Size = New System.Drawing.Size(538, 20)
        Me.Tb_Fic_P.TabIndex = 747
        '
        'FrmProcessar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(742, 242)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Bt_Conf)
        Me.Controls.Add(Me.Bt_sair)
        Me.Controls.Add(Me.Bt_Cancelar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmProcessar"
        Me.Text = "Seguros"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Bt_Conf As System.Windows.Forms.Button
    Friend WithEvents Bt_sair As System.Windows.Forms.Button
    Friend WithEvents Bt_Cancelar As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Tb_Fic_R As System.Windows.Forms.TextBox
    Friend WithEvents Tb_Fic_E As System.Windows.Forms.TextBox
    Friend WithEvents Tb_Fic_S As System.Windows.Forms.TextBox
    Friend WithEvents Tb_Fic_P As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Bt_Fic_R As System.Windows.Forms.Button
    Friend WithEvents Bt_Fic_E As System.Windows.Forms.Button
    Friend WithEvents Bt_Fic_S As System.Windows.Forms.Button
    Friend WithEvents Bt_Fic_P As System.Windows.Forms.Button

End Class
