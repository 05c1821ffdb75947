''' <summary>
''' A block definition of one drawing and the rows (BrefData) of its references and multileaders.
''' </summary>
Public Class BdefData
    ''' <summary>The drawing's path.</summary>
    Public ReadOnly Property DwgPath As String
    Public ReadOnly Property BlockName As String
    ''' <summary>The name of the dynamic block behind an anonymous one; else the block name.</summary>
    Public ReadOnly Property EffectiveName As String
    Public ReadOnly brefDatas As New List(Of BrefData)

    Public Sub New(ByVal path As String, ByVal name As String, ByVal effective As String)
        DwgPath = path
        BlockName = name
        EffectiveName = effective
    End Sub

    Public Sub AddBrefData(ByVal bref As BrefData)
        brefDatas.Add(bref)
    End Sub
End Class
