Imports Autodesk.AutoCAD.Runtime
Imports AcApp = Autodesk.AutoCAD.ApplicationServices.Core.Application

Namespace ObroTix
''' <summary>
''' The command that the user types in the host to open the window.
''' </summary>
Public Class Commands
    <CommandMethod("ATTSHEET")>
    Public Sub ShowAttributeSheet()
        AcApp.ShowModelessDialog(New FrmMain())
    End Sub
End Class
End Namespace
