<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class selectcolor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbxColors = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cbxColors
        '
        Me.cbxColors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxColors.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.cbxColors.FormattingEnabled = True
        Me.cbxColors.Location = New System.Drawing.Point(12, 12)
        Me.cbxColors.MaxDropDownItems = 20
        Me.cbxColors.Name = "cbxColors"
        Me.cbxColors.Size = New System.Drawing.Size(260, 25)
        Me.cbxColors.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnOK.Location = New System.Drawing.Point(197, 43)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 26)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'selectcolor
        '
        Me.AcceptButton = Me.btnOK
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(284, 81)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cbxColors)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "selectcolor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Farbe wählen"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxColors As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
