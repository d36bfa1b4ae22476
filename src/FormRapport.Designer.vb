<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRapport
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRapport))
        Dim ReportDataSource1 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource()
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.Ds_Individus = New System.Data.DataSet()
        Me.FormReleveBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.Ds_Individus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FormReleveBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ReportViewer1
        '
        Me.ReportViewer1.AccessibleDescription = Nothing
        Me.ReportViewer1.AccessibleName = Nothing
        resources.ApplyResources(Me.ReportViewer1, "ReportViewer1")
        Me.ReportViewer1.BackgroundImage = Nothing
        Me.ReportViewer1.Font = Nothing
        ReportDataSource1.Name = "Editeur_AlbeMex_FormReleve"
        ReportDataSource1.Value = Me.FormReleveBindingSource
        Me.ReportViewer1.LocalReport.DataSources.Add(ReportDataSource1)
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "Editeur_AlbeMex.R_Releve.rdlc"
        Me.ReportViewer1.Name = "ReportViewer1"
        '
        'Ds_Individus
        '
        Me.Ds_Individus.DataSetName = "NewDataSet"
        '
        'FormReleveBindingSource
        '
        Me.FormReleveBindingSource.DataSource = Me.Ds_Individus
        Me.FormReleveBindingSource.Position = 0
        '
        'FormRapport
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.ReportViewer1)
        Me.Font = Nothing
        Me.Name = "FormRapport"
        Me.ShowInTaskbar = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Ds_Individus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FormReleveBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents FormReleveBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Ds_Individus As System.Data.DataSet
End Class
