''' <summary>
''' An about box that sits hidden on a form: made visible, it shows the product name, version and
''' copyright of the assembly that holds that form; a click on it hides it again.
''' </summary>
Public Class btAboutBox
    Inherits UserControl

    Private ReadOnly lblAbout As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        BorderStyle = BorderStyle.FixedSingle
        Controls.Add(lblAbout)
        AddHandler lblAbout.Click, Sub() Visible = False
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        If Visible AndAlso ParentForm IsNot Nothing Then
            Dim asm As Reflection.Assembly = ParentForm.GetType().Assembly
            Dim product = CType(Attribute.GetCustomAttribute(asm, GetType(Reflection.AssemblyProductAttribute)), Reflection.AssemblyProductAttribute)
            Dim copyright = CType(Attribute.GetCustomAttribute(asm, GetType(Reflection.AssemblyCopyrightAttribute)), Reflection.AssemblyCopyrightAttribute)
            lblAbout.Text = If(product Is Nothing, asm.GetName().Name, product.Product) & vbCrLf & vbCrLf &
                "Version " & asm.GetName().Version.ToString & vbCrLf & vbCrLf &
                If(copyright Is Nothing, "", copyright.Copyright)
            BringToFront()
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
        Visible = False
        MyBase.OnClick(e)
    End Sub

End Class
