''' <summary>
''' Builds a fixed-size About dialog in code, with a label showing the application title and version
''' on two lines and a single OK button. Because the button carries DialogResult.OK and is also the
''' form's AcceptButton, a click or the Enter key closes the dialog, and ShowDialog returns OK.
''' Maximize and minimize are turned off.
''' </summary>
Public Class AboutBox
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button

    Public Sub New()
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblTitle.Location = New System.Drawing.Point(12, 12)
        Me.lblTitle.Size = New System.Drawing.Size(260, 40)
        Me.lblTitle.Text = My.Application.Info.Title & ControlChars.NewLine & "Version " & My.Application.Info.Version.ToString
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(197, 60)
        Me.btnOK.Text = "OK"
        Me.AcceptButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(284, 95)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "About " & My.Application.Info.Title
    End Sub

End Class
