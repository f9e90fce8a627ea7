' Stand-in for DevExpress.XtraBars.Docking2010 flyouts: FlyoutDialog.Show opens a modal dialog with
' the action's caption, description and one button per command, and returns the DialogResult of
' the button pressed.
Namespace XtraBars.Docking2010.Views.WindowsUI
    Public Enum FlyoutStyle
        Popup
        MessageBox
    End Enum
    Public Class FlyoutCommand
        Public Property Text As String = ""
        Public Property Result As DialogResult
    End Class
    Public Class FlyoutAction
        Public Property Caption As String = ""
        Public Property Description As String = ""
        Public ReadOnly Property Commands As New List(Of FlyoutCommand)
    End Class
    Public Class FlyoutProperties
        Public Property Style As FlyoutStyle
        Public Property ButtonSize As Size = New Size(75, 28)
    End Class
End Namespace

Namespace XtraBars.Docking2010.Customization
    Public Class FlyoutDialog
        ''' <summary>The dialog closes only when canClose, if given, accepts the result.</summary>
        Public Shared Function Show(owner As Control, action As Views.WindowsUI.FlyoutAction, properties As Views.WindowsUI.FlyoutProperties, canClose As Predicate(Of DialogResult)) As DialogResult
            Dim props = If(properties, New Views.WindowsUI.FlyoutProperties)
            ' The style here only sets the width, the owner's width (at least 480) for MessageBox
            ' and 480 otherwise, in a separate fixed window; the real flyout instead lays itself
            ' over the owner form.
            Using f As New Form With {.FormBorderStyle = FormBorderStyle.FixedDialog, .ControlBox = False, .ShowInTaskbar = False,
                                      .StartPosition = FormStartPosition.CenterParent, .Text = action.Caption, .BackColor = Color.White,
                                      .ClientSize = New Size(If(props.Style = Views.WindowsUI.FlyoutStyle.MessageBox AndAlso owner IsNot Nothing, Math.Max(480, owner.Width), 480), 170)}
                Dim caption As New Label With {.Text = action.Caption, .Font = New Font(f.Font.FontFamily, 14, FontStyle.Bold), .Location = New Point(20, 12), .AutoSize = True}
                Dim text As New Label With {.Text = action.Description, .Location = New Point(20, 48), .Size = New Size(f.ClientSize.Width - 40, 60)}
                Dim bar As New FlowLayoutPanel With {.FlowDirection = FlowDirection.RightToLeft, .Dock = DockStyle.Bottom, .Height = props.ButtonSize.Height + 16, .Padding = New Padding(8)}
                For i = action.Commands.Count - 1 To 0 Step -1
                    Dim c = action.Commands(i)
                    bar.Controls.Add(New Button With {.Text = c.Text, .DialogResult = c.Result, .Size = props.ButtonSize, .TabIndex = i})
                Next
                f.Controls.AddRange({caption, text, bar})
                AddHandler f.FormClosing, Sub(s, e) e.Cancel = canClose IsNot Nothing AndAlso Not canClose(f.DialogResult)
                Return f.ShowDialog(If(owner?.FindForm(), Nothing))
            End Using
        End Function
    End Class
End Namespace
