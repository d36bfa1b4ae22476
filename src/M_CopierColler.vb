''' <summary>
''' Replaces a text control's selection with clipboard text in upper case when Shift+Insert or
''' Ctrl+V is pressed. CtrlColler keeps only the first line of that text and returns True when it
''' pasted, False otherwise or after any error.
''' </summary>
Module M_CopierColler
    Public Function CtrlColler(ByVal sender As Object, ByVal e As KeyEventArgs) As Object
        Dim Bol_Colle As Boolean
        Dim IData_Presse As IDataObject
        Dim Str_Texte As String
        Dim Bol_Debut As Boolean
        Dim Int_Index As Integer

        Try
            ' AndAlso binds tighter than OrElse, so this reads as Shift with Insert, or Control
            ' with V.
            If e.Shift AndAlso e.KeyCode = Keys.Insert OrElse e.Control AndAlso e.KeyCode = Keys.V Then
                IData_Presse = Clipboard.GetDataObject()
                If Not IData_Presse Is Nothing AndAlso IData_Presse.GetDataPresent(String.Empty.GetType()) Then
                    Str_Texte = IData_Presse.GetData(String.Empty.GetType()).ToString()
                    Bol_Debut = False
                    ' The text is cut at the first control character after a visible one: "ab" CR
                    ' LF "cd" gives "ab", while control characters before the first visible one
                    ' are kept.
                    For Int_Index = 0 To Str_Texte.Length - 1
                        If Char.IsControl(Str_Texte, Int_Index) Then
                            If Bol_Debut Then
                                Str_Texte = Str_Texte.Substring(0, Int_Index)
                                Exit For
                            End If
                        End If
                        If Not Char.IsControl(Str_Texte, Int_Index) AndAlso Not Bol_Debut Then
                            Bol_Debut = True
                        End If
                    Next
                    ' sender is late-bound and must expose Text, SelectionStart and
                    ' SelectionLength.
                    sender.Text = sender.Text.Substring(0, sender.SelectionStart) + Str_Texte.ToUpper() + sender.Text.Substring(sender.SelectionStart + sender.SelectionLength)
                    Bol_Colle = True
                End If
            End If
        Catch ex As Exception
        Finally
            CtrlColler = Bol_Colle
        End Try
    End Function
End Module
