<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPropReleve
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPropReleve))
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
    Me.Tbx_Auteur = New System.Windows.Forms.TextBox()
    Me.Lbl_Mail = New System.Windows.Forms.Label()
    Me.Lbl_Auteur = New System.Windows.Forms.Label()
    Me.Lbl_Commune = New System.Windows.Forms.Label()
    Me.Cbx_Commune = New System.Windows.Forms.ComboBox()
    Me.Tbx_Cp = New System.Windows.Forms.TextBox()
    Me.Lbl_Cp = New System.Windows.Forms.Label()
    Me.Lbl_CodeInsee = New System.Windows.Forms.Label()
    Me.Tbx_CodeInsee = New System.Windows.Forms.TextBox()
    Me.Lbl_ComRattach = New System.Windows.Forms.Label()
    Me.Tbx_ComRattach = New System.Windows.Forms.TextBox()
    Me.Lbl_Cimetiere = New System.Windows.Forms.Label()
    Me.Tbx_Cimetiere = New System.Windows.Forms.TextBox()
    Me.Btn_Valider = New System.Windows.Forms.Button()
    Me.Btn_Annuler = New System.Windows.Forms.Button()
    Me.Lbl_Dept = New System.Windows.Forms.Label()
    Me.Cbx_Dept = New System.Windows.Forms.ComboBox()
    Me.Tbx_Mail = New System.Windows.Forms.TextBox()
    Me.TableLayoutPanel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'TableLayoutPanel1
    '
    resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
    Me.TableLayoutPanel1.Controls.Add(Me.Tbx_Auteur, 1, 11)
    Me.TableLayoutPanel1.Controls.Add(Me.Lbl_Mail, 3, 10)
    Me.TableLayoutPanel1.Controls.Add(Me.Lbl_Auteur, 1, 10)
    Me.TableLayoutPanel1.Controls.Add(Me.Lbl_Commune, 1, 4)
    Me.TableLayoutPanel1.Controls.Add(Me.Cbx_Commune, 1, 5)
    Me.TableLayoutPanel1.Controls.Add(Me.Tbx_Cp, 3, 5)
    Me.TableLayoutPanel1.Controls.Add(Me.Lbl_Cp, 3, 4)
    Me.TableLayoutPanel1.Controls.Add(Me.Lbl_CodeInsee, 5, 4)
    Me.TableLayoutPanel1.Controls.Add(Me.Tbx_CodeInsee, 5, 5)
    Me.TableLayoutPanel1.Controls.Add(Me.Lbl_ComRattach, 7, 4)
    Me.TableLayoutPanel1.Controls.Add(Me.Tbx_ComRattach, 7, 5)
    Me.TableLayoutPanel1.Controls.Add(Me.Lbl_Cimetiere, 1, 7)
    Me.TableLayoutPanel1.Controls.Add(Me.Tbx_Cimetiere, 1, 8)
    Me.TableLayoutPanel1.Controls.Add(Me.Btn_Valider, 7, 11)
    Me.TableLayoutPanel1.Controls.Add(Me.Lbl_Dept, 1, 1)
    Me.TableLayoutPanel1.Controls.Add(Me.Cbx_Dept, 1, 2)
    Me.TableLayoutPanel1.Controls.Add(Me.Tbx_Mail, 3, 11)
    Me.TableLayoutPanel1.Controls.Add(Me.Btn_Annuler, 9, 11)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    '
    'Tbx_Auteur
    '
    resources.ApplyResources(Me.Tbx_Auteur, "Tbx_Auteur")
    Me.Tbx_Auteur.Name = "Tbx_Auteur"
    '
    'Lbl_Mail
    '
    resources.ApplyResources(Me.Lbl_Mail, "Lbl_Mail")
    Me.TableLayoutPanel1.SetColumnSpan(Me.Lbl_Mail, 2)
    Me.Lbl_Mail.ForeColor = System.Drawing.Color.Red
    Me.Lbl_Mail.Name = "Lbl_Mail"
    '
    'Lbl_Auteur
    '
    resources.ApplyResources(Me.Lbl_Auteur, "Lbl_Auteur")
    Me.Lbl_Auteur.ForeColor = System.Drawing.Color.Red
    Me.Lbl_Auteur.Name = "Lbl_Auteur"
    '
    'Lbl_Commune
    '
    resources.ApplyResources(Me.Lbl_Commune, "Lbl_Commune")
    Me.Lbl_Commune.Name = "Lbl_Commune"
    '
    'Cbx_Commune
    '
    resources.ApplyResources(Me.Cbx_Commune, "Cbx_Commune")
    Me.Cbx_Commune.FormattingEnabled = True
    Me.Cbx_Commune.Name = "Cbx_Commune"
    '
    'Tbx_Cp
    '
    resources.ApplyResources(Me.Tbx_Cp, "Tbx_Cp")
    Me.Tbx_Cp.Name = "Tbx_Cp"
    Me.Tbx_Cp.ReadOnly = True
    Me.Tbx_Cp.TabStop = False
    '
    'Lbl_Cp
    '
    resources.ApplyResources(Me.Lbl_Cp, "Lbl_Cp")
    Me.Lbl_Cp.Name = "Lbl_Cp"
    '
    'Lbl_CodeInsee
    '
    resources.ApplyResources(Me.Lbl_CodeInsee, "Lbl_CodeInsee")
    Me.Lbl_CodeInsee.Name = "Lbl_CodeInsee"
    '
    'Tbx_CodeInsee
    '
    resources.ApplyResources(Me.Tbx_CodeInsee, "Tbx_CodeInsee")
    Me.Tbx_CodeInsee.Name = "Tbx_CodeInsee"
    Me.Tbx_CodeInsee.ReadOnly = True
    Me.Tbx_CodeInsee.TabStop = False
    '
    'Lbl_ComRattach
    '
    resources.ApplyResources(Me.Lbl_ComRattach, "Lbl_ComRattach")
    Me.TableLayoutPanel1.SetColumnSpan(Me.Lbl_ComRattach, 2)
    Me.Lbl_ComRattach.Name = "Lbl_ComRattach"
    '
    'Tbx_ComRattach
    '
    resources.ApplyResources(Me.Tbx_ComRattach, "Tbx_ComRattach")
    Me.TableLayoutPanel1.SetColumnSpan(Me.Tbx_ComRattach, 4)
    Me.Tbx_ComRattach.Name = "Tbx_ComRattach"
    Me.Tbx_ComRattach.ReadOnly = True
    Me.Tbx_ComRattach.TabStop = False
    '
    'Lbl_Cimetiere
    '
    resources.ApplyResources(Me.Lbl_Cimetiere, "Lbl_Cimetiere")
    Me.Lbl_Cimetiere.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Lbl_Cimetiere.Name = "Lbl_Cimetiere"
    '
    'Tbx_Cimetiere
    '
    resources.ApplyResources(Me.Tbx_Cimetiere, "Tbx_Cimetiere")
    Me.TableLayoutPanel1.SetColumnSpan(Me.Tbx_Cimetiere, 10)
    Me.Tbx_Cimetiere.Name = "Tbx_Cimetiere"
    '
    'Btn_Valider
    '
    resources.ApplyResources(Me.Btn_Valider, "Btn_Valider")
    Me.Btn_Valider.Name = "Btn_Valider"
    Me.Btn_Valider.UseVisualStyleBackColor = True
    '
    'Btn_Annuler
    '
    resources.ApplyResources(Me.Btn_Annuler, "Btn_Annuler")
    Me.TableLayoutPanel1.SetColumnSpan(Me.Btn_Annuler, 2)
    Me.Btn_Annuler.Name = "Btn_Annuler"
    Me.Btn_Annuler.UseVisualStyleBackColor = True
    '
    'Lbl_Dept
    '
    resources.ApplyResources(Me.Lbl_Dept, "Lbl_Dept")
    Me.Lbl_Dept.ForeColor = System.Drawing.Color.Red
    Me.Lbl_Dept.Name = "Lbl_Dept"
    '
    'Cbx_Dept
    '
    resources.ApplyResources(Me.Cbx_Dept, "Cbx_Dept")
    Me.Cbx_Dept.FormattingEnabled = True
    Me.Cbx_Dept.Name = "Cbx_Dept"
    '
    'Tbx_Mail
    '
    resources.ApplyResources(Me.Tbx_Mail, "Tbx_Mail")
    Me.TableLayoutPanel1.SetColumnSpan(Me.Tbx_Mail, 3)
    Me.Tbx_Mail.Name = "Tbx_Mail"
    '
    'FormPropReleve
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FormPropReleve"
    Me.ShowInTaskbar = False
    Me.TableLayoutPanel1.ResumeLayout(False)
    Me.TableLayoutPanel1.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents Lbl_Dept As System.Windows.Forms.Label
	Friend WithEvents Cbx_Dept As System.Windows.Forms.ComboBox
	Friend WithEvents Lbl_Commune As System.Windows.Forms.Label
	Friend WithEvents Lbl_CodeInsee As System.Windows.Forms.Label
	Friend WithEvents Cbx_Commune As System.Windows.Forms.ComboBox
	Friend WithEvents Lbl_Cimetiere As System.Windows.Forms.Label
	Friend WithEvents Btn_Valider As System.Windows.Forms.Button
	Friend WithEvents Btn_Annuler As System.Windows.Forms.Button
	Friend WithEvents Tbx_CodeInsee As System.Windows.Forms.TextBox
	Friend WithEvents Tbx_Cp As System.Windows.Forms.TextBox
	Friend WithEvents Lbl_Cp As System.Windows.Forms.Label
	Friend WithEvents Tbx_Cimetiere As System.Windows.Forms.TextBox
	Friend WithEvents Lbl_ComRattach As System.Windows.Forms.Label
	Friend WithEvents Tbx_ComRattach As System.Windows.Forms.TextBox
	Friend WithEvents Tbx_Auteur As System.Windows.Forms.TextBox
	Friend WithEvents Lbl_Mail As System.Windows.Forms.Label
	Friend WithEvents Lbl_Auteur As System.Windows.Forms.Label
	Friend WithEvents Tbx_Mail As System.Windows.Forms.TextBox
End Class
