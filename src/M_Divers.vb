' Supports the form's combo boxes and XML elements that keep their text in a CDATA child.
' RemplitCbx fills a combo from the nodes an XPath query selects, reading each value with
' LectureCData. It stamps each element with a "cbx" attribute holding its item index, which ties a
' list position back to its element. EcritureCData writes the same CDATA child that LectureCData
' reads. Every routine catches its own exceptions and does not pass them on.
Imports System.Xml

Module M_Divers

    Public Sub CompleteCbx(ByRef Cbx As ComboBox)
        Try
            ' Selects the first item FindString finds for the typed text and replaces the text
            ' with that whole item. The added tail is left selected so the next keystroke
            ' overwrites it: with item "Dupont" and text "Dup", the caret stays after 3 characters
            ' and the last 3 are selected.
            If (Cbx.SelectedIndex = -1 OrElse Not (Cbx.SelectedIndex = -1) AndAlso Cbx.Text <> Cbx.Items(Cbx.SelectedIndex)) And Cbx.FindString(Cbx.Text) > -1 And Cbx.Text.Length > 0 Then
                Dim Int_SelectionLength As Integer = Cbx.Text.Length
                Cbx.SelectedIndex = Cbx.FindString(Cbx.Text)
                Cbx.Text = Cbx.SelectedItem.ToString()
                Cbx.SelectionStart = Int_SelectionLength
                Cbx.SelectionLength = (Cbx.Text.Length - Int_SelectionLength)
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Sub RemplitCbx(ByRef XmlDoc As XmlDocument, ByRef Cbx As ComboBox, ByVal Str_XPath As String, ByVal Str_Filtre As String)
        Dim Str_Valeur As String = ""
        Try
            Cbx.Items.Clear()
            Cbx.Text = ""

            ' A non-empty filter becomes an XPath predicate appended to the path, so path "a/b"
            ' with filter "@x='1'" selects a/b[@x='1'].
            If (Str_Filtre.Length > 0) Then
                Str_XPath &= "[" & Str_Filtre & "]"
            End If
            Dim XmlNL As XmlNodeList = XmlDoc.SelectNodes(Str_XPath)
            For Each XmlElt As XmlElement In XmlNL
                Str_Valeur = LectureCData(XmlElt)
                Cbx.Items.Add(Str_Valeur)
                ' Elements this query does not select keep any "cbx" index from an earlier fill.
                XmlElt.SetAttribute("cbx", Cbx.Items.Count - 1)
            Next Xmlelt
            XmlNL = Nothing
            Cbx.Refresh()
        Catch ex As Exception

        End Try
    End Sub
    Public Sub EcritureCData(ByRef XmlElt As XmlElement, ByVal Str_Valeur As String)
        Dim bol_trouve As Boolean
        Dim int_compteur As Integer
        Try
            ' Only the first CDATA child is replaced, and other children are left alone. If there
            ' is none, a new CDATA section is appended.
            While int_compteur < XmlElt.ChildNodes.Count And Not (bol_trouve)
                Dim xmlNode As XmlNode = XmlElt.ChildNodes.Item(int_compteur)
                If xmlNode.NodeType = XmlNodeType.CDATA Then
                    bol_trouve = True
                    xmlNode.Value = Str_Valeur
                Else
                    int_compteur = int_compteur + 1
                End If
                xmlNode = Nothing
            End While
            If Not (bol_trouve) Then
                XmlElt.AppendChild(XmlElt.OwnerDocument.CreateCDataSection(Str_Valeur))
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Function LectureCData(ByRef XmlElt As XmlElement) As String
        Dim bol_trouve As Boolean
        Dim int_compteur As Integer
        Dim Str_Valeur As String = ""
        Try
            ' Only the first CDATA child is read, so text outside CDATA is ignored. No CDATA
            ' child, or an error, gives "".
            While int_compteur < XmlElt.ChildNodes.Count And Not (bol_trouve)
                Dim xmlNode As XmlNode = XmlElt.ChildNodes.Item(int_compteur)
                If xmlNode.NodeType = XmlNodeType.CDATA Then
                    bol_trouve = True
                    Str_Valeur = xmlNode.InnerText
                Else
                    int_compteur = int_compteur + 1
                End If
                xmlNode = Nothing
            End While
        Catch ex As Exception

        Finally
            LectureCData = Str_Valeur
        End Try
    End Function
    Public Function LectureCData(ByRef XmlElt As XmlNode) As String
        Dim bol_trouve As Boolean
        Dim int_compteur As Integer
        Dim Str_Valeur As String = ""
        Try
            While int_compteur < XmlElt.ChildNodes.Count And Not (bol_trouve)
                Dim xmlNode As XmlNode = XmlElt.ChildNodes.Item(int_compteur)
                If xmlNode.NodeType = XmlNodeType.CDATA Then
                    bol_trouve = True
                    Str_Valeur = xmlNode.InnerText
                Else
                    int_compteur = int_compteur + 1
                End If
                xmlNode = Nothing
            End While
        Catch ex As Exception

        Finally
            LectureCData = Str_Valeur
        End Try
    End Function

    Public Function String2Maj(ByVal Str_Valeur As String, ByVal Str_Sep As String) As String
        Dim Str_MotMaj As String = ""
        Try
            Dim Str_Tab() As String = Str_Valeur.Split(Str_Sep)
            For iIndice As Integer = 0 To Str_Tab.Length - 1
                ' "jean pierre" with " " gives "Jean Pierre". An empty piece, as from two
                ' separators in a row, makes the indexing throw, and the value is returned
                ' unchanged.
                Str_MotMaj = Char.ToUpper(Str_Tab(iIndice)(0)) & Str_Tab(iIndice).Substring(1, Str_Tab(iIndice).Length - 1)
                If Not (Str_MotMaj = Str_Tab(iIndice)) Then
                    Str_Tab(iIndice) = Str_MotMaj
                End If
            Next iIndice
            Str_Valeur = String.Join(Str_Sep, Str_Tab)
        Catch ex As Exception

        Finally
            String2Maj = Str_Valeur
        End Try
    End Function

    Public Function ChercheInxCbx(ByVal sender As Object) As Integer
        Dim Int_ind As Integer = -1
        Dim Str_Ref As String = ""
        Dim Str_Cbx As String = ""
        Try
            Dim int_Inx As Integer
            Str_Ref = sender.Text
            ' sender is late-bound and must offer Text, FindString and Items. The index is kept
            ' only when the first prefix match equals the text: with items "Martin" and "Martine",
            ' "Martin" gives 0 and "Mart" gives -1.
            int_Inx = sender.FindString(Str_Ref)
            If (int_Inx <> -1) Then
                Str_Cbx = sender.Items.Item(int_Inx)
                If Str_Cbx = Str_Ref Then Int_ind = int_Inx
            End If
        Catch ex As Exception

        Finally
            ChercheInxCbx = Int_ind
        End Try
    End Function

End Module
