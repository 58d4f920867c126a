' Stand-in for the Teigha CAD SDK (ODA Drawings .NET), namespace Teigha.Colors. This is a plain
' stand-in, written from the calls the program makes: entity colours given by an AutoCAD colour
' index (ACI). It is not the real SDK.

Namespace Teigha.Colors

    Public Enum ColorMethod
        ByLayer = 192
        ByBlock = 193
        ByColor = 194
        ByAci = 195
        ByPen = 196
        Foreground = 197
        LayerOff = 198
        LayerFrozen = 199
        None = 200
    End Enum

    ''' <summary>An entity colour. Index 0 is "by block", 256 "by layer", 1-255 an ACI colour.</summary>
    Public NotInheritable Class Color
        Private ReadOnly m_methode As ColorMethod
        Private ReadOnly m_index As Short

        Private Sub New(methode As ColorMethod, index As Short)
            m_methode = methode
            m_index = index
        End Sub

        ''' <summary>An index outside 0-256 raises eInvalidInput.</summary>
        Public Shared Function FromColorIndex(colorMethod As ColorMethod, colorIndex As Short) As Color
            If colorIndex < 0 OrElse colorIndex > 256 Then
                Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput, "Invalid colour index: " & colorIndex)
            End If
            Return DepuisIndex(colorIndex)
        End Function

        Friend Shared Function DepuisIndex(index As Short) As Color
            Select Case index
                Case 0 : Return New Color(ColorMethod.ByBlock, 0)
                Case 256 : Return New Color(ColorMethod.ByLayer, 256)
                Case Else : Return New Color(ColorMethod.ByAci, index)
            End Select
        End Function

        Public ReadOnly Property ColorIndex As Short
            Get
                Return m_index
            End Get
        End Property

        Friend ReadOnly Property ColorMethod As ColorMethod
            Get
                Return m_methode
            End Get
        End Property

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim autre = TryCast(obj, Color)
            Return autre IsNot Nothing AndAlso autre.m_index = m_index
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return m_index
        End Function

        Public Overrides Function ToString() As String
            Return m_index.ToString()
        End Function
    End Class

End Namespace
