''' <summary>
''' A code followed by values; the default indexer gives value i.
''' </summary>
Public Class MyCode
    Private strCode As String
    Private objValues() As Object

    Public Sub New(ByVal strCode As String, ByVal ParamArray objValues() As Object)
        Me.strCode = strCode
        Me.objValues = objValues
    End Sub

    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As Object
        Get
            Return objValues(intIndex)
        End Get
    End Property
End Class
