' Displays status text in txtStatus, lets the user save it to a text file chosen through
' OpenDialog.SaveFileName, and closes on OK; both buttons turn lime green while hovered and revert
' on leave.
Imports valdaFen.glbSUBS

Public Class frmStatusReport

    Private Sub btnSaveReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSaveReport.Click
        Dim fileName As String
        Dim dialog As New OpenDialog

        fileName = dialog.SaveFileName("", "Text Files (*.TXT)|*.TXT|All Files (*.*)|*.*")
        ' An empty name skips writing; WriteAllText replaces any existing contents of the chosen
        ' file.
        If fileName.Length > 0 Then File.WriteAllText(fileName, txtStatus.Text)
    End Sub

	Private Sub btnOKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOKButton.Click
		Me.Close()
	End Sub

    Private Sub AnimateHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOKButton.MouseHover, btnSaveReport.MouseHover
        Dim myBtn As Button
        ' The implicit cast to Button holds because both handlers are wired only to button events.
        myBtn = sender
        With myBtn
            .BackColor = Color.LimeGreen
            .ForeColor = Color.LimeGreen
        End With
    End Sub

    Private Sub AnimateLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOKButton.MouseLeave, btnSaveReport.MouseLeave
        Dim myBtn As Button
        myBtn = sender
        With myBtn
            ' Undoes AnimateHover by restoring the default control colour.
            .BackColor = System.Windows.Forms.Control.DefaultBackColor
            .ForeColor = System.Windows.Forms.Control.DefaultBackColor
        End With
    End Sub

End Class
