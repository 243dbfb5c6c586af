''' <summary>
''' Value type pairing a WinForms progress bar and label; copies reference the same controls.
''' </summary>
Public Structure SControls
    Public Property cPB As Windows.Forms.ProgressBar
    Public Property cLb As Windows.Forms.Label
End Structure
