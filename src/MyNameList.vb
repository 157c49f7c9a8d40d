''' <summary>
''' Serializable list of strings with no members beyond those it inherits.
''' </summary>
<Serializable()> _
Public Class MyNameList
    Inherits Generic.List(Of String)
End Class
