Imports System.Xml
Imports System.IO
Module M_Convert

    ''' <summary>
    ''' Reads a semicolon-separated list in the system ANSI code page into a new survey document.
    ''' XmlDoc is Nothing when the file does not exist. Returns False when a line cannot be read.
    ''' </summary>
    Public Function ConvertFileCgw2Cgwx(ByVal Str_Fichier As String, ByRef XmlDoc As XmlDocument) As Boolean
        Dim Int_Index1 As Integer
        Dim Int_NbChampCgw As Integer
        Dim Int_TailleTabInfo As Integer
        Dim Int_NbReleve As Integer
        Dim ColTmp() As String
        Dim ColInfo() As String
        Dim ColTabInfo() As String
        Dim XmlElt_Tombes As XmlElement
        Dim XmlElt_Tombe As XmlElement
        Dim SRRd As StreamReader
        Dim Str_Ligne As String
        Dim BooStop As Boolean
        Dim BooPremLigne As Boolean
        BooPremLigne = True
        BooStop = True
        Try
            XmlDoc = Nothing
            If Dir(Str_Fichier, FileAttribute.Archive).Length > 0 Then
                M_XmlDocObvorio.IniObvorioX(XmlDoc)
                XmlElt_Tombes = XmlDoc.SelectSingleNode("//releve/tombes")
                If Not XmlElt_Tombes Is Nothing Then

                    ColTabInfo = "dept;commune;insee;cp;cimetiere".Split(";")
                    ColInfo = "numtombe;famille;nom;prenom;nomconjoint;datenais;datedeces;age;numannee;dept;commune;notesindiv;notestombe".Split(";")
                    SRRd = New StreamReader(Str_Fichier, System.Text.Encoding.Default)
                    ' The first line is always consumed. It is stored as author and mail only when
                    ' it splits into exactly two fields. An empty file throws at the Split, and the
                    ' conversion then fails.
                    Str_Ligne = SRRd.ReadLine 'Lecture de la premiere ligne (auteur ou tombe)
                    ColTmp = Str_Ligne.Split(";")
                    Int_NbChampCgw = ColTmp.Length
                    If Int_NbChampCgw = 2 Then
                        M_XmlDocObvorio.MajElementEntete(XmlDoc, "auteur", ColTmp(0))
                        M_XmlDocObvorio.MajElementEntete(XmlDoc, "mail", ColTmp(1))
                    End If
                    Str_Ligne = SRRd.ReadLine
                    If Not Str_Ligne Is Nothing Then
                        Do
                            ColTmp = Str_Ligne.Split(";")
                            Int_NbChampCgw = ColTmp.Length
                            ' The five header fields come from the first grave line only. Their
                            ' columns in later lines are skipped.
                            If BooPremLigne = True Then
                                ColTabInfo = "dept;commune;insee;cp;cimetiere".Split(";")
                                Int_TailleTabInfo = ColTabInfo.Length
                                For Int_Index1 = 0 To Int_TailleTabInfo - 1
                                    M_XmlDocObvorio.MajElementEntete(XmlDoc, ColTabInfo(Int_Index1), ColTmp(Int_Index1))
                                Next
                                BooPremLigne = False
                            End If

                            XmlElt_Tombe = M_XmlDocObvorio.InitTombe(XmlDoc)

                            ' Columns from index 5 map to ColInfo(index - 5), so in an 18-field
                            ' line column 5 is numtombe and column 17 is notestombe. More than 18
                            ' fields throws and the conversion fails. Fewer fields leave the last
                            ' infos unset.
                            For Int_Index1 = Int_TailleTabInfo To Int_NbChampCgw - 1
                                M_XmlDocObvorio.MajInfoTombe(XmlElt_Tombe, ColInfo(Int_Index1 - Int_TailleTabInfo), ColTmp(Int_Index1))
                            Next

                            ' inx numbers graves from 0 in file order, and nb ends equal to the
                            ' grave count.
                            XmlElt_Tombe.SetAttribute("inx", Int_NbReleve)
                            XmlElt_Tombes.AppendChild(XmlElt_Tombe)
                            XmlElt_Tombe = Nothing
                            Int_NbReleve = Int_NbReleve + 1

                            Str_Ligne = SRRd.ReadLine
                        Loop While (Str_Ligne Is Nothing) = False And BooStop
                    End If
                    XmlElt_Tombes.SetAttribute("nb", Int_NbReleve)
                    SRRd.Close()
                    XmlElt_Tombes = Nothing
                End If
            End If
        Catch ex As Exception
            BooStop = False
        Finally
            If Not SRRd Is Nothing Then SRRd.Close()
            ConvertFileCgw2Cgwx = BooStop
        End Try
    End Function

    ''' <summary>
    ''' Overwrites Str_Fichier, and throws when the writing fails. Each grave line repeats the five
    ''' header fields and then the 13 grave fields. This gives the 18-column layout that
    ''' ConvertFileCgw2Cgwx reads back, so both field lists must keep the same order.
    ''' </summary>
    Public Sub ConvertCgwx2FileCgw(ByVal Str_Fichier As String, ByRef XmlDoc As XmlDocument, ByVal Str_VersionCata As String)
        Dim Int_Index As Integer
        Dim Int_NbChamp As Integer
        Dim SRWrt As StreamWriter
        Dim Str_LgTombe As String = ""
        Dim Str_Tmp As String = ""
        Dim Str_InfoEntete As String = ""
        Dim Str_Auteur As String = ""
        Dim Str_MailAuteur As String = ""
        Dim ColTab() As String
        Dim XmlElt_Entete As XmlElement
        Dim XmlElt_Tombe As XmlElement
        Dim XmlNdLst_ListeTombe As XmlNodeList
        Try
            SRWrt = New StreamWriter(Str_Fichier, False, System.Text.Encoding.Default)

            XmlElt_Entete = XmlDoc.SelectSingleNode("//releve/entete")
            M_XmlDocObvorio.LectureInfo(XmlElt_Entete, "auteur", Str_Auteur)
            M_XmlDocObvorio.LectureInfo(XmlElt_Entete, "mail", Str_MailAuteur)

            SRWrt.WriteLine(Str_Auteur & ";" & Str_MailAuteur)

            ColTab = "dept;commune;insee;cp;cimetiere".Split(";")
            Int_NbChamp = ColTab.Length
            If XmlElt_Entete Is Nothing Then
                For Int_Index = 1 To Int_NbChamp - 1
                    If Int_Index > 0 Then
                        Str_InfoEntete = Str_InfoEntete & ";"
                    End If
                Next Int_Index
            Else
                For Int_Index = 0 To Int_NbChamp - 1
                    M_XmlDocObvorio.LectureInfo(XmlElt_Entete, ColTab(Int_Index), Str_Tmp)
                    If Int_Index = 0 Then
                        Str_InfoEntete = Str_Tmp
                    Else
                        Str_InfoEntete = Str_InfoEntete & ";" & Str_Tmp
                    End If
                Next Int_Index
            End If

            XmlNdLst_ListeTombe = XmlDoc.SelectNodes("//releve/tombes/tombe")

            ColTab = "numtombe;famille;nom;prenom;nomconjoint;datenais;datedeces;age;numannee;dept;commune;notesindiv;notestombe".Split(";")
            Int_NbChamp = ColTab.Length

            For Each XmlElt_Tombe In XmlNdLst_ListeTombe
                Str_LgTombe = ""

                For Int_Index = 0 To Int_NbChamp - 1
                    If Int_Index > 0 Then
                        Str_LgTombe = Str_LgTombe & ";"
                    End If
                    M_XmlDocObvorio.LectureInfo(XmlElt_Tombe, ColTab(Int_Index), Str_Tmp)
                    Str_LgTombe = Str_LgTombe & Str_Tmp
                Next Int_Index

                SRWrt.WriteLine(Str_InfoEntete & ";" & Str_LgTombe)
            Next
        Catch ex As Exception
            ' Rethrown so the caller sees a failed save.
            Throw
        Finally
            If Not SRWrt Is Nothing Then SRWrt.Close()
        End Try
    End Sub
End Module
