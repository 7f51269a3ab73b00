''' <summary>
''' Help > About: the licence level (the host cap) and the licence status set by Form1_Load.
''' </summary>
Public Class About
    Inherits Form

    ''' <summary>
    ''' Only the two value labels are fields, so Form1_Load can set their text. The three caption
    ''' labels are locals and stay fixed.
    ''' </summary>
    Friend WithEvents lblReglevel As New Label
    Friend WithEvents lbllicenseStatus As New Label

    Public Sub New()
        Me.Text = "About"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(300, 110)
        Dim lblProduct As New Label With {.Text = "SyriLio network inventory", .Location = New Point(12, 12), .AutoSize = True}
        Dim lblLevel As New Label With {.Text = "Licensed hosts:", .Location = New Point(12, 40), .AutoSize = True}
        Dim lblStatus As New Label With {.Text = "License status:", .Location = New Point(12, 64), .AutoSize = True}
        ' Value labels sit at x 120, level with the captions at x 12 on rows 40 and 64, so each
        ' value reads beside its caption.
        lblReglevel.Location = New Point(120, 40)
        lblReglevel.AutoSize = True
        lbllicenseStatus.Location = New Point(120, 64)
        lbllicenseStatus.AutoSize = True
        ' All five labels join the form's Controls, so they are disposed with the form.
        Me.Controls.AddRange(New Control() {lblProduct, lblLevel, lblStatus, lblReglevel, lbllicenseStatus})
    End Sub
End Class
