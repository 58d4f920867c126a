' A selection reactor that collects, into a caller-supplied collection, the ObjectIds of top-level
' entities owned by one space block record. For each hit descriptor it climbs to the ancestor
' directly under the root. It accepts that ancestor only when the root is the space given by
' spaceId, and adds its id at most once.
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsSystem

Namespace OdViewExMgd
    Friend Class SR
        Inherits SelectionReactor

        Private selected2 As ObjectIdCollection
        Private spaceId As ObjectId

        Public Sub New(s As ObjectIdCollection, id As ObjectId)
            spaceId = id
            selected2 = s
        End Sub

        Public Overrides Function Selected(pDrawableDesc As DrawableDesc) As Boolean
            Dim pDesc As DrawableDesc = pDrawableDesc
            If pDesc.Parent IsNot Nothing Then
                While pDesc.Parent.Parent IsNot Nothing
                    pDesc = pDesc.Parent
                End While
                ' The climb stops at the ancestor whose parent is the root. A match also marks
                ' that descriptor to be skipped, and any descriptor with a parent returns True.
                If pDesc.PersistId <> IntPtr.Zero AndAlso pDesc.Parent.PersistId = spaceId.OldIdPtr Then
                    pDesc.MarkedToSkip = True
                    Dim objId As New ObjectId(pDesc.PersistId)
                    If Not selected2.Contains(objId) Then selected2.Add(objId)
                End If
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Selected(pthNode As Teigha.GraphicsInterface.PathNode, viewInfo As Teigha.GraphicsInterface.Viewport) As SelectionReactorResult
            Return SelectionReactorResult.NotImplemented
        End Function
    End Class
End Namespace
