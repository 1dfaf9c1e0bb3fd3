''' <summary>
''' Dialog behind myMsgBox: the shared click handler records the pressed button in mResult, then
''' closes the form.
''' </summary>
Public Class frmMsgBox
    Public mResult As MsgBoxResult

    Private Sub btnClick(sender As Object, e As System.EventArgs) Handles btnOK.Click, btnYes.Click, btnNo.Click
        If sender Is btnYes Then
            mResult = MsgBoxResult.Yes
        ElseIf sender Is btnNo Then
            mResult = MsgBoxResult.No
        Else
            mResult = MsgBoxResult.Ok
        End If
        Me.Close()
    End Sub
End Class
