' Builds and edits an in-memory XML survey document whose "releve" root holds an "entete" header
' and a "tombes" list of "tombe" records. Every field, header or record, is an "info" element
' keyed by its "libelle" attribute, with a CDATA child holding the value. IniObvorioX creates the
' skeleton and InitTombe makes empty records; MajInfoTombe and MajElementEntete write values,
' LectureInfo reads them, RefreshList shows records in a ListView, and SuppTombe removes one and
' renumbers the zero-based "inx" attributes. Each routine swallows its exceptions, so a failure
' simply leaves the document as far as it got.
Option Strict On
Option Explicit On
Option Infer Off


Imports System.Xml
Imports System.Windows.Forms


Module M_XmlDocObvorio


	''' <summary>
	''' ByRef so the caller's variable is replaced by a fresh document; any previous content is
	''' dropped, and "nb" starts at 0.
	''' </summary>
	Public Sub IniObvorioX(ByRef XmlDoc As XmlDocument)

		Try
			XmlDoc = New XmlDocument
			XmlDoc.AppendChild(XmlDoc.CreateProcessingInstruction("xml", "version=""1.0"" encoding=""UTF-8"""))

			Dim XmlElt_Root As XmlElement = XmlDoc.CreateElement("releve")
			XmlElt_Root.SetAttribute("version", "1")

			' Runs before the root is attached to the document, which works because mInitEntete
			' only needs the root's OwnerDocument, set when the root was created.
			mInitEntete(XmlElt_Root)

			Dim XmlElt As XmlElement = XmlDoc.CreateElement("tombes")
			XmlElt.SetAttribute("nb", "0")
			XmlElt_Root.AppendChild(XmlElt)
			XmlElt = Nothing

			XmlDoc.AppendChild(XmlElt_Root)
			XmlElt_Root = Nothing
		Catch Exp As Exception
		End Try
	End Sub


	''' <summary>
	''' Creates the named field if absent, otherwise overwrites its first child's value, which
	''' relies on that child being the CDATA node added here or by mCreateElement.
	''' </summary>
	Public Sub MajInfoTombe(ByRef XmlElt As XmlElement, ByVal Str_Filtre As String, ByVal Str_Valeur As String)
		Try
			If XmlElt Is Nothing = False Then
				' Str_Filtre is placed inside a single-quoted XPath literal, so it must not
				' contain an apostrophe.
				Dim XmlElt_Info As XmlElement = CType(XmlElt.SelectSingleNode("info[@libelle='" & Str_Filtre & "']"), XmlElement)
				If XmlElt_Info Is Nothing = True Then
					Dim XmlDoc As XmlDocument = XmlElt.OwnerDocument
					XmlElt_Info = XmlDoc.CreateElement("info")
					XmlElt_Info.SetAttribute("libelle", Str_Filtre)
					XmlElt_Info.AppendChild(XmlDoc.CreateCDataSection(Str_Valeur))
					XmlElt.AppendChild(XmlElt_Info)
					XmlDoc = Nothing
				Else
					XmlElt_Info.ChildNodes.Item(0).Value = Str_Valeur
				End If
				XmlElt_Info = Nothing
			End If
		Catch Exp As Exception
		End Try
	End Sub


	Public Sub LectureInfo(ByRef XmlElt As XmlElement, ByVal Str_Filtre As String, ByRef Str_Valeur As String)
		Try
			' Reset first so a missing element, a Nothing record or any error all yield an empty
			' string.
			Str_Valeur = ""
			If XmlElt Is Nothing = False Then
				Dim XmlElt_Info As XmlElement = CType(XmlElt.SelectSingleNode("info[@libelle='" & Str_Filtre & "']"), XmlElement)
				If XmlElt_Info Is Nothing = False Then
					Str_Valeur = M_Divers.LectureCData(XmlElt_Info)
				End If
				XmlElt_Info = Nothing
			End If
		Catch Exp As Exception
		End Try
	End Sub


	Private Sub mInitEntete(ByRef XmlElt_Root As XmlElement)
		Try
			Dim XmlDoc As XmlDocument = XmlElt_Root.OwnerDocument
			Dim XmlElt_Entete As XmlElement = XmlDoc.CreateElement("entete")

			Dim Str_Commande As String = "dept;commune;cp;insee;cimetiere;auteur;mail"
			Dim Tab_Commande() As String = Str_Commande.Split(CChar(";"))
			Dim i As Int32
			' Seven header fields, each created with an empty CDATA value.
			For i = 0 To Tab_Commande.Length - 1
				mCreateElement(XmlElt_Entete, "info", Tab_Commande(i))
			Next i

			XmlElt_Root.AppendChild(XmlElt_Entete)
			XmlElt_Entete = Nothing
		Catch Exp As Exception
		End Try
	End Sub


	''' <summary>
	''' The record is created but not appended; nothing here sets "inx" or updates "nb". Returns
	''' Nothing if creation fails.
	''' </summary>
	Public Function InitTombe(ByRef XmlDoc As XmlDocument) As XmlElement
		Dim XmlElt_Etat As XmlElement = Nothing

		Try
			XmlElt_Etat = XmlDoc.CreateElement("tombe")

			' Same field list and order as RefreshList, so record fields line up with its columns.
			Dim Str_Commande As String = "numtombe;famille;nom;prenom;nomconjoint;datenais;datedeces;age;numannee;dept;commune;notesindiv;notestombe"
			Dim Tab_Commande() As String = Str_Commande.Split(CChar(";"))
			Dim i As Int32
			For i = 0 To Tab_Commande.Length - 1
				mCreateElement(XmlElt_Etat, "info", Tab_Commande(i))
			Next i
		Catch Exp As Exception
		End Try
		Return XmlElt_Etat
	End Function


	Public Sub RefreshList(ByRef Lv As ListView, ByRef XmlDoc As XmlDocument)
		Dim i_Col As Int32
		Dim Item_En_Cours As ListViewItem
		Dim Str_Num As String
		Dim Str_Val As String = ""
		Dim Str_Commande As String
		Dim Tab_Commande() As String
		Dim XmlElt_Info As XmlElement
		Dim XmlElt_Tombe As XmlElement
		Dim XmlNdl As XmlNodeList

		Str_Num = ""

		Try
			Lv.Items.Clear()
			Lv.BeginUpdate()

			XmlNdl = XmlDoc.SelectNodes("//releve/tombes/tombe")
			Str_Commande = "numtombe;famille;nom;prenom;nomconjoint;datenais;datedeces;age;numannee;dept;commune;notesindiv;notestombe"
			Tab_Commande = Str_Commande.Split(CChar(";"))
			' One row per record; its subitems follow the field order, so field k lands at subitem
			' k+1 because subitem 0 is the row text.
			For Each XmlElt_Tombe In XmlNdl
				Item_En_Cours = New ListViewItem
				For i_Col = 0 To Tab_Commande.Length - 1
					XmlElt_Info = CType(XmlElt_Tombe.SelectSingleNode("info[@libelle='" & Tab_Commande(i_Col) & "']"), XmlElement)
					If XmlElt_Info Is Nothing = True Then
						Str_Val = ""
					Else
						Str_Val = M_Divers.LectureCData(XmlElt_Info)
						XmlElt_Info = Nothing
					End If

					' Each record needs a numeric "inx". Example: inx "4" among 120 records gives
					' "5" padded to three characters, "  5", so numbers align.
					Str_Num = CStr(CDbl(XmlElt_Tombe.GetAttribute("inx")) + 1)
					Item_En_Cours.Text = Str_Num.PadLeft(XmlNdl.Count.ToString.Length)
					' Tag keeps the raw zero-based index, the form SuppTombe takes.
					If i_Col = 0 Then Item_En_Cours.Tag = XmlElt_Tombe.GetAttribute("inx")
					Item_En_Cours.SubItems.Add(Str_Val)
				Next i_Col
				Lv.Items.Add(Item_En_Cours)
				Item_En_Cours = Nothing
			Next XmlElt_Tombe
			XmlNdl = Nothing

			Lv.EndUpdate()
		Catch Exp As Exception
		End Try
	End Sub


	''' <summary>
	''' Ensures the document, root, header and named field exist before writing, creating whichever
	''' is missing.
	''' </summary>
	Public Sub MajElementEntete(ByRef XmlDoc As XmlDocument, ByVal StrNomEntete As String, ByVal Str_Valeur As String)
		Try
			If XmlDoc Is Nothing = True Then IniObvorioX(XmlDoc)
			Dim XmlElt_Entete As XmlElement = CType(XmlDoc.SelectSingleNode("//releve/entete/info[@libelle='" & StrNomEntete & "']"), XmlElement)
			If XmlElt_Entete Is Nothing = True Then
				'RAZ du fichier
				Dim XmlElt As XmlElement
				Dim XmlElt_Root As XmlElement = CType(XmlDoc.SelectSingleNode("//releve"), XmlElement)
				If XmlElt_Root Is Nothing = True Then
					' Rebuilding here replaces the whole document, not just the root.
					IniObvorioX(XmlDoc)
					XmlElt_Root = CType(XmlDoc.SelectSingleNode("//releve"), XmlElement)
				End If

				XmlElt = CType(XmlElt_Root.SelectSingleNode("entete"), XmlElement)
				If XmlElt Is Nothing = True Then
					mInitEntete(XmlElt_Root)
					XmlElt = CType(XmlElt_Root.SelectSingleNode("entete"), XmlElement)
				End If

				XmlElt_Entete = CType(XmlElt.SelectSingleNode("info[@libelle='" & StrNomEntete & "']"), XmlElement)
				If XmlElt_Entete Is Nothing = True Then
					' Allows header fields beyond the seven defaults.
					mCreateElement(XmlElt, "info", StrNomEntete)
					XmlElt_Entete = CType(XmlElt.SelectSingleNode("info[@libelle='" & StrNomEntete & "']"), XmlElement)
				End If
			End If
			' Writes only when the field has a value node to overwrite.
			If XmlElt_Entete.ChildNodes.Count > 0 Then XmlElt_Entete.ChildNodes.Item(0).Value = Str_Valeur

		Catch Exp As Exception
		End Try
	End Sub


	Private Sub mCreateElement(ByRef XmlElt_Parent As XmlElement, ByVal Str_Nom As String, ByVal Str_Libelle As String)

		Try
			Dim XmlDoc As XmlDocument = XmlElt_Parent.OwnerDocument
			Dim XmlElt_Etat As XmlElement = XmlDoc.CreateElement(Str_Nom)
			XmlElt_Etat.SetAttribute("libelle", Str_Libelle)
			' The empty CDATA child gives later writers a node to set through
			' ChildNodes.Item(0).Value.
			XmlElt_Etat.AppendChild(XmlDoc.CreateCDataSection(""))
			XmlElt_Parent.AppendChild(XmlElt_Etat)
			XmlElt_Etat = Nothing
		Catch Exp As Exception
		End Try
	End Sub


	Public Sub SuppTombe(ByRef XmlDoc As XmlDocument, ByVal Int_InxEditTombe As Integer)
		Dim Int_Inx As Integer

		Try
			' Matches the record whose "inx" equals the given index; nothing happens if none does.
			Dim XmlElt_Tombe As XmlElement = CType(XmlDoc.SelectSingleNode("//releve/tombes/tombe[@inx='" & Int_InxEditTombe & "']"), XmlElement)
			If XmlElt_Tombe Is Nothing = False Then
				Dim XmlElt_Tombes As XmlElement = CType(XmlElt_Tombe.ParentNode, XmlElement)
				XmlElt_Tombes.RemoveChild(XmlElt_Tombe)

				XmlElt_Tombe = Nothing
				' Renumbers the remaining children in document order from 0. Example: records
				' 0,1,2,3 with 1 deleted become 0,1,2, and "nb" becomes 3.
				For Each XmlElt_Tombe In XmlElt_Tombes
					XmlElt_Tombe.SetAttribute("inx", CStr(Int_Inx))
					Int_Inx += 1
				Next

				XmlElt_Tombes.SetAttribute("nb", CStr(XmlElt_Tombes.ChildNodes.Count))
				XmlElt_Tombes = Nothing
				XmlElt_Tombe = Nothing
			End If
		Catch Exp As Exception
		End Try
	End Sub

End Module
