Imports System.Data
Imports System.Xml
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient

Public Class FormRapport

    Private m_XmlDocMwg As XmlDocument
    Public Property DocMwgXml() As XmlDocument
        Get
            Return m_XmlDocMwg
        End Get
        Set(ByVal value As XmlDocument)
            Try
                m_XmlDocMwg = value
                ' A failed read is rethrown by mConnectXml2Ds, so the field is then cleared.
                mConnectXml2Ds(m_XmlDocMwg)
            Catch ex As Exception
                m_XmlDocMwg = Nothing
            End Try
        End Set
    End Property
    Private Sub FormRapport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The report is refreshed only here, so the document must be set before the form loads.
        Me.ReportViewer1.RefreshReport()
    End Sub
    Private Sub mConnectXml2Ds(ByRef XmlDoc As XmlDocument)
        Dim Str_Valeur As String = ""
        Try

            ' The report's table takes one row per grave and one column per grave field. Rows are
            ' added to those already in Ds_Individus, so setting the document twice adds both sets.
            Dim Dt_Tombes As DataTable = Ds_Individus.Tables("tombe")
            If Dt_Tombes Is Nothing Then
                Dt_Tombes = Ds_Individus.Tables.Add("tombe")
                For Each Str_Champ As String In M_DeclareConst.Cst_TombeCgw.Split(";"c)
                    Dt_Tombes.Columns.Add(Str_Champ)
                Next
            End If
            For Each XmlElt_Tombe As XmlElement In XmlDoc.SelectNodes("//releve/tombes/tombe")
                Dim Row As DataRow = Dt_Tombes.NewRow()
                For Each Col As DataColumn In Dt_Tombes.Columns
                    M_XmlDocObvorio.LectureInfo(XmlElt_Tombe, Col.ColumnName, Str_Valeur)
                    Row(Col) = Str_Valeur
                Next
                Dt_Tombes.Rows.Add(Row)
            Next
            FormReleveBindingSource.DataMember = "tombe"
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub mt()
        Dim DStudentClasses As New DataSet()
        DStudentClasses.ReadXmlSchema("StudentClasses.xsd")

        ' Create a XmlDataDocument from the same schema so that the XML
        ' from the XmlDocument we load later will ValidateOnLoad.
        Dim XStudentClasses As New XmlDataDocument(DStudentClasses)
        XStudentClasses.Load("Students.xml")

        Console.WriteLine("Students in DataSet:")
        Dim StudentRow As DataRow
        For Each StudentRow In DStudentClasses.Tables("Student").Rows
            Console.WriteLine("{0}:{1}", StudentRow("Name"), StudentRow("GPA"))
            ' The combination is NOT database information, but is purely
            ' handled in the XmlDataDocument.
            Dim StudentElement As XmlNode = XStudentClasses.GetElementFromRow(StudentRow)
            ' A student without a LockerCombination element makes SelectSingleNode return Nothing,
            ' and InnerText then throws.
            Console.WriteLine("   Locker Combination (from XML, " + _
               "not DataSet): {0}", _
               StudentElement.SelectSingleNode("LockerCombination").InnerText)
            Dim ClassRow As DataRow
            For Each ClassRow In StudentRow.GetChildRows("StudentClasses")
                Console.WriteLine("   {0}", ClassRow("Title"))
            Next ClassRow
        Next StudentRow

    End Sub
End Class
