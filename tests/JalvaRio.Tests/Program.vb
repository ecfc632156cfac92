' The modules reach the forms through their default instances, so the tests drive those same
' instances, one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Program
    Friend ReadOnly Property Forms As JalvaRio.My.MyProject.MyForms
        Get
            Return JalvaRio.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Shows the main window as the program starts it, with message boxes kept off.</summary>
    Friend Function Started() As JalvaRio.InitForm
        Dim main = Forms.InitForm
        main.GInteractiveMode = False
        If Not main.Visible Then main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>Raises a button's click as a user's click would, whether its window is locked or not.</summary>
    Friend Sub ClickOn(ByVal b As Button)
        GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b, {EventArgs.Empty})
        Application.DoEvents()
    End Sub
End Module
