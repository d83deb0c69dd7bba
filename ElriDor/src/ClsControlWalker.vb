''' <summary>
''' Lists every control on a form or user control, nested ones included (depth first, parents
''' before their children).
''' </summary>
Public Class ClsControlWalker

    Private mControls As New List(Of Control)

    Public Sub New(ByVal parent As Control)
        AddChildren(parent)
    End Sub

    Public ReadOnly Property Controls() As IEnumerable
        Get
            Return mControls
        End Get
    End Property

    Private Sub AddChildren(ByVal parent As Control)
        For Each ctl As Control In parent.Controls
            mControls.Add(ctl)
            AddChildren(ctl)
        Next
    End Sub

End Class
