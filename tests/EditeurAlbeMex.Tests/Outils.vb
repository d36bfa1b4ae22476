Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms as the program does: on one UI thread, with modal dialogs closed by
''' the test itself once they show.
''' </summary>
Friend Module Outils

    ''' <summary>Runs Corps on a new STA thread and rethrows what it threw.</summary>
    Public Sub SurFilUI(ByVal Corps As Action)
        Dim Erreur As Exception = Nothing
        Dim Fil As New Thread(Sub()
                                  Try
                                      Corps()
                                  Catch ex As Exception
                                      Erreur = ex
                                  Finally
                                      For Each F As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                          F.Dispose()
                                      Next
                                  End Try
                              End Sub)
        Fil.SetApartmentState(ApartmentState.STA)
        Fil.Start()
        Fil.Join()
        If Erreur IsNot Nothing Then Throw New Exception(Erreur.Message, Erreur)
    End Sub

    ''' <summary>
    ''' Once a form of type T is open (a modal dialog the next call shows), runs Agir on it from the
    ''' dialog's own message loop, then closes it if Agir left it open.
    ''' </summary>
    Public Sub QuandOuvert(Of T As Form)(ByVal Agir As Action(Of T))
        Dim Minuterie As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler Minuterie.Tick, Sub()
                                       Dim F As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                       If F IsNot Nothing AndAlso F.Visible Then
                                           Minuterie.Stop()
                                           Agir(F)
                                           If Not F.IsDisposed AndAlso F.Visible Then F.Close()
                                       End If
                                   End Sub
        Minuterie.Start()
    End Sub

    ''' <summary>Lets the UI thread handle what is pending (layout, focus, paint).</summary>
    Public Sub Pomper()
        For i As Integer = 1 To 5
            Application.DoEvents()
            Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>A new empty folder under the system temporary folder.</summary>
    Public Function DossierTemp() As String
        Dim Chemin As String = Path.Combine(Path.GetTempPath(), "albemex-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Chemin)
        Return Chemin
    End Function
End Module
