''' <summary>
''' Flags shared by the whole program.
''' </summary>
Public Module Globals
    ''' <summary>
    ''' While True, ListViewItemComparer answers 0 for every pair, so sorting is locked out.
    ''' </summary>
    Public dontCompare As Boolean
End Module
