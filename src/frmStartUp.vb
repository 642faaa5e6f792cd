Option Strict Off
Option Explicit On

'起動中に表示するスプラッシュ画面
Public Class frmStartUp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The form shows only a fixed caption on a borderless window, centred on the screen and kept
    ''' off the taskbar. Nothing in it closes the form, so whoever shows it must close it.
    ''' </summary>
    Public Sub New()
        Dim lblTitle As New Label
        lblTitle.Text = "センターTen2007科目" & vbCrLf & vbCrLf & "起動しています..."
        lblTitle.TextAlign = ContentAlignment.MiddleCenter
        lblTitle.Dock = DockStyle.Fill
        lblTitle.Font = New Font("MS UI Gothic", 14)
        Me.Controls.Add(lblTitle)
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        Me.Size = New Size(360, 160)
        Me.Text = "センターTen2007科目"
    End Sub

End Class
