''' <summary>A list numbered from 1, as Office's collections are (part of the Office stand-ins).</summary>
Public Class OneBasedList(Of T)
    Inherits List(Of T)

    Public Sub New()
    End Sub

    Public Sub New(ByVal items As IEnumerable(Of T))
        MyBase.New(items)
    End Sub

    Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As T
        Get
            Return MyBase.Item(index - 1)
        End Get
    End Property
End Class
