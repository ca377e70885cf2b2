''' <summary>
''' This form's Closing handler clears blIsShownVerbs and shows Talletro again, and it ignores any
''' exception that showing raises.
''' </summary>
Public Class verbs

    Private Sub verbs_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        blIsShownVerbs = False
        Try
            Talletro.Show()
        Catch ex As Exception

        End Try

    End Sub
End Class
