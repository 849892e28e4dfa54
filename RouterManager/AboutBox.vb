''' <summary>
''' バージョン情報
''' </summary>
Public Class AboutBox
    Inherits System.Windows.Forms.Form

    Friend WithEvents OKButton As Button
    Friend LblProductName As Label
    Friend LblVersion As Label
    Friend LblCopyright As Label

    Public Sub New()
        ' All three texts come from My.Application.Info, which reads the assembly's attributes, so
        ' they change with the project settings rather than here.
        Me.LblProductName = New Label() With {.Location = New Point(12, 12), .AutoSize = True, .Text = My.Application.Info.ProductName}
        Me.LblVersion = New Label() With {.Location = New Point(12, 36), .AutoSize = True, .Text = "バージョン " & My.Application.Info.Version.ToString()}
        Me.LblCopyright = New Label() With {.Location = New Point(12, 60), .AutoSize = True, .Text = My.Application.Info.Copyright}
        ' Setting DialogResult on the button closes a modal dialog with OK when clicked, without
        ' any click handler.
        Me.OKButton = New Button() With {.Location = New Point(197, 90), .Size = New Size(75, 23), .Text = "OK", .DialogResult = DialogResult.OK}
        Me.Controls.AddRange(New Control() {Me.LblProductName, Me.LblVersion, Me.LblCopyright, Me.OKButton})
        ' AcceptButton makes the Enter key press OK.
        Me.AcceptButton = Me.OKButton
        Me.ClientSize = New Size(284, 125)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        ' FixedDialog together with no maximize or minimize box gives a fixed-size window.
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = My.Application.Info.Title & " のバージョン情報"
    End Sub

End Class
