''' <summary>
''' Scales a form's controls with the form: FindAllControls records every control's bounds and font
''' size against the form's client size at that moment; ResizeAllControls scales them to the
''' current client size.
''' </summary>
Public Class Resizer

    Private ReadOnly originalBounds As New Dictionary(Of Control, Rectangle)
    Private ReadOnly originalFontSizes As New Dictionary(Of Control, Single)
    Private originalClientSize As Size

    Public Sub FindAllControls(ByVal frm As Control)
        originalClientSize = frm.ClientSize
        RecordControls(frm)
    End Sub

    Public Sub ResizeAllControls(ByVal frm As Control)
        If originalClientSize.Width = 0 OrElse originalClientSize.Height = 0 Then Exit Sub
        If frm.ClientSize.Width = 0 OrElse frm.ClientSize.Height = 0 Then Exit Sub ' minimized
        Dim xRatio As Single = CSng(frm.ClientSize.Width / originalClientSize.Width)
        Dim yRatio As Single = CSng(frm.ClientSize.Height / originalClientSize.Height)
        For Each ctl As Control In originalBounds.Keys
            Dim r As Rectangle = originalBounds(ctl)
            ctl.Bounds = New Rectangle(CInt(r.X * xRatio), CInt(r.Y * yRatio), CInt(r.Width * xRatio), CInt(r.Height * yRatio))
            Dim fontSize As Single = originalFontSizes(ctl) * Math.Min(xRatio, yRatio)
            If fontSize > 0 AndAlso ctl.Font.Size <> fontSize Then ctl.Font = New Font(ctl.Font.FontFamily, fontSize, ctl.Font.Style)
        Next
    End Sub

    Private Sub RecordControls(ByVal parent As Control)
        For Each ctl As Control In parent.Controls
            originalBounds(ctl) = ctl.Bounds
            originalFontSizes(ctl) = ctl.Font.Size
            RecordControls(ctl)
        Next
    End Sub

End Class
