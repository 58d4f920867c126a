' A transient drawable that draws nothing by itself. It is not persistent, has a null Id and
' returns neutral results from every drawing override, so subclasses such as RectFram override
' only what they draw.
Imports Teigha.GraphicsInterface

Namespace OdViewExMgd
    Public Class DrawableImp
        Inherits Drawable

        Public Sub New()
        End Sub

        Protected Overrides Sub SubViewportDraw(vd As ViewportDraw)
        End Sub

        Protected Overrides Function SubSetAttributes(traits As DrawableTraits) As Integer
            Return 0
        End Function

        Protected Overrides Function SubViewportDrawLogicalFlags(vd As ViewportDraw) As Integer
            Return 0
        End Function

        ''' <summary>
        ''' False means the world pass did not cover everything, so the graphics system also calls
        ''' SubViewportDraw for each viewport.
        ''' </summary>
        Protected Overrides Function SubWorldDraw(wd As WorldDraw) As Boolean
            Return False
        End Function

        Public Overrides ReadOnly Property IsPersistent As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property Id As Teigha.DatabaseServices.ObjectId
            Get
                Return Nothing
            End Get
        End Property
    End Class
End Namespace
