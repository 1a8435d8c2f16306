Public Class frmProcessChecker

    Sub frmProcessChecker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stays hidden until OK closes it.
        frmMain.Hide()

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    ''' <summary>
    ''' OK also closes the main form, which stays hidden after Load instead of reappearing.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' damn...this is important...I must have forgotten to close the frmMain form!?!
        frmMain.Close()
        Me.Close()
    End Sub
End Class
