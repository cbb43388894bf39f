Partial Public Class frmDBConverter
    Inherits System.Windows.Forms.Form

    Private rst As New ADODB.Recordset
    Private rstMySQL As New ADODB.Recordset
    Private rs As New Resizer
    Private correlations As New List(Of Tuple(Of Integer, Integer))
    ' Diese Variable hält den obersten Index während der Scroll-Überwachung
    Private lastTopIndex1 As Integer = -1
    Private lastTopIndex2 As Integer = -1

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components is Nothing when the designer created none, and managed cleanup runs only when
        ' disposing is True, never from the finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is released whether or not disposing is True.
        MyBase.Dispose(disposing)
    End Sub

End Class
