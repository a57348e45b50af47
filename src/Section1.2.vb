Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    Private dk As System.ComponentModel.IContainer

    Dim ᢦ(20) As Single, gc(25) As Integer, ᣋ(19) As String, ᣘ(21) As String, ᤚ(19) As Single, ᤛ(19) As Single, ᥖ(4) As String
    ''' <summary>
    ''' Bounds are inclusive: 1001 x 5001 Singles, about 20 MB per table, allocated when the form is
    ''' created.
    ''' </summary>
    Dim iq(1000, 5000) As Single
    Dim ᝮᙂ(1000, 5000) As Single, ᝯᙂ(1000, 5000) As Single, ᝰᙂ(1000, 5000) As Single, ឃᙂ(20) As Single, ងᙂ(20) As Single, ឆᙂ(20) As Single, ជᙂ(20) As Single, ភᙂ(20) As Single, កᙂ(20) As String, យᙂ(20) As String, ឝᙂ(20) As String, ឞᙂ(20) As System.Drawing.Color

    Public Sub New()
        ᙃ()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, never from the finalizer.
        If disposing AndAlso dk IsNot Nothing Then
            dk.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
