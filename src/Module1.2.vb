Partial Module Module1
    Public Sub Score_Initialize(ByVal pic As PictureBox, ByVal Flag As Boolean)
    End Sub
End Module
