' Off Windows only: Mono's Form raises Shown again when a Shown handler hides and re-shows the
' form (it marks Shown as raised only after the handlers return), and these forms' handlers do
' that; Windows raises Shown once. These partials mark it raised before the handlers run.
Friend Module mono_shown
    Friend Sub mark(ByVal form As Form)
        GetType(Form).GetField("shown_raised", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.SetValue(form, True)
    End Sub
End Module

Partial Class ncenter
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        mark(Me)
        MyBase.OnShown(e)
    End Sub
End Class

Partial Class windows_license
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        mark(Me)
        MyBase.OnShown(e)
    End Sub
End Class

Partial Class windows_license_agreement
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        mark(Me)
        MyBase.OnShown(e)
    End Sub
End Class
