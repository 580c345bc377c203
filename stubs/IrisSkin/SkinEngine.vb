' Stand-in for Sunisoft.IrisSkin.SkinEngine, a commercial skin renderer that is not to be had.
' It draws no skin: the forms keep their standard look. Only the members the programs use are here.
Namespace Sunisoft.IrisSkin
    Public Class SkinEngine
        Inherits System.ComponentModel.Component

        Public Sub New(ByVal owner As System.ComponentModel.Component)
        End Sub

        Public Property SerialNumber As String

        Public Property SkinFile As String
    End Class
End Namespace
