''' <summary>
''' Typed collection of clsAction objects built on CollectionBase; add and the default indexer
''' convert to and from clsAction.
''' </summary>
Public Class colAction
    Inherits CollectionBase

    Public Sub add(e_value As clsAction)
        Me.InnerList.Add(e_value)
    End Sub

    Public Default Property item(e_index As Integer) As clsAction
        Get
            Return CType(Me.InnerList(e_index), clsAction)
        End Get
        Set(value As clsAction)
            Me.InnerList(e_index) = value
        End Set
    End Property

End Class
