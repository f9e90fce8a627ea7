<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmValidacaoLogradouro
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmValidacaoLogradouro))
        Me.logradouroGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.logradouroGridControl = New DevExpress.XtraGrid.GridControl()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cbInconsistentes = New System.Windows.Forms.RadioButton()
        Me.cbTodos = New System.Windows.Forms.RadioButton()
        CType(Me.logradouroGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.logradouroGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'logradouroGridView
        '
        Me.logradouroGridView.Appearance.HeaderPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.logradouroGridView.Appearance.HeaderPanel.ForeColor = System.Drawing.Color.White
        Me.logradouroGridView.Appearance.HeaderPanel.Options.UseBackColor = True
        Me.logradouroGridView.Appearance.HeaderPanel.Options.UseForeColor = True
        Me.logradouroGridView.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.logradouroGridView.ColumnPanelRowHeight = 25
        Me.logradouroGridView.GridControl = Me.logradouroGridControl
        Me.logradouroGridView.Name = "logradouroGridView"
        Me.logradouroGridView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.logradouroGridView.OptionsView.ColumnAutoWidth = False
        Me.logradouroGridView.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.logradouroGridView.OptionsView.ShowGroupPanel = False
        Me.logradouroGridView.OptionsView.ShowIndicator = False
        '
        'logradouroGridControl
        '
        Me.logradouroGridControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.logradouroGridControl.Location = New System.Drawing.Point(12, 78)
        Me.logradouroGridControl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.logradouroGridControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.logradouroGridControl.MainView = Me.logradouroGridView
        Me.logradouroGridControl.Name = "logradouroGridControl"
        Me.logradouroGridControl.Size = New System.Drawing.Size(697, 328)
        Me.logradouroGridControl.TabIndex = 96
        Me.logradouroGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.logradouroGridView})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 418)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 97
        Me.Label3.Text = "Qtd. Registro(s):"
        '
        'btnSalvar
        '
        Me.btnSalvar.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.btnSalvar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSalvar.FlatAppearance.BorderSize = 0
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvar.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvar.ForeColor = System.Drawing.Color.White
        Me.btnSalvar.Location = New System.Drawing.Point(634, 412)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(75, 24)
        Me.btnSalvar.TabIndex = 98
        Me.btnSalvar.Text = "Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(697, 67)
        Me.GroupBox1.TabIndex = 99
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbInconsistentes)
        Me.GroupBox2.Controls.Add(Me.cbTodos)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(9, 14)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(213, 42)
        Me.GroupBox2.TabIndex = 99
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "S i t u a ç ã o"
        '
        'cbInconsistentes
        '
        Me.cbInconsistentes.AutoSize = True
        Me.cbInconsistentes.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbInconsistentes.Location = New System.Drawing.Point(81, 17)
        Me.cbInconsistentes.Name = "cbInconsistentes"
        Me.cbInconsistentes.Size = New System.Drawing.Size(116, 21)
        Me.cbInconsistentes.TabIndex = 1
        Me.cbInconsistentes.Text = "Inconsistentes"
        Me.cbInconsistentes.UseVisualStyleBackColor = True
        '
        'cbTodos
        '
        Me.cbTodos.AutoSize = True
        Me.cbTodos.Checked = True
        Me.cbTodos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTodos.Location = New System.Drawing.Point(6, 17)
        Me.cbTodos.Name = "cbTodos"
        Me.cbTodos.Size = New System.Drawing.Size(66, 21)
        Me.cbTodos.TabIndex = 0
        Me.cbTodos.TabStop = True
        Me.cbTodos.Text = "Todos"
        Me.cbTodos.UseVisualStyleBackColor = True
        '
        'FrmValidacaoLogradouro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(721, 440)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSalvar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.logradouroGridControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmValidacaoLogradouro"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Validação de Logradouros"
        CType(Me.logradouroGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.logradouroGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents logradouroGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents logradouroGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbInconsistentes As System.Windows.Forms.RadioButton
    Friend WithEvents cbTodos As System.Windows.Forms.RadioButton
End Class
