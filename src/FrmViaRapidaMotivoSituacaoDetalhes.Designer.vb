<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmViaRapidaMotivoSituacaoDetalhes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmViaRapidaMotivoSituacaoDetalhes))
        Me.gbMotivoSituacao = New System.Windows.Forms.GroupBox()
        Me.GridControlMotivoSituacao = New DevExpress.XtraGrid.GridControl()
        Me.GridViewMotivoSituacao = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gbMotivoSituacao.SuspendLayout()
        CType(Me.GridControlMotivoSituacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewMotivoSituacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbMotivoSituacao
        '
        Me.gbMotivoSituacao.Controls.Add(Me.GridControlMotivoSituacao)
        Me.gbMotivoSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.gbMotivoSituacao.Location = New System.Drawing.Point(8, 7)
        Me.gbMotivoSituacao.Name = "gbMotivoSituacao"
        Me.gbMotivoSituacao.Size = New System.Drawing.Size(794, 237)
        Me.gbMotivoSituacao.TabIndex = 21
        Me.gbMotivoSituacao.TabStop = False
        Me.gbMotivoSituacao.Text = "Motivo Situação"
        '
        'GridControlMotivoSituacao
        '
        Me.GridControlMotivoSituacao.Location = New System.Drawing.Point(6, 19)
        Me.GridControlMotivoSituacao.MainView = Me.GridViewMotivoSituacao
        Me.GridControlMotivoSituacao.Name = "GridControlMotivoSituacao"
        Me.GridControlMotivoSituacao.Size = New System.Drawing.Size(782, 207)
        Me.GridControlMotivoSituacao.TabIndex = 18
        Me.GridControlMotivoSituacao.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewMotivoSituacao})
        '
        'GridViewMotivoSituacao
        '
        Me.GridViewMotivoSituacao.GridControl = Me.GridControlMotivoSituacao
        Me.GridViewMotivoSituacao.Name = "GridViewMotivoSituacao"
        Me.GridViewMotivoSituacao.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridViewMotivoSituacao.OptionsView.ShowAutoFilterRow = True
        Me.GridViewMotivoSituacao.OptionsView.ShowGroupPanel = False
        Me.GridViewMotivoSituacao.OptionsView.ShowIndicator = False
        '
        'FrmViaRapidaMotivoSituacaoDetalhes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(814, 254)
        Me.Controls.Add(Me.gbMotivoSituacao)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmViaRapidaMotivoSituacaoDetalhes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Via Rápida API - Detalhes Motivo Situação"
        Me.gbMotivoSituacao.ResumeLayout(False)
        CType(Me.GridControlMotivoSituacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewMotivoSituacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbMotivoSituacao As System.Windows.Forms.GroupBox
    Friend WithEvents GridControlMotivoSituacao As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewMotivoSituacao As DevExpress.XtraGrid.Views.Grid.GridView
End Class
