''' <summary>
''' A flat button that shows btHoverPicture while the pointer is over it and btDownPicture while it
''' is pressed, and no picture otherwise.
''' </summary>
Public Class btEasterEggButton
    Inherits Button

    Public Property btHoverPicture As Image
    Public Property btDownPicture As Image
    ''' <summary>
    ''' Kept as the designer sets it; the pictures switch at once here.
    ''' </summary>
    Public Property btAcceleratePicture As Integer

    Public Sub New()
        FlatStyle = FlatStyle.Flat
        FlatAppearance.BorderSize = 0
        BackgroundImageLayout = ImageLayout.Stretch
    End Sub

    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        BackgroundImage = btHoverPicture
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        BackgroundImage = Nothing
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        BackgroundImage = btDownPicture
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        BackgroundImage = If(ClientRectangle.Contains(e.Location), btHoverPicture, Nothing)
        MyBase.OnMouseUp(e)
    End Sub

End Class
