<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFiscalConsultaPrestador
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
        Me.ConsultaGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ConsultaGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.ConsultaGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConsultaGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ConsultaGridControl
        '
        Me.ConsultaGridControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConsultaGridControl.Location = New System.Drawing.Point(2, 2)
        Me.ConsultaGridControl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.ConsultaGridControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ConsultaGridControl.MainView = Me.ConsultaGridView
        Me.ConsultaGridControl.Name = "ConsultaGridControl"
        Me.ConsultaGridControl.Size = New System.Drawing.Size(535, 217)
        Me.ConsultaGridControl.TabIndex = 8
        Me.ConsultaGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ConsultaGridView})
        '
        'ConsultaGridView
        '
        Me.ConsultaGridView.Appearance.HeaderPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(111, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.ConsultaGridView.Appearance.HeaderPanel.ForeColor = System.Drawing.Color.White
        Me.ConsultaGridView.Appearance.HeaderPanel.Options.UseBackColor = True
        Me.ConsultaGridView.Appearance.HeaderPanel.Options.UseForeColor = True
        Me.ConsultaGridView.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.ConsultaGridView.ColumnPanelRowHeight = 25
        Me.ConsultaGridView.GridControl = Me.ConsultaGridControl
        Me.ConsultaGridView.Name = "ConsultaGridView"
        Me.ConsultaGridView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.ConsultaGridView.OptionsView.ColumnAutoWidth = False
        Me.ConsultaGridView.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.ConsultaGridView.OptionsView.ShowAutoFilterRow = True
        Me.ConsultaGridView.OptionsView.ShowGroupPanel = False
        Me.ConsultaGridView.OptionsView.ShowIndicator = False
        '
        'FrmFiscalConsultaPrestador
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(538, 221)
        Me.Controls.Add(Me.ConsultaGridControl)
        Me.MinimizeBox = False
        Me.Name = "FrmFiscalConsultaPrestador"
        Me.Text = "FrmFiscalConsultaPrestador"
        CType(Me.ConsultaGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConsultaGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ConsultaGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ConsultaGridView As DevExpress.XtraGrid.Views.Grid.GridView
End Class
