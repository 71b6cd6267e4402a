Public Class frmAbout
    Inherits System.Windows.Forms.Form
    'About
    'Purpose:   Names the program and its version, as the main window's title gives them.

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'Purpose:       Closes the About screen
        'Takes:         Takes the standard sender routine as an input
        'Returns:       no return values

        Me.Close()

    End Sub
End Class
