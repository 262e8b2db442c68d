<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class onlinelist
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(onlinelist))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.userNameItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HideChatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowChatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartFlashToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopFlashToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WichtigeNachrichtSchreibenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.NachrichtSchreibenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LadebalkenrennenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RDPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MutenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.KickenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(324, 562)
        Me.Panel1.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.DropShadowEnabled = False
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.userNameItem, Me.ToolStripSeparator1, Me.ToolStripComboBox1, Me.NachrichtSchreibenToolStripMenuItem, Me.LadebalkenrennenToolStripMenuItem, Me.DateiToolStripMenuItem, Me.RDPToolStripMenuItem, Me.ToolStripSeparator2, Me.MutenToolStripMenuItem, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.KickenToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(180, 283)
        '
        'userNameItem
        '
        Me.userNameItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.userNameItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HideChatToolStripMenuItem, Me.ShowChatToolStripMenuItem, Me.StartFlashToolStripMenuItem, Me.StopFlashToolStripMenuItem, Me.WichtigeNachrichtSchreibenToolStripMenuItem})
        Me.userNameItem.Enabled = False
        Me.userNameItem.Image = My.Resources.Resources._1402856878_User
        Me.userNameItem.Name = "userNameItem"
        Me.userNameItem.Size = New System.Drawing.Size(179, 24)
        Me.userNameItem.Text = "User"
        '
        'HideChatToolStripMenuItem
        '
        Me.HideChatToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.HideChatToolStripMenuItem.Enabled = False
        Me.HideChatToolStripMenuItem.Name = "HideChatToolStripMenuItem"
        Me.HideChatToolStripMenuItem.Size = New System.Drawing.Size(265, 24)
        Me.HideChatToolStripMenuItem.Text = "Verstecken"
        '
        'ShowChatToolStripMenuItem
        '
        Me.ShowChatToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ShowChatToolStripMenuItem.Enabled = False
        Me.ShowChatToolStripMenuItem.Name = "ShowChatToolStripMenuItem"
        Me.ShowChatToolStripMenuItem.Size = New System.Drawing.Size(265, 24)
        Me.ShowChatToolStripMenuItem.Text = "Anzeigen"
        '
        'StartFlashToolStripMenuItem
        '
        Me.StartFlashToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StartFlashToolStripMenuItem.Enabled = False
        Me.StartFlashToolStripMenuItem.Name = "StartFlashToolStripMenuItem"
        Me.StartFlashToolStripMenuItem.Size = New System.Drawing.Size(265, 24)
        Me.StartFlashToolStripMenuItem.Text = "Flashen beginnen"
        '
        'StopFlashToolStripMenuItem
        '
        Me.StopFlashToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StopFlashToolStripMenuItem.Enabled = False
        Me.StopFlashToolStripMenuItem.Name = "StopFlashToolStripMenuItem"
        Me.StopFlashToolStripMenuItem.Size = New System.Drawing.Size(265, 24)
        Me.StopFlashToolStripMenuItem.Text = "Flashen stoppen"
        '
        'WichtigeNachrichtSchreibenToolStripMenuItem
        '
        Me.WichtigeNachrichtSchreibenToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.WichtigeNachrichtSchreibenToolStripMenuItem.Name = "WichtigeNachrichtSchreibenToolStripMenuItem"
        Me.WichtigeNachrichtSchreibenToolStripMenuItem.Size = New System.Drawing.Size(265, 24)
        Me.WichtigeNachrichtSchreibenToolStripMenuItem.Text = "Wichtige Nachricht schreiben"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(176, 6)
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"Beachten", "Ignorieren"})
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(121, 23)
        '
        'NachrichtSchreibenToolStripMenuItem
        '
        Me.NachrichtSchreibenToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.NachrichtSchreibenToolStripMenuItem.Name = "NachrichtSchreibenToolStripMenuItem"
        Me.NachrichtSchreibenToolStripMenuItem.Size = New System.Drawing.Size(179, 24)
        Me.NachrichtSchreibenToolStripMenuItem.Text = "Nachricht schreiben"
        '
        'LadebalkenrennenToolStripMenuItem
        '
        Me.LadebalkenrennenToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.LadebalkenrennenToolStripMenuItem.Name = "LadebalkenrennenToolStripMenuItem"
        Me.LadebalkenrennenToolStripMenuItem.Size = New System.Drawing.Size(179, 24)
        Me.LadebalkenrennenToolStripMenuItem.Text = "Ladebalkenrennen"
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.DateiToolStripMenuItem.Enabled = False
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Size = New System.Drawing.Size(179, 24)
        Me.DateiToolStripMenuItem.Text = "Datei versenden"
        '
        'RDPToolStripMenuItem
        '
        Me.RDPToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.RDPToolStripMenuItem.Enabled = False
        Me.RDPToolStripMenuItem.Name = "RDPToolStripMenuItem"
        Me.RDPToolStripMenuItem.Size = New System.Drawing.Size(179, 24)
        Me.RDPToolStripMenuItem.Text = "RDP starten"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(176, 6)
        '
        'MutenToolStripMenuItem
        '
        Me.MutenToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MutenToolStripMenuItem.Enabled = False
        Me.MutenToolStripMenuItem.Image = My.Resources.Resources._1393540565_mute
        Me.MutenToolStripMenuItem.Name = "MutenToolStripMenuItem"
        Me.MutenToolStripMenuItem.Size = New System.Drawing.Size(179, 24)
        Me.MutenToolStripMenuItem.Text = "Muten"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripMenuItem1.Enabled = False
        Me.ToolStripMenuItem1.Image = My.Resources.Resources._1393540565_mute
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(179, 24)
        Me.ToolStripMenuItem1.Text = "Demuten"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripMenuItem2.Enabled = False
        Me.ToolStripMenuItem2.Image = My.Resources.Resources._1393540565_mute
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(179, 24)
        Me.ToolStripMenuItem2.Text = "Bannen"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripMenuItem3.Enabled = False
        Me.ToolStripMenuItem3.Image = My.Resources.Resources._1393540565_mute
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(179, 24)
        Me.ToolStripMenuItem3.Text = "Entbannen"
        '
        'KickenToolStripMenuItem
        '
        Me.KickenToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.KickenToolStripMenuItem.Enabled = False
        Me.KickenToolStripMenuItem.Image = My.Resources.Resources._1393540793_Delete
        Me.KickenToolStripMenuItem.Name = "KickenToolStripMenuItem"
        Me.KickenToolStripMenuItem.Size = New System.Drawing.Size(179, 24)
        Me.KickenToolStripMenuItem.Text = "Kicken"
        '
        'onlinelist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(324, 562)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "onlinelist"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "S!Prisma"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NachrichtSchreibenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LadebalkenrennenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents userNameItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MutenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KickenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowChatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HideChatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RDPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents StartFlashToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopFlashToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WichtigeNachrichtSchreibenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
End Class
