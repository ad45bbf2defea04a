Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' A second start of the program opens the Center in the running one.
        ''' </summary>
        Private Sub MyApplication_StartupNextInstance(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            DirectCast(MainForm, ncore).open_center()
        End Sub
    End Class
End Namespace
