Namespace My.Resources
    ''' <summary>
    ''' The library's texts.
    ''' </summary>
    Friend Module Resources
        ''' <summary>Starts the place of a block in a layout: Layout[name].</summary>
        Friend Const message43 As String = "Layout["
        ''' <summary>The tags of the position columns; they equal BrefData.positionXTag, Y and Z.</summary>
        Friend Const message46 As String = BrefData.positionXTag
        Friend Const message44 As String = BrefData.positionYTag
        Friend Const message47 As String = BrefData.positionZTag
        ''' <summary>The dynamic property that the host adds to every dynamic block for its base point.</summary>
        Friend Const message45 As String = "Origin"
        ''' <summary>The MText paragraph code, and the two line breaks that a cell can hold.</summary>
        Friend Const message48 As String = "\P"
        Friend Const message49 As String = vbCrLf
        Friend Const message50 As String = vbLf
        ''' <summary>The prompt of the dynamic-property columns.</summary>
        Friend Const message51 As String = "Dynamic property"
        ''' <summary>The tooltip of a cell whose value carries field or format codes.</summary>
        Friend Const message57 As String = "The value holds fields or formatting codes: they are written back with it."
        ''' <summary>The sheet's log and the status of a drawing.</summary>
        Friend Const msgRead As String = "{0}: {1} block(s) read."
        Friend Const msgBlocks As String = "{0} block(s)"
        Friend Const msgApplied As String = "{0}: {1} block(s) written."
        Friend Const msgWrittenBlocks As String = "{0} block(s) written"
        Friend Const msgError As String = "{0}: error: {1}"
        Friend Const msgNotFound As String = "Block {0} not found."
        Friend Const msgCanceled As String = "Canceled."
        Friend Const msgWritten As String = "Written: {0}"
        Friend Const msgLockedLayers As String = "Blocks to be written are on locked layers ({0}). Unlock these layers to write them, and lock them again?"
    End Module

    ''' <summary>
    ''' The texts of Commons3.
    ''' </summary>
    Friend Class Strings
        Friend Const AcDrawingNotTopTransac As String = "The drawing is not open in the editor."
        Friend Const CVPORT As String = "CVPORT"
        Friend Const NotAvailInMS As String = "Not available in model space."
    End Class
End Namespace
