' For tests whose calls may show the code's message boxes: each is closed once it is up, and counted.
Public MustInherit Class Zpravy
    Protected zprav As Integer

    ' Runs a call that may show message boxes titled "Upozornění".
    Protected Function SeZpravami(Of T)(volani As Func(Of T)) As T
        Using casovac As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler casovac.Tick, Sub()
                                         For Each okno In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Text = "Upozornění").ToList()
                                             okno.Close()
                                             zprav += 1
                                         Next
                                     End Sub
            casovac.Start()
            Return volani()
        End Using
    End Function
End Class
