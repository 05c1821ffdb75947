' Holds the settings of one batch attribute-edit document as public fields, which the document
' serializes to and from JSON.
Namespace ObroTix
Public Class DocBAE_Data

    Public DrawingPaths As New List(Of String)

    Public BnameWildCard As String = Localization.StringTable.CachedText2()
    Public ColumnWidths As String
    Public ATTSYNC As Boolean

    Public MLeader As Boolean
    Public QuickScan As Boolean
    Public MLeaderAll As Boolean

    Public NaturalSorting As Boolean
    Public EditPositions As Boolean
    Public EditDynProps As Boolean
    Public LengthInImperial As Boolean
    Public FixBlocks As Boolean
    Public EditLockedLayers As Boolean

    ''' <summary>
    ''' Has no initializer, so a new instance starts at 0.
    ''' </summary>
    Public LengthPrecision As Double

End Class

End Namespace
