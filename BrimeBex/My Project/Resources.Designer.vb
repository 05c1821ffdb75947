Namespace My.Resources
    ''' <summary>
    ''' The library's texts.
    ''' </summary>
    Friend Module Resources
        ''' <summary>Starts the place of a block in a layout: Layout[name].</summary>
        Friend Const LayoutPrefix As String = "Layout["
        ''' <summary>The dynamic property that the host adds to every dynamic block for its base point.</summary>
        Friend Const OriginProperty As String = "Origin"
        ''' <summary>The MText paragraph code, which a line break (vbCrLf or vbLf) of a cell becomes.</summary>
        Friend Const ParagraphCode As String = "\P"
        ''' <summary>The prompt of the dynamic-property columns.</summary>
        Friend Const DynamicPropertyPrompt As String = "Dynamic property"
        ''' <summary>The tooltip of a cell whose value carries field or format codes.</summary>
        Friend Const FieldsOrFormatTooltip As String = "The value holds fields or formatting codes: they are written back with it."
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
