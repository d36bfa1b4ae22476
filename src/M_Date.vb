''' <summary>
''' Checks and compares partial or uncertain dates written as a year, a month/year, a day/month/year
''' or a day range such as 3-15/04/1990, with an optional leading "?" or "ca". CoherenceDate
''' validates one value, returns a status code and rewrites the value in padded form. Date1InfDate2
''' widens two such values and compares them: the first to its earliest day, the second to its
''' latest. Both strip the prefix first. Both read the strings through CDate and IsDate, which
''' follow the current culture, so the day-first results traced here hold only where that culture
''' puts the day first.
''' </summary>
Module M_Date
    ''' <summary>
    ''' Returns True only when the earliest day of Str_Date1 is on or before the latest day of
    ''' Str_Date2: "1990" against "05/1990" compares 01/01/1990 with 31/05/1990 and gives True. On
    ''' any conversion failure the result stays False and Str_Erreur receives the message; otherwise
    ''' Str_Erreur is not touched.
    ''' </summary>
    Public Function Date1InfDate2(ByVal Str_Date1 As String, ByVal Str_Date2 As String, ByRef Str_Erreur As String) As Boolean
        Try
            Dim Str_Date1Tab() As String
            Dim Str_Date2Tab() As String
            Dim Str_OneTab() As String

            ' An uncertain date keeps the "?" or "ca" that CoherenceDate accepts; CDate cannot
            ' read it, so the dates are compared without it.
            Str_Date1 = mSansIncertitude(Str_Date1)
            Str_Date2 = mSansIncertitude(Str_Date2)

            ' vérification de date1
            Str_Date1Tab = Str_Date1.Split("/")
            ' A year alone starts on 1 January and a month/year on the first of its month. A full
            ' date keeps its day, but for a day range the first day is used, so "2-5/03/1990"
            ' becomes 2/03/1990.
            Select Case Str_Date1Tab.Length
                Case 1
                    Str_Date1 = CStr(CDate("01/01/" & Str_Date1))
                Case 2
                    Str_Date1 = CStr(CDate("01/" & Str_Date1))
                Case 3
                    Str_OneTab = Str_Date1Tab(0).Split("-")
                    If Str_OneTab.Length = 2 Then Str_Date1 = Str_OneTab(0) & "/" & Str_Date1Tab(1) & "/" & Str_Date1Tab(2)
            End Select

            ' vérification de date2
            Str_Date2Tab = Str_Date2.Split("/")
            ' The second date is pushed to its latest day: 31 December for a year, the month's
            ' last day for a month/year, and the last day of a range.
            Select Case Str_Date2Tab.Length
                Case 1
                    Str_Date2 = CStr(CDate("31/12/" & Str_Date2))
                Case 2
                    ' CLng reads the padded month, so "05" from CoherenceDate matches 5. A month
                    ' outside 1 to 12 matches no case and leaves Str_Date2 as it was.
                    Select Case CLng(Str_Date2Tab(0))
                        Case 1, 3, 5, 7, 8, 10, 12
                            Str_Date2 = "31/" & Str_Date2Tab(0) & "/" & Str_Date2Tab(1)
                        Case 4, 6, 9, 11
                            Str_Date2 = "30/" & Str_Date2Tab(0) & "/" & Str_Date2Tab(1)
                        Case 2
                            ' February's end is day 01 of the next month minus one day, which
                            ' follows leap years: "02/2000" gives 01/3/2000 minus one day,
                            ' 29/02/2000.
                            Str_Date2 = CStr(CDate("01/" & CStr(CDbl(Str_Date2Tab(0)) + 1) & "/" & Str_Date2Tab(1)).AddDays(-1))
                    End Select
                Case 3
                    Str_OneTab = Str_Date2Tab(0).Split("-")
                    ' A day range keeps its last day.
                    If Str_OneTab.Length = 2 Then Str_Date2 = Str_OneTab(1) & "/" & Str_Date2Tab(1) & "/" & Str_Date2Tab(2)
            End Select
            If CDate(Str_Date1) <= CDate(Str_Date2) Then Date1InfDate2 = True
        Catch ex As Exception
            Str_Erreur = "Procedure M_Date(Date1InfDate2); Erreur : " & ex.Message
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Removes the leading "?" or "ca" of an uncertain date, as CoherenceDate does.
    ''' </summary>
    Private Function mSansIncertitude(ByVal Str_Date As String) As String
        ' Lower-casing first means "CA" is removed too, and a value without a prefix comes back
        ' only lower-cased.
        Str_Date = Str_Date.ToLower
        If Str_Date.StartsWith("?") Then
            Str_Date = Str_Date.Substring(1).Trim
        ElseIf Str_Date.StartsWith("ca") Then
            Str_Date = Str_Date.Substring(2).Trim
        End If
        Return Str_Date
    End Function
    ''' <summary>
    ''' Returns 1 for a usable value, otherwise one of the negative codes, or 0 if an exception
    ''' occurs before any code is set. Without an exception, Str_Valeur comes back lower-cased and
    ''' padded with its prefix restored, even on failure: "?5/1990" returns as "?05/1990".
    ''' </summary>
    Public Function CoherenceDate(ByRef Str_Valeur As String) As Integer
        Dim Str_ValeurTmp As String = ""
        Dim int_Annee As Integer
        Dim Bol_Ca As Boolean
        Dim Bol_Intro As Boolean
        Dim Int_Longueur As Integer
        Dim Tab_Str_Valeur() As String
        Dim Tab_Str_Valeur2() As String
        Dim Int_Etat As Integer
        ' datedeces:date format ?/mois/année: 1 nombre de 1 à 4 chiffres obligatoire, 2 chiffres pour le mois, puis 4 chiffres obligatoires pour l'année
        '                                      La date au format classique est acceptée si le caractère "?" est en tête de champ
        ' soit année, soit numéro de mois/année ( mois sur deux chiffres, année sur 4 chiffres)
        ' pour réussir le test, l'année doit être inférieure ou égale à l'année courante
        Const Int_ResultatOk As Integer = 1
        Const Int_ResultatToutesSaisies As Integer = -1  ' Date incohérente, annee ( 4 chiffres joints ) ou numéro du mois + année ( 6 chiffres joints )
        Const Int_valeurAnneeSupCourante As Integer = -3  ' Test sur l'année OK, mais elle est supérieure à l'année courante
        Const Int_DateFormatIncorrect As Integer = -2   ' Date incohérente, année supérieure à 4 chiffres ou inférieure 
        ' The month/year fails IsDate once day 01 is put in front, for example month 13, or a day
        ' is past the end of its month, for example 31/04.
        Const Int_DateInexistante As Integer = -4
        Try
            Int_Etat = 0
            Str_Valeur = Str_Valeur.ToLower
            Int_Longueur = Str_Valeur.Length
            ' A prefix is looked for only in values of two or more characters, so a lone "?" is
            ' handled as a year and gives -2.
            If Int_Longueur > 1 Then
                If (Str_Valeur.Substring(0, 1) = "?") Then
                    Bol_Intro = True
                    Str_Valeur = Str_Valeur.Substring(1).Trim
                ElseIf Str_Valeur.Substring(0, 2) = "ca" Then
                    Bol_Ca = True
                    Str_Valeur = Str_Valeur.Substring(2).Trim
                End If
            End If
            Int_Longueur = Str_Valeur.Length
            Tab_Str_Valeur = Str_Valeur.Split("/")
            Select Case Tab_Str_Valeur.Length
                Case 1
                    ' test pour l'année
                    If Tab_Str_Valeur(0).Length > 4 Then
                        Int_Etat = Int_DateFormatIncorrect
                    Else
                        ' Padding with "????" and keeping the last four characters makes a year
                        ' shorter than four digits non-numeric: "990" becomes "?990" and gives -2,
                        ' and an empty value becomes "????".
                        Tab_Str_Valeur(0) = "????" & Tab_Str_Valeur(0)
                        Tab_Str_Valeur(0) = Tab_Str_Valeur(0).Substring(Tab_Str_Valeur(0).Length - 4)
                        If Not (IsNumeric(Tab_Str_Valeur(0))) Then
                            Int_Etat = Int_DateFormatIncorrect
                        Else
                            Int_Etat = Int_ResultatOk
                        End If
                    End If
                    If Int_Etat = Int_ResultatOk Then
                        int_Annee = CInt(Tab_Str_Valeur(0))
                        If int_Annee > Year(Now) Then Int_Etat = Int_valeurAnneeSupCourante
                    End If
                Case 2
                    If Tab_Str_Valeur(1).Length > 4 Then
                        Int_Etat = Int_DateFormatIncorrect
                    Else
                        Tab_Str_Valeur(0) = "00" & Tab_Str_Valeur(0)
                        Tab_Str_Valeur(0) = Tab_Str_Valeur(0).Substring(Tab_Str_Valeur(0).Length - 2)

                        Tab_Str_Valeur(1) = "????" & Tab_Str_Valeur(1)
                        Tab_Str_Valeur(1) = Tab_Str_Valeur(1).Substring(Tab_Str_Valeur(1).Length - 4)
                        ' A non-numeric year gives -2 whatever the month is. A numeric year with a
                        ' non-numeric month, as in "ab/1990", gives -1.
                        If Not (IsNumeric(Tab_Str_Valeur(0))) Or Not (IsNumeric(Tab_Str_Valeur(1))) Then
                            If Not (IsNumeric(Tab_Str_Valeur(1))) Then
                                Int_Etat = Int_DateFormatIncorrect
                            Else
                                Int_Etat = Int_ResultatToutesSaisies
                            End If
                        Else
                            Int_Etat = Int_ResultatOk
                        End If
                    End If
                    If Int_Etat = Int_ResultatOk Then
                        int_Annee = CInt(Tab_Str_Valeur(1))
                        If int_Annee > Year(Now) Then Int_Etat = Int_valeurAnneeSupCourante
                    End If
                    If Int_Etat = Int_ResultatOk Then
                        ' Day 01 is put in front so IsDate sees a full date: "05/1990" is tested
                        ' as 01/05/1990, while "13/1990" fails and gives -4.
                        If Not (IsDate("01/" & String.Join("/", Tab_Str_Valeur))) Then
                            Int_Etat = Int_DateInexistante
                        End If
                    End If
                Case 3
                    If Tab_Str_Valeur(2).Length > 4 Then
                        Int_Etat = Int_DateFormatIncorrect
                    Else
                        Tab_Str_Valeur2 = Tab_Str_Valeur(0).Split("-")
                        Select Case Tab_Str_Valeur2.Length
                            Case 1
                                Tab_Str_Valeur2(0) = "00" & Tab_Str_Valeur2(0)
                                Tab_Str_Valeur2(0) = Tab_Str_Valeur2(0).Substring(Tab_Str_Valeur2(0).Length - 2)
                                ' For a single day, a non-numeric year gives -2 and any other
                                ' non-numeric part gives -1. In a range, any non-numeric part
                                ' gives -1, as do three or more hyphen parts.
                                If Not (IsNumeric(Tab_Str_Valeur2(0))) Or Not (IsNumeric(Tab_Str_Valeur(1))) Or Not (IsNumeric(Tab_Str_Valeur(2))) Then
                                    If Not (IsNumeric(Tab_Str_Valeur(2))) Then
                                        Int_Etat = Int_DateFormatIncorrect
                                    Else
                                        Int_Etat = Int_ResultatToutesSaisies
                                    End If
                                Else
                                    Int_Etat = Int_ResultatOk
                                End If
                            Case 2
                                Tab_Str_Valeur2(0) = "00" & Tab_Str_Valeur2(0)
                                Tab_Str_Valeur2(0) = Tab_Str_Valeur2(0).Substring(Tab_Str_Valeur2(0).Length - 2)
                                Tab_Str_Valeur2(1) = "00" & Tab_Str_Valeur2(1)
                                Tab_Str_Valeur2(1) = Tab_Str_Valeur2(1).Substring(Tab_Str_Valeur2(1).Length - 2)
                                If Not (IsNumeric(Tab_Str_Valeur2(0))) Or Not (IsNumeric(Tab_Str_Valeur2(1))) Or Not (IsNumeric(Tab_Str_Valeur(1))) Or Not (IsNumeric(Tab_Str_Valeur(2))) Then
                                    Int_Etat = Int_ResultatToutesSaisies
                                Else
                                    Int_Etat = Int_ResultatOk
                                End If
                            Case Else
                                Int_Etat = Int_ResultatToutesSaisies
                        End Select
                        ' These parts are padded even after a failed check, so the value written
                        ' back stays padded: "3-15/4/1990" becomes "03-15/04/1990".
                        Tab_Str_Valeur(1) = "00" & Tab_Str_Valeur(1)
                        Tab_Str_Valeur(1) = Tab_Str_Valeur(1).Substring(Tab_Str_Valeur(1).Length - 2)
                        Tab_Str_Valeur(2) = "????" & Tab_Str_Valeur(2)
                        Tab_Str_Valeur(2) = Tab_Str_Valeur(2).Substring(Tab_Str_Valeur(2).Length - 4)
                        Tab_Str_Valeur(0) = String.Join("-", Tab_Str_Valeur2)
                    End If
                    If Int_Etat = Int_ResultatOk Then
                        int_Annee = CInt(Tab_Str_Valeur(2))
                        If int_Annee > Year(Now) Then Int_Etat = Int_valeurAnneeSupCourante
                    End If
                    ' Each day, both ends of a range, must exist in that month.
                    If Int_Etat = Int_ResultatOk Then
                        ' "03-31/04/1990" gives -4, because 31/04/1990 fails IsDate even though
                        ' 03/04/1990 passes.
                        For Each Str_Jour As String In Tab_Str_Valeur2
                            If Not (IsDate(Str_Jour & "/" & Tab_Str_Valeur(1) & "/" & Tab_Str_Valeur(2))) Then Int_Etat = Int_DateInexistante
                        Next
                    End If
                Case Else
                    Int_Etat = Int_ResultatToutesSaisies
            End Select
            Str_Valeur = String.Join("/", Tab_Str_Valeur)
            If Bol_Ca Then
                Str_Valeur = "ca" & Str_Valeur
            ElseIf Bol_Intro Then
                Str_Valeur = "?" & Str_Valeur
            End If
        Catch ex As Exception

        Finally
            ' Setting the result in Finally swallows any exception, and the caller gets the state
            ' reached so far.
            CoherenceDate = Int_Etat
        End Try
    End Function
End Module
