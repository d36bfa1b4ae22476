' Loads the XML configuration, creating it with default settings when the file is missing.
' ChargeDocXml either loads the file into a new document or calls InitConfig to build the config
' root and saves that at the same path. Both methods swallow errors, so callers get no sign of a
' failed load or save.
Imports System.Xml
Module M_Config
    Public Sub ChargeDocXml(ByRef XmlDoc As XmlDocument, ByVal Str_Chemin As String)

        Try
            ' Dir returns an empty string when no file matches the path, which is the case that
            ' creates the defaults.
            If Dir(Str_Chemin, FileAttribute.Archive) = "" Then
                InitConfig(XmlDoc)
                XmlDoc.Save(Str_Chemin)
            Else
                ' A load that fails after this line leaves XmlDoc as a new, empty document.
                XmlDoc = New XmlDocument()
                XmlDoc.Load(Str_Chemin)
            End If

        Catch ex As Exception
        End Try
    End Sub

    Public Sub InitConfig(ByRef XmlDoc As XmlDocument)
        Dim Str_Valeur As String = ""

        Try
            ' Each of the six settings gets a CDATA value; only pays starts non-empty.
            XmlDoc = New XmlDocument()
            XmlDoc.AppendChild(XmlDoc.CreateProcessingInstruction("xml", "version=""1.0"" encoding=""UTF-8"""))

            Dim XmlElt_Config As XmlElement = XmlDoc.CreateElement("config")

            Dim XmlElt_Element As XmlElement = XmlDoc.CreateElement("repsauvegarde")
            Str_Valeur = ""
            EcritureCData(XmlElt_Element, Str_Valeur)
            XmlElt_Config.AppendChild(XmlElt_Element)
            XmlElt_Element = Nothing

            XmlElt_Element = XmlDoc.CreateElement("repimage")
            Str_Valeur = ""
            EcritureCData(XmlElt_Element, Str_Valeur)
            XmlElt_Config.AppendChild(XmlElt_Element)
            XmlElt_Element = Nothing

            XmlElt_Element = XmlDoc.CreateElement("hauteurimage")
            Str_Valeur = ""
            EcritureCData(XmlElt_Element, Str_Valeur)
            XmlElt_Config.AppendChild(XmlElt_Element)
            XmlElt_Element = Nothing

            XmlElt_Element = XmlDoc.CreateElement("pays")
            Str_Valeur = "FRANCE"
            EcritureCData(XmlElt_Element, Str_Valeur)
            XmlElt_Config.AppendChild(XmlElt_Element)
            XmlElt_Element = Nothing

            XmlElt_Element = XmlDoc.CreateElement("auteur")
            Str_Valeur = ""
            EcritureCData(XmlElt_Element, Str_Valeur)
            XmlElt_Config.AppendChild(XmlElt_Element)
            XmlElt_Element = Nothing

            XmlElt_Element = XmlDoc.CreateElement("mailauteur")
            Str_Valeur = ""
            EcritureCData(XmlElt_Element, Str_Valeur)
            XmlElt_Config.AppendChild(XmlElt_Element)
            XmlElt_Element = Nothing

            XmlDoc.AppendChild(XmlElt_Config)
            XmlElt_Config = Nothing
        Catch ex As Exception
        End Try
    End Sub
End Module
