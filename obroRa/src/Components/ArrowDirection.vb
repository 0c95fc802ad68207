' Names the four directions an arrow can point: up, down, left and right.
Namespace Components
    Public Enum ArrowDirection
        Up
        Down
        Left
        Right
    End Enum
End Namespace
