''' <summary>
''' Carries one untyped value, ppDisp, on top of the Framework.UI DataHolder base; the setter stores
''' whatever it receives, including Nothing.
''' </summary>
<Framework.Library.Attribute.ClassVersionAttribute("10.0.0")> _
Public Class CmmSideMenuDataHolder
    Inherits Framework.UI.DataHolder

    Private _ppDisp As Object

    Public Property ppDisp() As Object
        Get
            Return _ppDisp
        End Get
        Set(ByVal value As Object)

            _ppDisp = value

        End Set
    End Property
End Class
