''' <summary>
''' Numbers the kinds of model item from Grids (1) to Openings (9).
''' </summary>
Public Enum EControls
    Grids = 1
    Materials = 2
    Frames = 3
    Columns = 4
    Beams = 5
    Braces = 6
    Floors = 7
    Walls = 8
    Openings = 9
End Enum
