''' <summary>
''' A list item that shows its text and keeps the id it stands for.
''' </summary>
Public Class MyList
    Private ReadOnly sText As String
    Private ReadOnly iData As Integer

    Public Sub New(ByVal text As String, ByVal itemData As Integer)
        sText = text
        iData = itemData
    End Sub

    Public ReadOnly Property ItemData() As Integer
        Get
            Return iData
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return sText
    End Function
End Class
