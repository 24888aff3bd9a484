'SKELETON: to be replaced
Partial Class frmWellHeader
    Public WriteOnly Property EditHeaderClass() As IControlLookUp
        Set(ByVal value As IControlLookUp)
        End Set
    End Property
End Class
