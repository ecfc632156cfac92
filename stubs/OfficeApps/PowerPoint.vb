' Stand-in for PowerPoint's automation object ("Powerpoint.Application"), which can't be had
' here: only the members the program calls.

Namespace PowerPoint

    <ProgId("Powerpoint.Application")>
    Public Class Application
        ''' <summary>Office 2007, whose .pptx and .docx formats the stand-ins handle.</summary>
        Public ReadOnly Property Version As String = "12.0"

        Public Sub Quit()
        End Sub
    End Class

End Namespace
