''' <summary>
''' NotInheritable, so no class can derive from it; this declaration adds no members.
''' </summary>
Public NotInheritable Class FrmPresentation2

End Class
