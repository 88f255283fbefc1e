''' <summary>
''' Four mouse states, from None to Block, each stored in one byte.
''' </summary>
Friend Enum MouseState As Byte
    None = 0
    Over = 1
    Down = 2
    Block = 3
End Enum
