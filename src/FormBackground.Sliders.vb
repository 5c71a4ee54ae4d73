' Three horizontal scroll bars set the red, green and blue background components, and each change
' calls ChangeColors. Two buttons only close the form, and a third calls RandomizeColors and then
' ChangeColors.
Imports System.Windows.Forms
Imports System.Math

Partial Friend Class FormBackground
	Inherits System.Windows.Forms.Form

	Public WithEvents _HScroll1_2 As System.Windows.Forms.HScrollBar
	Public WithEvents _HScroll1_1 As System.Windows.Forms.HScrollBar
	Public WithEvents _HScroll1_0 As System.Windows.Forms.HScrollBar

    ' ******************************************************************************************************
    ' EVENTS
    ' ******************************************************************************************************
    Private Sub _HScroll1_0_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _HScroll1_0.ValueChanged
        ' Setting Value to 255 raises ValueChanged again, so a value of 260 ends up stored as 255
        ' on the re-entered call. Exit Sub stops the same change from being handled twice.
        If _HScroll1_0.Value > 255 Then _HScroll1_0.Value = 255 : Exit Sub
        ' A value equal to the stored one skips ChangeColors, so no change means no extra call.
        If _HScroll1_0.Value = RedBackground Then Exit Sub
        RedBackground = _HScroll1_0.Value
        ChangeColors()
    End Sub
    Private Sub _HScroll1_1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _HScroll1_1.ValueChanged
        ' This uses the same clamp and re-entry pattern as the red handler, for green.
        If _HScroll1_1.Value > 255 Then _HScroll1_1.Value = 255 : Exit Sub
        If _HScroll1_1.Value = GreenBackground Then Exit Sub
        GreenBackground = _HScroll1_1.Value
        ChangeColors()
    End Sub
    Private Sub _HScroll1_2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _HScroll1_2.ValueChanged
        If _HScroll1_2.Value > 255 Then _HScroll1_2.Value = 255 : Exit Sub
        If _HScroll1_2.Value = BlueBackground Then Exit Sub
        BlueBackground = _HScroll1_2.Value
        ChangeColors()
    End Sub
    Private Sub _Command1_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_1.Click
        Close()
    End Sub
    ''' <summary>
    ''' This button closes the form just like the other one and restores nothing.
    ''' </summary>
    Private Sub _Command1_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_0.Click
        Close()
    End Sub
    Private Sub _Command1_12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_12.Click
        RandomizeColors()
        ' ChangeColors runs second so that it sees the values RandomizeColors leaves.
        ChangeColors()
    End Sub

End Class
