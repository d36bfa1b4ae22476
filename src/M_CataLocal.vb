' Builds a catalogue of distinct values from a survey document and adds single values to it.
' IniLocalX makes a fresh catalocal document and has mCreateElement fill one list each for the
' nom, famille, prenom and lddeces infos of the graves. mCreateElement appends each non-empty
' value not yet present as a CDATA child, found with an XPath test. AjtElement adds one value by
' scanning the list instead. In both, an entry's inx is the parent's child count before it was
' added, and the parent's nb is its child count.
Imports System.Xml
Module M_CataLocal
    Public Sub IniLocalX(ByRef XmlDoc_Local As XmlDocument, ByRef XmlDoc_Mwg As XmlDocument)
        Dim Str_Cheminsource As String = ""
        Try
            Dim XmlElt_Racine As XmlElement = Nothing
            ' XmlDoc_Local is always replaced; the root is only attached after the four lists are
            ' filled, so a failure before that leaves a document holding just the declaration.
            XmlDoc_Local = New XmlDocument()
            XmlDoc_Local.AppendChild(XmlDoc_Local.CreateProcessingInstruction("xml", "version=""1.0"" encoding=""UTF-8"""))
            XmlElt_Racine = XmlDoc_Local.CreateElement("catalocal")
            XmlElt_Racine.SetAttribute("version", "1")

            ' These paths select info elements under every grave in XmlDoc_Mwg, whichever grave
            ' they belong to.
            Str_Cheminsource = "//releve/tombes/tombe/info[@libelle='nom']"
            mCreateElement(XmlElt_Racine, "noms/nom", "noms", "nom", XmlDoc_Mwg, Str_Cheminsource)
            Str_Cheminsource = "//releve/tombes/tombe/info[@libelle='famille']"
            mCreateElement(XmlElt_Racine, "familles/famille", "familles", "famille", XmlDoc_Mwg, Str_Cheminsource)
            Str_Cheminsource = "//releve/tombes/tombe/info[@libelle='prenom']"
            mCreateElement(XmlElt_Racine, "prenoms/prenom", "prenoms", "prenom", XmlDoc_Mwg, Str_Cheminsource)
            Str_Cheminsource = "//releve/tombes/tombe/info[@libelle='lddeces']"
            mCreateElement(XmlElt_Racine, "lds/ld", "lds", "ld", XmlDoc_Mwg, Str_Cheminsource)

            XmlDoc_Local.AppendChild(XmlElt_Racine)
            XmlElt_Racine = Nothing
        Catch ex As Exception
        End Try
    End Sub
    Private Sub mCreateElement(ByRef XmlElt_Compare As XmlElement, ByVal Str_FiltreCompare As String, ByVal Str_NomParent As String, ByVal Str_NomElement As String, ByRef XmlDoc_Source As XmlDocument, ByVal Str_FiltreSource As String)
        Dim Str_Valeur As String = ""
        Dim Str_Filtre As String = ""
        Dim XmlDoc_Compare As XmlDocument
        Dim XmlElt_Parent As XmlElement
        Dim XmlElt_Element As XmlElement
        Dim XmlElt_NoeudCible As XmlElement
        Dim XmlNdList_Source As XmlNodeList
        Dim XmlNdLt_Compare As XmlNodeList

        Try
            ' A missing XmlDoc_Source throws at the SelectNodes below and is swallowed, leaving
            ' the parent created but without nb.
            If XmlElt_Compare Is Nothing Then Exit Sub
            XmlDoc_Compare = XmlElt_Compare.OwnerDocument
            XmlElt_Parent = XmlElt_Compare.SelectSingleNode(Str_NomParent)
            If XmlElt_Parent Is Nothing Then
                XmlElt_Parent = XmlDoc_Compare.CreateElement(Str_NomParent)
                XmlElt_Compare.AppendChild(XmlElt_Parent)
            End If
            XmlNdList_Source = XmlDoc_Source.SelectNodes(Str_FiltreSource)
            For Each XmlElt_NoeudCible In XmlNdList_Source
                Str_Valeur = LectureCData(XmlElt_NoeudCible)
                If Str_Valeur.Length > 0 Then
                    ' Matching is exact, case-sensitive text. The value is cut at its double quotes
                    ' into double-quoted XPath literals joined by concat, each quote given as '"'.
                    Str_Filtre = Str_FiltreCompare & "[.=concat(" & Chr(34) & Str_Valeur.Replace(Chr(34), Chr(34) & ",'" & Chr(34) & "'," & Chr(34)) & Chr(34) & ",'')]"
                    ' For Le "Grand" the filter ends [.=concat("Le ",'"',"Grand",'"',"",'')]; the
                    ' trailing '' keeps concat at two or more arguments when the value has no
                    ' quote, as XPath concat requires.
                    XmlNdLt_Compare = XmlElt_Compare.SelectNodes(Str_Filtre)
                    If XmlNdLt_Compare.Count = 0 Then
                        XmlElt_Element = XmlDoc_Compare.CreateElement(Str_NomElement)
                        ' Counting before the append numbers entries 0, 1, 2 and so on.
                        XmlElt_Element.SetAttribute("inx", XmlElt_Parent.ChildNodes.Count)
                        XmlElt_Element.AppendChild(XmlDoc_Compare.CreateCDataSection(Str_Valeur))
                        XmlElt_Parent.AppendChild(XmlElt_Element)
                        XmlElt_Parent.SetAttribute("nb", XmlElt_Parent.ChildNodes.Count)
                        XmlElt_Element = Nothing
                    End If
                End If
            Next
            ' Setting nb here also covers a parent that already existed and gained nothing, or a
            ' source with no matches.
            XmlElt_Parent.SetAttribute("nb", XmlElt_Parent.ChildNodes.Count)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the value was added; a value already present, or a Nothing
    ''' XmlElt_Compare that throws and is swallowed, gives False. Unlike mCreateElement, an empty
    ''' value is stored too.
    ''' </summary>
    Public Function AjtElement(ByRef XmlElt_Compare As XmlElement, ByVal Str_NomParent As String, ByVal Str_NomElement As String, ByVal Str_Valeur As String) As Boolean
        Dim XmlDoc_Compare As XmlDocument
        Dim XmlElt_Parent As XmlElement
        Dim XmlElt_Element As XmlElement
        Dim XmlNdLt_Compare As XmlNodeList
        Dim Int_Nb As Integer
        Dim BooTrouve As Boolean
        Dim Str_Valeur_Compare As String = ""

        Dim Bol_Compare As Boolean

        Try
            XmlDoc_Compare = XmlElt_Compare.OwnerDocument
            XmlElt_Parent = XmlElt_Compare.SelectSingleNode(Str_NomParent)
            If XmlElt_Parent Is Nothing Then
                XmlElt_Parent = XmlDoc_Compare.CreateElement(Str_NomParent)
                XmlElt_Compare.AppendChild(XmlElt_Parent)
            End If
            XmlNdLt_Compare = XmlElt_Parent.SelectNodes(Str_NomElement)
            ' The scan stops at the first entry whose CDATA text equals Str_Valeur, so only direct
            ' children named Str_NomElement are checked.
            Do While Int_Nb < XmlNdLt_Compare.Count And BooTrouve = False
                Str_Valeur_Compare = LectureCData(XmlNdLt_Compare.Item(Int_Nb))
                If Str_Valeur = Str_Valeur_Compare Then
                    BooTrouve = True
                Else
                    Int_Nb = Int_Nb + 1
                End If
            Loop
            If BooTrouve = False Then
                XmlElt_Element = XmlDoc_Compare.CreateElement(Str_NomElement)
                XmlElt_Element.SetAttribute("inx", XmlElt_Parent.ChildNodes.Count)
                XmlElt_Element.AppendChild(XmlDoc_Compare.CreateCDataSection(Str_Valeur))
                XmlElt_Parent.AppendChild(XmlElt_Element)
                XmlElt_Element = Nothing
                XmlElt_Parent.SetAttribute("nb", XmlElt_Parent.ChildNodes.Count)
                Bol_Compare = True
            End If
            XmlNdLt_Compare = Nothing
        Catch ex As Exception
        Finally
            AjtElement = Bol_Compare
        End Try
    End Function
End Module
