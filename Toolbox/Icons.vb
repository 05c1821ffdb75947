''' <summary>
''' The images of the menus. The pictures are placeholders: blank images of the menu icon size.
''' </summary>
Public Class Icons
    Public Enum IconName
        folder_page
        folder_page_white
        disk
    End Enum

    Public Shared Function GetIcon(ByVal name As IconName) As Image
        Return New Bitmap(16, 16)
    End Function
End Class
