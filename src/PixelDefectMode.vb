''' <summary>
''' Which defects Pixel Defects searches for: dark, bright, or both.
''' </summary>
Public Enum PixelDefectMode
    Dark
    Bright
    Both
End Enum
