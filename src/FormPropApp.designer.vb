<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPropApp
    Inherits System.Windows.Forms.Form    

    'Form écrase la méthode Dispose pour nettoyer la liste des composants.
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form.
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPropApp))
        Me.Btn_Valider = New System.Windows.Forms.Button
        Me.Btn_Annuler = New System.Windows.Forms.Button
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Tbx_RepSave = New System.Windows.Forms.TextBox
        Me.Btn_RepSave = New System.Windows.Forms.Button
        Me.Btn_RepImage = New System.Windows.Forms.Button
        Me.Lbl_RepImage = New System.Windows.Forms.Label
        Me.Tbx_RepImage = New System.Windows.Forms.TextBox
        Me.Lbl_RepSave = New System.Windows.Forms.Label
        Me.Lbl_Auteur = New System.Windows.Forms.Label
        Me.Tbx_Auteur = New System.Windows.Forms.TextBox
        Me.Lbl_Mail = New System.Windows.Forms.Label
        Me.Tbx_Mail = New System.Windows.Forms.TextBox
        Me.Fbd_Repertoire = New System.Windows.Forms.FolderBrowserDialog
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Btn_Valider
        '
        Me.Btn_Valider.AccessibleDescription = Nothing
        Me.Btn_Valider.AccessibleName = Nothing
        resources.ApplyResources(Me.Btn_Valider, "Btn_Valider")
        Me.Btn_Valider.BackgroundImage = Nothing
        Me.TableLayoutPanel1.SetColumnSpan(Me.Btn_Valider, 2)
        Me.Btn_Valider.Font = Nothing
        Me.Btn_Valider.Name = "Btn_Valider"
        Me.Btn_Valider.UseVisualStyleBackColor = True
        '
        'Btn_Annuler
        '
        Me.Btn_Annuler.AccessibleDescription = Nothing
        Me.Btn_Annuler.AccessibleName = Nothing
        resources.ApplyResources(Me.Btn_Annuler, "Btn_Annuler")
        Me.Btn_Annuler.BackgroundImage = Nothing
        Me.TableLayoutPanel1.SetColumnSpan(Me.Btn_Annuler, 2)
        Me.Btn_Annuler.Font = Nothing
        Me.Btn_Annuler.Name = "Btn_Annuler"
        Me.Btn_Annuler.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AccessibleDescription = Nothing
        Me.TableLayoutPanel1.AccessibleName = Nothing
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.BackgroundImage = Nothing
        Me.TableLayoutPanel1.Controls.Add(Me.Btn_Valider, 4, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.Tbx_RepSave, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Btn_Annuler, 7, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.Btn_RepSave, 8, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Btn_RepImage, 8, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Lbl_RepImage, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Tbx_RepImage, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Lbl_RepSave, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Lbl_Auteur, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Tbx_Auteur, 3, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Lbl_Mail, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Tbx_Mail, 3, 9)
        Me.TableLayoutPanel1.Font = Nothing
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Tbx_RepSave
        '
        Me.Tbx_RepSave.AccessibleDescription = Nothing
        Me.Tbx_RepSave.AccessibleName = Nothing
        resources.ApplyResources(Me.Tbx_RepSave, "Tbx_RepSave")
        Me.Tbx_RepSave.BackgroundImage = Nothing
        Me.TableLayoutPanel1.SetColumnSpan(Me.Tbx_RepSave, 5)
        Me.Tbx_RepSave.Font = Nothing
        Me.Tbx_RepSave.Name = "Tbx_RepSave"
        Me.Tbx_RepSave.ReadOnly = True
        Me.Tbx_RepSave.TabStop = False
        '
        'Btn_RepSave
        '
        Me.Btn_RepSave.AccessibleDescription = Nothing
        Me.Btn_RepSave.AccessibleName = Nothing
        resources.ApplyResources(Me.Btn_RepSave, "Btn_RepSave")
        Me.Btn_RepSave.BackgroundImage = Nothing
        Me.Btn_RepSave.Font = Nothing
        Me.Btn_RepSave.Name = "Btn_RepSave"
        Me.TableLayoutPanel1.SetRowSpan(Me.Btn_RepSave, 2)
        Me.Btn_RepSave.UseVisualStyleBackColor = True
        '
        'Btn_RepImage
        '
        Me.Btn_RepImage.AccessibleDescription = Nothing
        Me.Btn_RepImage.AccessibleName = Nothing
        resources.ApplyResources(Me.Btn_RepImage, "Btn_RepImage")
        Me.Btn_RepImage.BackgroundImage = Nothing
        Me.Btn_RepImage.Font = Nothing
        Me.Btn_RepImage.Name = "Btn_RepImage"
        Me.TableLayoutPanel1.SetRowSpan(Me.Btn_RepImage, 6)
        Me.Btn_RepImage.UseVisualStyleBackColor = True
        '
        'Lbl_RepImage
        '
        Me.Lbl_RepImage.AccessibleDescription = Nothing
        Me.Lbl_RepImage.AccessibleName = Nothing
        resources.ApplyResources(Me.Lbl_RepImage, "Lbl_RepImage")
        Me.Lbl_RepImage.Font = Nothing
        Me.Lbl_RepImage.Name = "Lbl_RepImage"
        '
        'Tbx_RepImage
        '
        Me.Tbx_RepImage.AccessibleDescription = Nothing
        Me.Tbx_RepImage.AccessibleName = Nothing
        resources.ApplyResources(Me.Tbx_RepImage, "Tbx_RepImage")
        Me.Tbx_RepImage.BackgroundImage = Nothing
        Me.TableLayoutPanel1.SetColumnSpan(Me.Tbx_RepImage, 5)
        Me.Tbx_RepImage.Font = Nothing
        Me.Tbx_RepImage.Name = "Tbx_RepImage"
        Me.Tbx_RepImage.ReadOnly = True
        Me.Tbx_RepImage.TabStop = False
        '
        'Lbl_RepSave
        '
        Me.Lbl_RepSave.AccessibleDescription = Nothing
        Me.Lbl_RepSave.AccessibleName = Nothing
        resources.ApplyResources(Me.Lbl_RepSave, "Lbl_RepSave")
        Me.Lbl_RepSave.Font = Nothing
        Me.Lbl_RepSave.Name = "Lbl_RepSave"
        '
        'Lbl_Auteur
        '
        Me.Lbl_Auteur.AccessibleDescription = Nothing
        Me.Lbl_Auteur.AccessibleName = Nothing
        resources.ApplyResources(Me.Lbl_Auteur, "Lbl_Auteur")
        Me.Lbl_Auteur.Font = Nothing
        Me.Lbl_Auteur.Name = "Lbl_Auteur"
        '
        'Tbx_Auteur
        '
        Me.Tbx_Auteur.AccessibleDescription = Nothing
        Me.Tbx_Auteur.AccessibleName = Nothing
        resources.ApplyResources(Me.Tbx_Auteur, "Tbx_Auteur")
        Me.Tbx_Auteur.BackgroundImage = Nothing
        Me.TableLayoutPanel1.SetColumnSpan(Me.Tbx_Auteur, 5)
        Me.Tbx_Auteur.Font = Nothing
        Me.Tbx_Auteur.Name = "Tbx_Auteur"
        '
        'Lbl_Mail
        '
        Me.Lbl_Mail.AccessibleDescription = Nothing
        Me.Lbl_Mail.AccessibleName = Nothing
        resources.ApplyResources(Me.Lbl_Mail, "Lbl_Mail")
        Me.Lbl_Mail.Font = Nothing
        Me.Lbl_Mail.Name = "Lbl_Mail"
        '
        'Tbx_Mail
        '
        Me.Tbx_Mail.AccessibleDescription = Nothing
        Me.Tbx_Mail.AccessibleName = Nothing
        resources.ApplyResources(Me.Tbx_Mail, "Tbx_Mail")
        Me.Tbx_Mail.BackgroundImage = Nothing
        Me.TableLayoutPanel1.SetColumnSpan(Me.Tbx_Mail, 5)
        Me.Tbx_Mail.Font = Nothing
        Me.Tbx_Mail.Name = "Tbx_Mail"
        '
        'Fbd_Repertoire
        '
        resources.ApplyResources(Me.Fbd_Repertoire, "Fbd_Repertoire")
        '
        'FormPropApp
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = Nothing
        Me.Icon = Nothing
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPropApp"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Btn_Valider As System.Windows.Forms.Button
    Friend WithEvents Btn_Annuler As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Lbl_RepSave As System.Windows.Forms.Label
    Friend WithEvents Tbx_RepSave As System.Windows.Forms.TextBox
    Friend WithEvents Btn_RepSave As System.Windows.Forms.Button
    Friend WithEvents Fbd_Repertoire As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Btn_RepImage As System.Windows.Forms.Button
    Friend WithEvents Lbl_RepImage As System.Windows.Forms.Label
    Friend WithEvents Tbx_RepImage As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Auteur As System.Windows.Forms.Label
    Friend WithEvents Tbx_Auteur As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Mail As System.Windows.Forms.Label
    Friend WithEvents Tbx_Mail As System.Windows.Forms.TextBox
End Class
