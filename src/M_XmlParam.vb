Option Explicit On
Option Strict On

Imports System.Xml

''' <summary>
''' Reads and writes the settings file: a AlbeMex root holding Sauvegarde, Image, Auteur and Mail
''' elements.
''' </summary>
Module M_XmlParam
#If DEBUG Then
    ''' <summary>
    ''' Debug builds use Config.xml; other builds use a file named config with no extension.
    ''' </summary>
    Private Const Cst_NomFichierConfig As String = "Config.xml"
#Else
    Private Const Cst_NomFichierConfig As String = "config"
#End If
    Private Const Cst_RacineXml As String = "AlbeMex"
    ''' <summary>
    ''' Put directly in front of the file name, so a non-empty value must end with a path separator.
    ''' While empty, the name is resolved against the current directory.
    ''' </summary>
    Private m_StrCheminConfig As String = "" ' on lit toujours dans le même repertoire que la dll

#Region "Chargement Paramétres"
    Public Sub ChargeParam(ByVal StrCheminConfig As String, _
                           ByRef StrRepSauveg As String, _
                           ByRef StrRepImage As String, _
                           ByRef LngHauteur As Long, _
                           ByRef StrAuteur As String, _
                           ByRef StrMail As String)

        Dim StrCheminComplet As String
        Dim XmlDerivation As XmlDocument
        Dim Node_AlbeMex As XmlNode
        Dim Node_Created As String = ""

        Try
            StrCheminComplet = m_StrCheminConfig & Cst_NomFichierConfig
            Console.WriteLine(StrCheminComplet)

            XmlDerivation = New XmlDocument
            ' With no resolver, DTDs and external entities named in the file are not fetched.
            XmlDerivation.XmlResolver = Nothing
            ' A missing or malformed file throws here and is swallowed below, leaving the caller's
            ' values untouched.
            XmlDerivation.Load(StrCheminComplet)

            ' Charge noeud AlbeMex
            Node_AlbeMex = XmlDerivation.SelectSingleNode("/" & Cst_RacineXml)

            ChargeConfig(Node_AlbeMex, StrRepSauveg, StrRepImage, StrAuteur, StrMail)

            If Not Node_AlbeMex Is Nothing Then Node_AlbeMex = Nothing
            If Not XmlDerivation Is Nothing Then XmlDerivation = Nothing
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' All four outputs are cleared first, so an element absent from the file comes back as an
    ''' empty string.
    ''' </summary>
    Private Sub ChargeConfig(ByVal Node As XmlNode, ByRef StrRepSauveg As String, ByRef StrRepImage As String, ByRef StrAuteur As String, ByRef StrMail As String)
        Dim i As Integer
        Dim ChildNode As XmlNode

        StrRepSauveg = ""
        StrRepImage = ""
        StrAuteur = ""
        StrMail = ""

        If Node.HasChildNodes Then
            With Node.ChildNodes
                For i = 0 To .Count - 1
                    ChildNode = CType(.Item(i), XmlNode)
                    ' Names are matched case-sensitively. Unknown elements are ignored, and a
                    ' repeated element keeps its last value.
                    Select Case ChildNode.Name
                        Case "Sauvegarde"
                            StrRepSauveg = ChildNode.InnerText
                        Case "Image"
                            StrRepImage = ChildNode.InnerText
                        Case "Auteur"
                            StrAuteur = ChildNode.InnerText
                        Case "Mail"
                            StrMail = ChildNode.InnerText
                    End Select
                Next i
            End With
        End If
    End Sub
#End Region

#Region "Sauvegarde Paramétres"
    Public Sub SauveParam(ByVal StrCheminConfig As String, _
                          ByVal StrRepSauveg As String, _
                          ByVal StrRepImage As String, _
                          ByVal LngHauteur As Long, _
                          ByVal StrAuteur As String, _
                          ByVal StrMail As String)
        Dim StrCheminComplet As String
        Dim Writer As XmlTextWriter

        Try
            StrCheminComplet = m_StrCheminConfig & Cst_NomFichierConfig
            Console.WriteLine(StrCheminComplet)

            ' Creates or overwrites the file, encoded as UTF-8.
            Writer = New XmlTextWriter(StrCheminComplet, System.Text.Encoding.UTF8)
            With Writer
                .WriteStartDocument()
                .WriteStartElement(Cst_RacineXml)

                ' These element names must stay identical to the ones matched in ChargeConfig.
                .WriteStartElement("Sauvegarde")
                .WriteString(StrRepSauveg)
                .WriteEndElement()

                .WriteStartElement("Image")
                .WriteString(StrRepImage)
                .WriteEndElement()

                .WriteStartElement("Auteur")
                .WriteString(StrAuteur)
                .WriteEndElement()

                .WriteStartElement("Mail")
                .WriteString(StrMail)
                .WriteEndElement()

                .WriteEndElement()
                .WriteEndDocument()
                .Flush()
                .Close()
            End With
        Catch ex As Exception
            ' Rethrown so the caller sees a failed save.
            Throw ex
        End Try
    End Sub
#End Region
End Module
