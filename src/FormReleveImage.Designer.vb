Imports System.Xml

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormReleveImage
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormReleveImage))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Lbl_Zoom = New System.Windows.Forms.Label
        Me.Pb_Image = New System.Windows.Forms.PictureBox
        Me.Btn_ParcourirImage = New System.Windows.Forms.Button
        Me.Tbx_CheminImage = New System.Windows.Forms.TextBox
        Me.Lv_Image = New System.Windows.Forms.ListView
        Me.Fichiers = New System.Windows.Forms.ColumnHeader
        Me.Btn_ImageFlipDroit = New System.Windows.Forms.Button
        Me.Hsb_1 = New System.Windows.Forms.HScrollBar
        Me.Vsb_1 = New System.Windows.Forms.VScrollBar
        Me.Btn_ImageFlipGauche = New System.Windows.Forms.Button
        Me.Nud_Zoom = New System.Windows.Forms.NumericUpDown
        Me.Tpl_Releve = New System.Windows.Forms.TableLayoutPanel
        Me.Gb_Individu = New System.Windows.Forms.GroupBox
        Me.Tlp_Individu = New System.Windows.Forms.TableLayoutPanel
        Me.Btn_AjtModif = New System.Windows.Forms.Button
        Me.Tbx_NotesTombe = New System.Windows.Forms.TextBox
        Me.Lbl_NoteTombe = New System.Windows.Forms.Label
        Me.Cbx_Dept = New System.Windows.Forms.ComboBox
        Me.Lbl_Com = New System.Windows.Forms.Label
        Me.Cbx_Com = New System.Windows.Forms.ComboBox
        Me.Btd_AnnulerSupp = New System.Windows.Forms.Button
        Me.Btn_NouvelleTombe = New System.Windows.Forms.Button
        Me.Lbl_Prenoms = New System.Windows.Forms.Label
        Me.Cbx_Prenoms = New System.Windows.Forms.ComboBox
        Me.Cbx_Nom = New System.Windows.Forms.ComboBox
        Me.Lbl_Nom = New System.Windows.Forms.Label
        Me.Lbl_NumTombe = New System.Windows.Forms.Label
        Me.Tbx_Tombe = New System.Windows.Forms.TextBox
        Me.Lbl_Famille = New System.Windows.Forms.Label
        Me.Cbx_Famille = New System.Windows.Forms.ComboBox
        Me.Cbx_NomConjoint = New System.Windows.Forms.ComboBox
        Me.Lbl_NomConjoint = New System.Windows.Forms.Label
        Me.Lbl_DateNais = New System.Windows.Forms.Label
        Me.Tbx_DateNais = New System.Windows.Forms.TextBox
        Me.Lbl_Dept = New System.Windows.Forms.Label
        Me.Lbl_DateDeces = New System.Windows.Forms.Label
        Me.Tbx_DateDeces = New System.Windows.Forms.TextBox
        Me.Tbx_Age = New System.Windows.Forms.TextBox
        Me.Lbl_Age = New System.Windows.Forms.Label
        Me.Tbx_NumAnnee = New System.Windows.Forms.TextBox
        Me.Lbl_NumAnnee = New System.Windows.Forms.Label
        Me.Lbl_NotesIndiv = New System.Windows.Forms.Label
        Me.Tbx_NotesIndiv = New System.Windows.Forms.TextBox
        Me.Lv_Tombes = New System.Windows.Forms.ListView
        Me.Lbl_NbTombes = New System.Windows.Forms.Label
        Me.Fbd_Repertoire = New System.Windows.Forms.FolderBrowserDialog
        Me.TimerMaximise = New System.Windows.Forms.Timer(Me.components)
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.Pb_Image, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nud_Zoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tpl_Releve.SuspendLayout()
        Me.Gb_Individu.SuspendLayout()
        Me.Tlp_Individu.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Tpl_Releve)
        Me.SplitContainer1.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Lbl_Zoom, 6, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Pb_Image, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Btn_ParcourirImage, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Tbx_CheminImage, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Lv_Image, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Btn_ImageFlipDroit, 8, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Hsb_1, 2, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Vsb_1, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Btn_ImageFlipGauche, 6, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Nud_Zoom, 6, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Lbl_Zoom
        '
        resources.ApplyResources(Me.Lbl_Zoom, "Lbl_Zoom")
        Me.Lbl_Zoom.Name = "Lbl_Zoom"
        '
        'Pb_Image
        '
        Me.Pb_Image.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TableLayoutPanel1.SetColumnSpan(Me.Pb_Image, 2)
        resources.ApplyResources(Me.Pb_Image, "Pb_Image")
        Me.Pb_Image.Name = "Pb_Image"
        Me.TableLayoutPanel1.SetRowSpan(Me.Pb_Image, 4)
        Me.Pb_Image.TabStop = False
        '
        'Btn_ParcourirImage
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Btn_ParcourirImage, 2)
        resources.ApplyResources(Me.Btn_ParcourirImage, "Btn_ParcourirImage")
        Me.Btn_ParcourirImage.Name = "Btn_ParcourirImage"
        Me.TableLayoutPanel1.SetRowSpan(Me.Btn_ParcourirImage, 2)
        Me.Btn_ParcourirImage.TabStop = False
        Me.Btn_ParcourirImage.UseVisualStyleBackColor = True
        '
        'Tbx_CheminImage
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Tbx_CheminImage, 2)
        resources.ApplyResources(Me.Tbx_CheminImage, "Tbx_CheminImage")
        Me.Tbx_CheminImage.Name = "Tbx_CheminImage"
        Me.Tbx_CheminImage.TabStop = False
        '
        'Lv_Image
        '
        Me.Lv_Image.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Fichiers})
        resources.ApplyResources(Me.Lv_Image, "Lv_Image")
        Me.Lv_Image.FullRowSelect = True
        Me.Lv_Image.GridLines = True
        Me.Lv_Image.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.Lv_Image.MultiSelect = False
        Me.Lv_Image.Name = "Lv_Image"
        Me.TableLayoutPanel1.SetRowSpan(Me.Lv_Image, 7)
        Me.Lv_Image.TabStop = False
        Me.Lv_Image.UseCompatibleStateImageBehavior = False
        Me.Lv_Image.View = System.Windows.Forms.View.Details
        '
        'Btn_ImageFlipDroit
        '
        resources.ApplyResources(Me.Btn_ImageFlipDroit, "Btn_ImageFlipDroit")
        Me.Btn_ImageFlipDroit.Image = Global.Editeur_AlbeMex.My.Resources.Resources.RotationDroite
        Me.Btn_ImageFlipDroit.Name = "Btn_ImageFlipDroit"
        Me.Btn_ImageFlipDroit.TabStop = False
        Me.Btn_ImageFlipDroit.UseVisualStyleBackColor = True
        '
        'Hsb_1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Hsb_1, 2)
        resources.ApplyResources(Me.Hsb_1, "Hsb_1")
        Me.Hsb_1.Name = "Hsb_1"
        '
        'Vsb_1
        '
        resources.ApplyResources(Me.Vsb_1, "Vsb_1")
        Me.Vsb_1.Name = "Vsb_1"
        Me.TableLayoutPanel1.SetRowSpan(Me.Vsb_1, 4)
        '
        'Btn_ImageFlipGauche
        '
        resources.ApplyResources(Me.Btn_ImageFlipGauche, "Btn_ImageFlipGauche")
        Me.Btn_ImageFlipGauche.Image = Global.Editeur_AlbeMex.My.Resources.Resources.RotationGauche
        Me.Btn_ImageFlipGauche.Name = "Btn_ImageFlipGauche"
        Me.Btn_ImageFlipGauche.TabStop = False
        Me.Btn_ImageFlipGauche.UseVisualStyleBackColor = True
        '
        'Nud_Zoom
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Nud_Zoom, 3)
        resources.ApplyResources(Me.Nud_Zoom, "Nud_Zoom")
        Me.Nud_Zoom.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.Nud_Zoom.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.Nud_Zoom.Name = "Nud_Zoom"
        Me.Nud_Zoom.Value = New Decimal(New Integer() {100, 0, 0, 0})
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
        Me.Tlp_Individu.Controls.Add(Me.Cbx_Dept, 3, 8)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_Com, 5, 7)
        Me.Tlp_Individu.Controls.Add(Me.Cbx_Com, 5, 8)
        Me.Tlp_Individu.Controls.Add(Me.Btd_AnnulerSupp, 7, 16)
        Me.Tlp_Individu.Controls.Add(Me.Btn_NouvelleTombe, 1, 16)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_Prenoms, 7, 1)
        Me.Tlp_Individu.Controls.Add(Me.Cbx_Prenoms, 7, 2)
        Me.Tlp_Individu.Controls.Add(Me.Cbx_Nom, 5, 2)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_Nom, 5, 1)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_NumTombe, 1, 1)
        Me.Tlp_Individu.Controls.Add(Me.Tbx_Tombe, 1, 2)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_Famille, 3, 1)
        Me.Tlp_Individu.Controls.Add(Me.Cbx_Famille, 3, 2)
        Me.Tlp_Individu.Controls.Add(Me.Cbx_NomConjoint, 1, 5)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_NomConjoint, 1, 4)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_DateNais, 3, 4)
        Me.Tlp_Individu.Controls.Add(Me.Tbx_DateNais, 3, 5)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_Dept, 3, 7)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_DateDeces, 5, 4)
        Me.Tlp_Individu.Controls.Add(Me.Tbx_DateDeces, 5, 5)
        Me.Tlp_Individu.Controls.Add(Me.Tbx_Age, 7, 5)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_Age, 7, 4)
        Me.Tlp_Individu.Controls.Add(Me.Tbx_NumAnnee, 1, 8)
        Me.Tlp_Individu.Controls.Add(Me.Lbl_NumAnnee, 1, 7)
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
        'Lbl_Prenoms
        '
        resources.ApplyResources(Me.Lbl_Prenoms, "Lbl_Prenoms")
        Me.Lbl_Prenoms.Name = "Lbl_Prenoms"
        '
        'Cbx_Prenoms
        '
        resources.ApplyResources(Me.Cbx_Prenoms, "Cbx_Prenoms")
        Me.Cbx_Prenoms.FormattingEnabled = True
        Me.Cbx_Prenoms.Name = "Cbx_Prenoms"
        Me.Cbx_Prenoms.Sorted = True
        '
        'Cbx_Nom
        '
        resources.ApplyResources(Me.Cbx_Nom, "Cbx_Nom")
        Me.Cbx_Nom.FormattingEnabled = True
        Me.Cbx_Nom.Name = "Cbx_Nom"
        Me.Cbx_Nom.Sorted = True
        '
        'Lbl_Nom
        '
        resources.ApplyResources(Me.Lbl_Nom, "Lbl_Nom")
        Me.Lbl_Nom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_Nom.Name = "Lbl_Nom"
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
        'Lbl_Famille
        '
        resources.ApplyResources(Me.Lbl_Famille, "Lbl_Famille")
        Me.Lbl_Famille.Name = "Lbl_Famille"
        '
        'Cbx_Famille
        '
        resources.ApplyResources(Me.Cbx_Famille, "Cbx_Famille")
        Me.Cbx_Famille.FormattingEnabled = True
        Me.Cbx_Famille.Name = "Cbx_Famille"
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
        'Lbl_Dept
        '
        resources.ApplyResources(Me.Lbl_Dept, "Lbl_Dept")
        Me.Lbl_Dept.Name = "Lbl_Dept"
        '
        'Lbl_DateDeces
        '
        resources.ApplyResources(Me.Lbl_DateDeces, "Lbl_DateDeces")
        Me.Lbl_DateDeces.Name = "Lbl_DateDeces"
        '
        'Tbx_DateDeces
        '
        resources.ApplyResources(Me.Tbx_DateDeces, "Tbx_DateDeces")
        Me.Tbx_DateDeces.Name = "Tbx_DateDeces"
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
        Me.Lv_Tombes.TabStop = False
        Me.Lv_Tombes.UseCompatibleStateImageBehavior = False
        Me.Lv_Tombes.View = System.Windows.Forms.View.Tile
        '
        'Lbl_NbTombes
        '
        resources.ApplyResources(Me.Lbl_NbTombes, "Lbl_NbTombes")
        Me.Lbl_NbTombes.Name = "Lbl_NbTombes"
        '
        'TimerMaximise
        '
        Me.TimerMaximise.Enabled = True
        '
        'FormReleveImage
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FormReleveImage"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.Pb_Image, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nud_Zoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tpl_Releve.ResumeLayout(False)
        Me.Tpl_Releve.PerformLayout()
        Me.Gb_Individu.ResumeLayout(False)
        Me.Tlp_Individu.ResumeLayout(False)
        Me.Tlp_Individu.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Tpl_Releve As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Gb_Individu As System.Windows.Forms.GroupBox
    Friend WithEvents Tlp_Individu As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Btn_AjtModif As System.Windows.Forms.Button
    Friend WithEvents Btd_AnnulerSupp As System.Windows.Forms.Button
    Friend WithEvents Btn_NouvelleTombe As System.Windows.Forms.Button
    Friend WithEvents Lv_Tombes As System.Windows.Forms.ListView
    Friend WithEvents Lbl_NbTombes As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Pb_Image As System.Windows.Forms.PictureBox
    Friend WithEvents Btn_ImageFlipDroit As System.Windows.Forms.Button
    Friend WithEvents Btn_ParcourirImage As System.Windows.Forms.Button
    Friend WithEvents Tbx_CheminImage As System.Windows.Forms.TextBox
    Friend WithEvents Lv_Image As System.Windows.Forms.ListView
    Friend WithEvents Fbd_Repertoire As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Fichiers As System.Windows.Forms.ColumnHeader
    Friend WithEvents Btn_ImageFlipGauche As System.Windows.Forms.Button
    Friend WithEvents Hsb_1 As System.Windows.Forms.HScrollBar
    Friend WithEvents Vsb_1 As System.Windows.Forms.VScrollBar
    Friend WithEvents TimerMaximise As System.Windows.Forms.Timer
    Friend WithEvents Lbl_Nom As System.Windows.Forms.Label
    Friend WithEvents Lbl_Prenoms As System.Windows.Forms.Label
    Friend WithEvents Cbx_Nom As System.Windows.Forms.ComboBox
    Friend WithEvents Cbx_Prenoms As System.Windows.Forms.ComboBox
    Friend WithEvents Tbx_NotesTombe As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_NoteTombe As System.Windows.Forms.Label
    Friend WithEvents Lbl_Dept As System.Windows.Forms.Label
    Friend WithEvents Lbl_DateDeces As System.Windows.Forms.Label
    Friend WithEvents Lbl_DateNais As System.Windows.Forms.Label
    Friend WithEvents Tbx_DateNais As System.Windows.Forms.TextBox
    Friend WithEvents Tbx_DateDeces As System.Windows.Forms.TextBox
    Friend WithEvents Cbx_Dept As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_Com As System.Windows.Forms.Label
    Friend WithEvents Cbx_Com As System.Windows.Forms.ComboBox
    Friend WithEvents Tbx_Tombe As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_NumTombe As System.Windows.Forms.Label
    Friend WithEvents Lbl_Famille As System.Windows.Forms.Label
    Friend WithEvents Cbx_Famille As System.Windows.Forms.ComboBox
    Friend WithEvents Tbx_Age As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Age As System.Windows.Forms.Label
    Friend WithEvents Cbx_NomConjoint As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_NomConjoint As System.Windows.Forms.Label
    Friend WithEvents Tbx_NumAnnee As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_NumAnnee As System.Windows.Forms.Label
    Friend WithEvents Lbl_NotesIndiv As System.Windows.Forms.Label
    Friend WithEvents Tbx_NotesIndiv As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Zoom As System.Windows.Forms.Label
    Friend WithEvents Nud_Zoom As System.Windows.Forms.NumericUpDown

    Private m_BolCloseForm As Boolean
    Private m_RotateFlip As RotateFlipType
    Private m_XmlDocMwg As XmlDocument
    Private m_XmlDocCata As XmlDocument
    Private m_XmlDocCataLocal As XmlDocument
    Private m_TypeReleve As Integer
    Private m_OrdreDeTri As SortOrder
    Private m_LngHauteurImage As Long
    Private m_IntInxEditTombe As Integer
    Private m_BolSupp As Boolean
    Private m_StrOldValue As String
    Private m_BolQuitterSansSauvegarder As Boolean
    Private m_BolModifSystem As Boolean
    Private m_Image As Image
    Private m_ZoomCourant As Decimal
    Private m_IntRotateFlipImage As Integer
End Class
