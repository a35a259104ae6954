''' <summary>
''' Shares a single AppBarManager across the program. DockRect's field order matches the shell's
''' appbar rectangle, and DockSide reuses ScreenEdge's Left and Right values with 997 added for
''' Floating.
''' </summary>
Friend Module AppBarModule
    Friend Manager As AppBarManager = Nothing

    Friend Structure DockRect
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    Friend Enum ScreenEdge As Integer
        Left = 0
        Top = 1
        Right = 2
        Bottom = 3
    End Enum

    ''' <summary>
    ''' ドッキング位置
    ''' </summary>
    Friend Enum DockSide As Integer
        Left = 0
        Right = 2
        Floating = 997
    End Enum
End Module
