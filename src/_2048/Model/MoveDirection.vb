' Names the four move directions, Up through Right, valued 0 to 3.
Namespace _2048.Model

    Public Enum MoveDirection
        Up
        Down
        Left
        Right
    End Enum

End Namespace
