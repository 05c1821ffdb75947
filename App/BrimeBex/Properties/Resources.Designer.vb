Namespace BrimeBex.Properties
''' <summary>
''' The images of FrmMain's buttons. The pictures are placeholders made in code: blank images of
''' the button icon size.
''' </summary>
Friend Module Resources
    Friend ReadOnly Property Copy1 As Bitmap = New Bitmap(16, 16)
    Friend ReadOnly Property Zoom_To As Bitmap = New Bitmap(16, 16)
    Friend ReadOnly Property ColumnWidth As Bitmap = New Bitmap(16, 16)
    Friend ReadOnly Property Add As Bitmap = New Bitmap(16, 16)
    Friend ReadOnly Property Acad As Bitmap = New Bitmap(16, 16)
    Friend ReadOnly Property Delete As Bitmap = New Bitmap(16, 16)
    Friend ReadOnly Property Refresh As Bitmap = New Bitmap(16, 16)
    Friend ReadOnly Property Select_On_Screen As Bitmap = New Bitmap(16, 16)
    Friend ReadOnly Property Table As Bitmap = New Bitmap(16, 16)
    Friend ReadOnly Property Filter As Bitmap = New Bitmap(16, 16)
End Module
End Namespace
