' Loads and saves five settings stored as children of a /config root, each value passing through
' M_Divers.LectureCData or EcritureCData. ChargeParam opens the file through
' M_Config.ChargeDocXml, returns the values by reference and swallows every error. SauveParam
' builds a new document through M_Config.InitConfig, saves it over the file and rethrows errors.
' Element names must match in both methods for a saved value to load back.
Option Strict On
Option Explicit On
Option Infer Off


Imports System.Xml

Module M_XmlParam


	''' <summary>
	''' Returns an empty string when the element is Nothing, the child is missing, or anything
	''' fails, including a matched node that is not an element, since the CType then throws.
	''' </summary>
	Private Function mLectureInfo(ByRef XmlElt As XmlElement, ByVal Str_XPath As String) As String
		Dim Str_Valeur As String = ""

		Try
			If XmlElt Is Nothing = False Then
				Dim XmlElt_Info As XmlElement = CType(XmlElt.SelectSingleNode(Str_XPath), XmlElement)
				If XmlElt_Info Is Nothing = False Then
					Str_Valeur = M_Divers.LectureCData(XmlElt_Info)
					XmlElt_Info = Nothing
				End If
			End If
		Catch Exp As Exception
		Finally
			mLectureInfo = Str_Valeur
		End Try
	End Function


	Public Sub ChargeParam(ByVal Str_CheminConfig As String, ByRef Str_RepSauvegarde As String, _
		ByRef Str_RepImage As String, ByRef Lng_HauteurImage As Long, ByRef Str_Auteur As String, ByRef Str_MailAuteur As String)
		Dim Str_Temp As String = ""

		Try
			Dim XmlDoc As XmlDocument = Nothing
			M_Config.ChargeDocXml(XmlDoc, Str_CheminConfig)
			Dim XmlElt_Config As XmlElement = CType(XmlDoc.SelectSingleNode("/config"), XmlElement)
			If XmlElt_Config Is Nothing = False Then

				Str_RepSauvegarde = mLectureInfo(XmlElt_Config, "repsauvegarde")
				Str_RepImage = mLectureInfo(XmlElt_Config, "repimage")
				Str_Temp = mLectureInfo(XmlElt_Config, "hauteurimage")
				' A missing or non-numeric height leaves the caller's value. CLng rounds a
				' fraction, so "12.5" gives 12. A number beyond Long overflows into the catch,
				' which skips auteur and mailauteur.
				If IsNumeric(Str_Temp) = True Then Lng_HauteurImage = CLng(Str_Temp)
				Str_Auteur = mLectureInfo(XmlElt_Config, "auteur")
				Str_MailAuteur = mLectureInfo(XmlElt_Config, "mailauteur")

				XmlElt_Config = Nothing
			End If
		Catch Exp As Exception
		End Try
	End Sub


	''' <summary>
	''' Writes only into a child that already exists and returns True then; it never creates a
	''' missing one.
	''' </summary>
	Private Function mEcritureInfo(ByRef XmlElt As XmlElement, ByVal Str_XPath As String, ByVal Str_Valeur As String) As Boolean
		Dim Bln_Retour As Boolean

		Try
			If XmlElt Is Nothing = False Then
				Dim XmlElt_Info As XmlElement = CType(XmlElt.SelectSingleNode(Str_XPath), XmlElement)
				If XmlElt_Info Is Nothing = False Then
					M_Divers.EcritureCData(XmlElt_Info, Str_Valeur)
					Bln_Retour = True
				End If
				XmlElt_Info = Nothing
			End If
		Catch Exp As Exception
		Finally
			mEcritureInfo = Bln_Retour
		End Try
	End Function


	Public Sub SauveParam(ByVal Str_CheminConfig As String, ByVal Str_RepSauvegarde As String, _
		ByVal Str_RepImage As String, ByVal Lng_HauteurImage As Long, ByVal Str_Auteur As String, ByVal Str_MailAuteur As String)
		
		Try
			' The existing file is not read: the saved document holds only what InitConfig creates
			' plus these values, and it replaces the whole file.
			Dim XmlDoc As New XmlDocument
			M_Config.InitConfig(XmlDoc)

			Dim XmlElt_Config As XmlElement = CType(XmlDoc.SelectSingleNode("/config"), XmlElement)
			' Without a /config root nothing is saved and no error is raised, so the form still
			' closes.
			If XmlElt_Config Is Nothing = False Then

				mEcritureInfo(XmlElt_Config, "repsauvegarde", Str_RepSauvegarde)
				mEcritureInfo(XmlElt_Config, "repimage", Str_RepImage)
				mEcritureInfo(XmlElt_Config, "hauteurimage", Lng_HauteurImage.ToString)
				mEcritureInfo(XmlElt_Config, "auteur", Str_Auteur)
				mEcritureInfo(XmlElt_Config, "mailauteur", Str_MailAuteur)

				XmlDoc.Save(Str_CheminConfig)

				XmlDoc = Nothing
			End If
		Catch Exp As Exception
			Throw Exp
		End Try
	End Sub

End Module
