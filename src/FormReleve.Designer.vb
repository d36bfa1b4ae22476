<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormReleve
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormReleve))
        Me.Tpl_Releve = New System.Windows.Forms.TableLayoutPanel()
        Me.Gb_Individu = New System.Windows.Forms.GroupBox()
        Me.Tlp_Individu = New System.Windows.Forms.TableLayoutPanel()
        Me.Btn_AjtModif = New System.Windows.Forms.Button()
        Me.Tbx_NotesTombe = New System.Windows.Forms.TextBox()
        Me.Lbl_NoteTombe = New System.Windows.Forms.Label()
        Me.Lbl_Dept = New System.Windows.Forms.Label()
        Me.Cbx_Dept = New System.Windows.Forms.ComboBox()
        Me.Lbl_Com = New System.Windows.Forms.Label()
        Me.Cbx_Com = New System.Windows.Forms.ComboBox()
        Me.Btd_AnnulerSupp = New System.Windows.Forms.Button()
        Me.Btn_NouvelleTombe = New System.Windows.Forms.Button()
        Me.Lbl_NumTombe = New System.Windows.Forms.Label()
        Me.Tbx_Tombe = New System.Windows.Forms.TextBox()
        Me.Cbx_Nom = New System.Windows.Forms.ComboBox()
        Me.Cbx_Famille = New System.Windows.Forms.ComboBox()
        Me.Cbx_Prenoms = New System.Windows.Forms.ComboBox()
        Me.Lbl_Prenoms = New System.Windows.Forms.Label()
        Me.Lbl_Nom = New System.Windows.Forms.Label()
        Me.Lbl_Famille = New System.Windows.Forms.Label()
        Me.Tbx_Age = New System.Windows.Forms.TextBox()
        Me.Lbl_Age = New System.Windows.Forms.Label()
        Me.Cbx_NomConjoint = New System.Windows.Forms.ComboBox()
        Me.Lbl_NomConjoint = New System.Windows.Forms.Label()
        Me.Lbl_DateNais = New System.Windows.Forms.Label()
        Me.Tbx_DateNais = New System.Windows.Forms.TextBox()
        Me.Tbx_NumAnnee = New System.Windows.Forms.TextBox()
        Me.Lbl_NumAnnee = New System.Windows.Forms.Label()
        Me.Tbx_DateDeces = New System.Windows.Forms.TextBox()
        Me.Lbl_DateDeces = New System.Windows.Forms.Label()
        Me.Lbl_NotesIndiv = New System.Windows.Forms.Label()
        Me.Tbx_NotesIndiv = New System.Windows.Forms.TextBox()
        Me.Lv_Tombes = New System.Windows.Forms.ListView()
        Me.Lbl_NbTombes = New System.Windows.Forms.Label()
        Me.Tpl_Releve.SuspendLayout()
        Me.Gb_Individu.SuspendLayout()
        Me.Tlp_Individu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tpl_Releve
        '
        resources.ApplyResources(Me.Tpl_Releve, "Tpl_Releve")
        Me.Tpl_Releve.Controls.Add(Me.Gb_Individu, 0, 0)
        Me.Tpl_Releve.Controls.Add(Me.Lv_Tombes, 0, 2)
        Me.Tpl_Releve.Controls.Add(Me.Lbl_NbTombes, 0, 1)
        Me.Tpl_Releve.Name = "Tpl_Releve"
        '
        'Gb_Individu
        '
        Me.Gb_Individu.Controls.Add(Me.Tlp_Individu)
        resources.ApplyResources(Me.Gb_Individu, "Gb_Individu")
        Me.Gb_Individu.Name = "Gb_Individu"
        Me.Gb_Individu.TabStop = False
        '
        'Tlp_Individu
        '
        resources.ApplyResources(Me.Tlp_Individu, "Tlp_Individu")
        Me.Tlp_Individu.Controls.Add(Me.Btn_AjtModif, 5, 16)
        Me.Tlp_Individu.Controls.Add(Me.Tbx_NotesTombe, 1, 14)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_NoteTombe, 1, 13)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_Dept, 3, 7)
        Me.Tlp_Individu.Controls.Add(Me.Cbx_Dept, 3, 8)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_Com, 5, 7)
        Me.Tlp_Individu.Controls.Add(Me.Cbx_Com, 5, 8)
        Me.Tlp_Individu.Controls.Add(Me.Btd_AnnulerSupp, 7, 16)
        Me.Tlp_Individu.Controls.Add(Me.Btn_NouvelleTombe, 1, 16)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_NumTombe, 1, 1)
        Me.Tlp_Individu.Controls.Add(Me.Tbx_Tombe, 1, 2)
        Me.Tlp_Individu.Controls.Add(Me.Cbx_Nom, 5, 2)
        Me.Tlp_Individu.Controls.Add(Me.Cbx_Famille, 3, 2)
        Me.Tlp_Individu.Controls.Add(Me.Cbx_Prenoms, 7, 2)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_Prenoms, 7, 1)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_Nom, 5, 1)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_Famille, 3, 1)
        Me.Tlp_Individu.Controls.Add(Me.Tbx_Age, 7, 5)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_Age, 7, 4)
        Me.Tlp_Individu.Controls.Add(Me.Cbx_NomConjoint, 1, 5)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_NomConjoint, 1, 4)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_DateNais, 3, 4)
        Me.Tlp_Individu.Controls.Add(Me.Tbx_DateNais, 3, 5)
        Me.Tlp_Individu.Controls.Add(Me.Tbx_NumAnnee, 1, 8)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_NumAnnee, 1, 7)
        Me.Tlp_Individu.Controls.Add(Me.Tbx_DateDeces, 5, 5)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_DateDeces, 5, 4)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_NotesIndiv, 1, 10)
        Me.Tlp_Individu.Controls.Add(Me.Tbx_NotesIndiv, 1, 11)
        Me.Tlp_Individu.Name = "Tlp_Individu"
        '
        'Btn_AjtModif
        '
        resources.ApplyResources(Me.Btn_AjtModif, "Btn_AjtModif")
        Me.Btn_AjtModif.Name = "Btn_AjtModif"
        Me.Btn_AjtModif.UseVisualStyleBackColor = True
        '
        'Tbx_NotesTombe
        '
        Me.Tlp_Individu.SetColumnSpan(Me.Tbx_NotesTombe, 7)
        resources.ApplyResources(Me.Tbx_NotesTombe, "Tbx_NotesTombe")
        Me.Tbx_NotesTombe.Name = "Tbx_NotesTombe"
        '
        'Lbl_NoteTombe
        '
        resources.ApplyResources(Me.Lbl_NoteTombe, "Lbl_NoteTombe")
        Me.Lbl_NoteTombe.Name = "Lbl_NoteTombe"
        '
        'Lbl_Dept
        '
        resources.ApplyResources(Me.Lbl_Dept, "Lbl_Dept")
        Me.Lbl_Dept.Name = "Lbl_Dept"
        '
        'Cbx_Dept
        '
        resources.ApplyResources(Me.Cbx_Dept, "Cbx_Dept")
        Me.Cbx_Dept.FormattingEnabled = True
        Me.Cbx_Dept.Name = "Cbx_Dept"
        '
        'Lbl_Com
        '
        resources.ApplyResources(Me.Lbl_Com, "Lbl_Com")
        Me.Lbl_Com.Name = "Lbl_Com"
        '
        'Cbx_Com
        '
        resources.ApplyResources(Me.Cbx_Com, "Cbx_Com")
        Me.Cbx_Com.FormattingEnabled = True
        Me.Cbx_Com.Name = "Cbx_Com"
        '
        'Btd_AnnulerSupp
        '
        resources.ApplyResources(Me.Btd_AnnulerSupp, "Btd_AnnulerSupp")
        Me.Btd_AnnulerSupp.Name = "Btd_AnnulerSupp"
        Me.Btd_AnnulerSupp.UseVisualStyleBackColor = True
        '
        'Btn_NouvelleTombe
        '
        resources.ApplyResources(Me.Btn_NouvelleTombe, "Btn_NouvelleTombe")
        Me.Btn_NouvelleTombe.Name = "Btn_NouvelleTombe"
        Me.Btn_NouvelleTombe.UseVisualStyleBackColor = True
        '
        'Lbl_NumTombe
        '
        resources.ApplyResources(Me.Lbl_NumTombe, "Lbl_NumTombe")
        Me.Lbl_NumTombe.Name = "Lbl_NumTombe"
        '
        'Tbx_Tombe
        '
        resources.ApplyResources(Me.Tbx_Tombe, "Tbx_Tombe")
        Me.Tbx_Tombe.Name = "Tbx_Tombe"
        '
        'Cbx_Nom
        '
        resources.ApplyResources(Me.Cbx_Nom, "Cbx_Nom")
        Me.Cbx_Nom.FormattingEnabled = True
        Me.Cbx_Nom.Name = "Cbx_Nom"
        Me.Cbx_Nom.Sorted = True
        '
        'Cbx_Famille
        '
        resources.ApplyResources(Me.Cbx_Famille, "Cbx_Famille")
        Me.Cbx_Famille.FormattingEnabled = True
        Me.Cbx_Famille.Name = "Cbx_Famille"
        '
        'Cbx_Prenoms
        '
        resources.ApplyResources(Me.Cbx_Prenoms, "Cbx_Prenoms")
        Me.Cbx_Prenoms.FormattingEnabled = True
        Me.Cbx_Prenoms.Name = "Cbx_Prenoms"
        Me.Cbx_Prenoms.Sorted = True
        '
        'Lbl_Prenoms
        '
        resources.ApplyResources(Me.Lbl_Prenoms, "Lbl_Prenoms")
        Me.Lbl_Prenoms.Name = "Lbl_Prenoms"
        '
        'Lbl_Nom
        '
        resources.ApplyResources(Me.Lbl_Nom, "Lbl_Nom")
        Me.Lbl_Nom.ForeColor = System.Drawing.Color.Black
        Me.Lbl_Nom.Name = "Lbl_Nom"
        '
        'Lbl_Famille
        '
        resources.ApplyResources(Me.Lbl_Famille, "Lbl_Famille")
        Me.Lbl_Famille.Name = "Lbl_Famille"
        '
        'Tbx_Age
        '
        resources.ApplyResources(Me.Tbx_Age, "Tbx_Age")
        Me.Tbx_Age.Name = "Tbx_Age"
        '
        'Lbl_Age
        '
        resources.ApplyResources(Me.Lbl_Age, "Lbl_Age")
        Me.Lbl_Age.Name = "Lbl_Age"
        '
        'Cbx_NomConjoint
        '
        resources.ApplyResources(Me.Cbx_NomConjoint, "Cbx_NomConjoint")
        Me.Cbx_NomConjoint.FormattingEnabled = True
        Me.Cbx_NomConjoint.Name = "Cbx_NomConjoint"
        '
        'Lbl_NomConjoint
        '
        resources.ApplyResources(Me.Lbl_NomConjoint, "Lbl_NomConjoint")
        Me.Lbl_NomConjoint.Name = "Lbl_NomConjoint"
        '
        'Lbl_DateNais
        '
        resources.ApplyResources(Me.Lbl_DateNais, "Lbl_DateNais")
        Me.Lbl_DateNais.Name = "Lbl_DateNais"
        '
        'Tbx_DateNais
        '
        resources.ApplyResources(Me.Tbx_DateNais, "Tbx_DateNais")
        Me.Tbx_DateNais.Name = "Tbx_DateNais"
        '
        'Tbx_NumAnnee
        '
        resources.ApplyResources(Me.Tbx_NumAnnee, "Tbx_NumAnnee")
        Me.Tbx_NumAnnee.Name = "Tbx_NumAnnee"
        '
        'Lbl_NumAnnee
        '
        resources.ApplyResources(Me.Lbl_NumAnnee, "Lbl_NumAnnee")
        Me.Lbl_NumAnnee.Name = "Lbl_NumAnnee"
        '
        'Tbx_DateDeces
        '
        resources.ApplyResources(Me.Tbx_DateDeces, "Tbx_DateDeces")
        Me.Tbx_DateDeces.Name = "Tbx_DateDeces"
        '
        'Lbl_DateDeces
        '
        resources.ApplyResources(Me.Lbl_DateDeces, "Lbl_DateDeces")
        Me.Lbl_DateDeces.Name = "Lbl_DateDeces"
        '
        'Lbl_NotesIndiv
        '
        resources.ApplyResources(Me.Lbl_NotesIndiv, "Lbl_NotesIndiv")
        Me.Lbl_NotesIndiv.Name = "Lbl_NotesIndiv"
        '
        'Tbx_NotesIndiv
        '
        Me.Tlp_Individu.SetColumnSpan(Me.Tbx_NotesIndiv, 7)
        resources.ApplyResources(Me.Tbx_NotesIndiv, "Tbx_NotesIndiv")
        Me.Tbx_NotesIndiv.Name = "Tbx_NotesIndiv"
        '
        'Lv_Tombes
        '
        Me.Lv_Tombes.AllowColumnReorder = True
        resources.ApplyResources(Me.Lv_Tombes, "Lv_Tombes")
        Me.Lv_Tombes.FullRowSelect = True
        Me.Lv_Tombes.GridLines = True
        Me.Lv_Tombes.MultiSelect = False
        Me.Lv_Tombes.Name = "Lv_Tombes"
        Me.Lv_Tombes.UseCompatibleStateImageBehavior = False
        Me.Lv_Tombes.View = System.Windows.Forms.View.Tile
        '
        'Lbl_NbTombes
        '
        resources.ApplyResources(Me.Lbl_NbTombes, "Lbl_NbTombes")
        Me.Lbl_NbTombes.Name = "Lbl_NbTombes"
        '
        'FormReleve
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Tpl_Releve)
        Me.Name = "FormReleve"
        Me.Tpl_Releve.ResumeLayout(False)
        Me.Tpl_Releve.PerformLayout()
        Me.Gb_Individu.ResumeLayout(False)
        Me.Tlp_Individu.ResumeLayout(False)
        Me.Tlp_Individu.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Tpl_Releve As TableLayoutPanel
    Friend WithEvents Gb_Individu As GroupBox
    Friend WithEvents Tlp_Individu As TableLayoutPanel
    Friend WithEvents Lbl_Nom As Label
    Friend WithEvents Lbl_Prenoms As Label
    Friend WithEvents Cbx_Nom As ComboBox
    Friend WithEvents Cbx_Prenoms As ComboBox
    Friend WithEvents Lbl_DateNais As Label
    Friend WithEvents Lv_Tombes As ListView
    Friend WithEvents Btn_AjtModif As Button
    Friend WithEvents Tbx_NotesTombe As TextBox
    Friend WithEvents Lbl_NoteTombe As Label
    Friend WithEvents Lbl_DateDeces As Label
    Friend WithEvents Lbl_Dept As Label
    Friend WithEvents Tbx_DateNais As TextBox
    Friend WithEvents Tbx_DateDeces As TextBox
    Friend WithEvents Lbl_Famille As Label
    Friend WithEvents Cbx_Famille As ComboBox
    Friend WithEvents Lbl_Age As Label
    Friend WithEvents Tbx_Age As TextBox
    Friend WithEvents Cbx_Dept As ComboBox
    Friend WithEvents Lbl_Com As Label
    Friend WithEvents Lbl_NomConjoint As Label
    Friend WithEvents Cbx_NomConjoint As ComboBox
    Friend WithEvents Cbx_Com As ComboBox
    Friend WithEvents Tbx_NumAnnee As TextBox
    Friend WithEvents Lbl_NumAnnee As Label
    Friend WithEvents Btd_AnnulerSupp As Button
    Friend WithEvents Btn_NouvelleTombe As Button
    Friend WithEvents Tbx_Tombe As TextBox
    Friend WithEvents Lbl_NumTombe As Label
    Friend WithEvents Lbl_NbTombes As Label
    Friend WithEvents Lbl_NotesIndiv As Label
    Friend WithEvents Tbx_NotesIndiv As TextBox
End Class
