''' <summary>
''' Sorts the rows of a ListView by the text of one column, in ascending order.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer

    Private m_IntColonne As Integer

    Public Sub New(ByVal Int_Colonne As Integer)
        m_IntColonne = Int_Colonne
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Return String.Compare(CType(x, ListViewItem).SubItems(m_IntColonne).Text, CType(y, ListViewItem).SubItems(m_IntColonne).Text)
    End Function
End Class
