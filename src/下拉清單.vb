''' <summary>
''' The modal picker that CB選擇清單 and the grids open for a short list (under 23 entries): it lists
''' PPBB(0) to PPBB(NN1) and leaves the picked text in PPAA, or "" when it is closed without a pick.
''' </summary>
Public Class 下拉清單_2
    Inherits Form

    Friend WithEvents 清單_lb As ListBox

    Public Sub New()
        清單_lb = New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
        Controls.Add(清單_lb)
        ClientSize = New Size(240, 400)
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        KeyPreview = True
    End Sub

    Private Sub 下拉清單_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible = False Then Exit Sub
        PPAA = ""
        清單_lb.Items.Clear()
        For i = 0 To NN1
            清單_lb.Items.Add(PPBB(i))
        Next
    End Sub

    Private Sub 清單_lb_DoubleClick(sender As Object, e As EventArgs) Handles 清單_lb.DoubleClick
        選取()
    End Sub

    Private Sub 下拉清單_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            選取()
        ElseIf e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub

    Private Sub 選取()
        If 清單_lb.SelectedIndex < 0 Then Exit Sub
        PPAA = 清單_lb.SelectedItem.ToString
        Close()
    End Sub
End Class

''' <summary>
''' The same picker for a long list (23 entries or more), in a taller window.
''' </summary>
Public Class 下拉清單_1
    Inherits 下拉清單_2

    Public Sub New()
        ClientSize = New Size(320, 640)
    End Sub
End Class
