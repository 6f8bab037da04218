''' <summary>
''' Lets the user pick one of seven numbered sort options, with the shared SPECSORTLA value passing
''' the choice into and out of the form and PONISTI telling the caller whether the form was
''' cancelled.
''' </summary>
Public Class frmSortListArt

    Private Sub frmSortListArt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If SPECSORTLA = 1 Then RadioButton1.Checked = True
        If SPECSORTLA = 2 Then RadioButton2.Checked = True
        If SPECSORTLA = 3 Then RadioButton3.Checked = True
        If SPECSORTLA = 4 Then RadioButton4.Checked = True
        If SPECSORTLA = 5 Then RadioButton5.Checked = True
        If SPECSORTLA = 6 Then RadioButton6.Checked = True
        If SPECSORTLA = 7 Then RadioButton7.Checked = True
        If VRZ_ZLATAR = False Then RadioButton7.Visible = False
        ' Set before any button is pressed, so closing the form any way other than OK leaves it
        ' marked as cancelled.
        PONISTI = True

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Starts from 0 so that if no radio button is checked, the result is 0.
        SPECSORTLA = 0
        If RadioButton1.Checked Then SPECSORTLA = 1
        If RadioButton2.Checked Then SPECSORTLA = 2
        If RadioButton3.Checked Then SPECSORTLA = 3
        If RadioButton4.Checked Then SPECSORTLA = 4
        If RadioButton5.Checked Then SPECSORTLA = 5
        If RadioButton6.Checked Then SPECSORTLA = 6
        If RadioButton7.Checked Then SPECSORTLA = 7
        PONISTI = False
        Me.Close()
    End Sub

    Private Sub btnPoništi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPoništi.Click
        ' Cancel also clears the choice to 0 rather than keeping the value the form opened with.
        SPECSORTLA = 0
        PONISTI = True
        Me.Close()
    End Sub

End Class
