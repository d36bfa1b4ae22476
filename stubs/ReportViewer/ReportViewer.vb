' Stand-in for the report viewer (Microsoft.Reporting.WinForms), which no registry here serves.
' It keeps only the members FormRapport calls: RefreshReport shows the rows of the data sources
' it is given in a grid, one grid per data source, instead of rendering the report definition.
Namespace Microsoft.Reporting.WinForms

    Public Class ReportDataSource
        Public Property Name As String = ""
        Public Property Value As Object
    End Class

    Public Class LocalReport
        Public ReadOnly Property DataSources As New Collection(Of ReportDataSource)
        Public Property ReportEmbeddedResource As String = ""
    End Class

    Public Class ReportViewer
        Inherits UserControl

        Public ReadOnly Property LocalReport As New LocalReport

        Public Sub RefreshReport()
            Controls.Clear()
            For Each Source As ReportDataSource In LocalReport.DataSources
                Dim Grille As New DataGridView
                Grille.Name = Source.Name
                Grille.Dock = DockStyle.Fill
                Grille.ReadOnly = True
                Grille.AllowUserToAddRows = False
                Grille.DataSource = Source.Value
                Controls.Add(Grille)
            Next
        End Sub
    End Class

End Namespace
