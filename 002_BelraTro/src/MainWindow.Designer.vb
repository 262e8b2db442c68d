<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainWindow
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainWindow))
        Me.mi_main = New System.Windows.Forms.Label()
        Me.mi_moderation = New System.Windows.Forms.Label()
        Me.mi_entertainment = New System.Windows.Forms.Label()
        Me.cms_entertainment = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NyäToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZahlenratenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StadtLandFlussToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_main = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_einstellungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserlisteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreditsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Conversation = New System.Windows.Forms.RichTextBox()
        Me.ClientWritten = New System.Windows.Forms.TextBox()
        Me.cms_textbox = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BoldToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItalicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnderlinedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SchwarzToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GelbToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HellgrünToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HellblauToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrünToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlauToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BraunToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NormalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AkzentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.StandardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tmr_Marquee1 = New System.Windows.Forms.Timer(Me.components)
        Me.tmr_Marquee2 = New System.Windows.Forms.Timer(Me.components)
        Me.cms_moderation = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarqueeHelperToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms_entertainment.SuspendLayout()
        Me.cms_main.SuspendLayout()
        Me.cms_textbox.SuspendLayout()
        Me.cms_moderation.SuspendLayout()
        Me.SuspendLayout()
        '
        'mi_main
        '
        Me.mi_main.ForeColor = System.Drawing.SystemColors.GrayText
        Me.mi_main.Location = New System.Drawing.Point(6, 6)
        Me.mi_main.Name = "mi_main"
        Me.mi_main.Size = New System.Drawing.Size(80, 20)
        Me.mi_main.TabIndex = 0
        Me.mi_main.Text = "belratro"
        Me.mi_main.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mi_moderation
        '
        Me.mi_moderation.ForeColor = System.Drawing.SystemColors.GrayText
        Me.mi_moderation.Location = New System.Drawing.Point(86, 6)
        Me.mi_moderation.Name = "mi_moderation"
        Me.mi_moderation.Size = New System.Drawing.Size(80, 20)
        Me.mi_moderation.TabIndex = 1
        Me.mi_moderation.Text = "moderation"
        Me.mi_moderation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mi_entertainment
        '
        Me.mi_entertainment.ForeColor = System.Drawing.SystemColors.GrayText
        Me.mi_entertainment.Location = New System.Drawing.Point(166, 6)
        Me.mi_entertainment.Name = "mi_entertainment"
        Me.mi_entertainment.Size = New System.Drawing.Size(90, 20)
        Me.mi_entertainment.TabIndex = 2
        Me.mi_entertainment.Text = "entertainment"
        Me.mi_entertainment.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cms_entertainment
        '
        Me.cms_entertainment.BackColor = System.Drawing.Color.White
        Me.cms_entertainment.DropShadowEnabled = False
        Me.cms_entertainment.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!)
        Me.cms_entertainment.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.NyäToolStripMenuItem, Me.ZahlenratenToolStripMenuItem, Me.StadtLandFlussToolStripMenuItem})
        Me.cms_entertainment.Name = "cms_entertainment"
        Me.cms_entertainment.ShowImageMargin = False
        Me.cms_entertainment.Size = New System.Drawing.Size(164, 100)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripMenuItem1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripMenuItem1.ShortcutKeyDisplayString = ""
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(163, 24)
        Me.ToolStripMenuItem1.Text = "tetris"
        Me.ToolStripMenuItem1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripMenuItem1.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'NyäToolStripMenuItem
        '
        Me.NyäToolStripMenuItem.ForeColor = System.Drawing.SystemColors.GrayText
        Me.NyäToolStripMenuItem.Name = "NyäToolStripMenuItem"
        Me.NyäToolStripMenuItem.Size = New System.Drawing.Size(163, 24)
        Me.NyäToolStripMenuItem.Text = "ladebalkenrennen"
        '
        'ZahlenratenToolStripMenuItem
        '
        Me.ZahlenratenToolStripMenuItem.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ZahlenratenToolStripMenuItem.Name = "ZahlenratenToolStripMenuItem"
        Me.ZahlenratenToolStripMenuItem.Size = New System.Drawing.Size(163, 24)
        Me.ZahlenratenToolStripMenuItem.Text = "zahlenraten"
        '
        'StadtLandFlussToolStripMenuItem
        '
        Me.StadtLandFlussToolStripMenuItem.ForeColor = System.Drawing.SystemColors.GrayText
        Me.StadtLandFlussToolStripMenuItem.Name = "StadtLandFlussToolStripMenuItem"
        Me.StadtLandFlussToolStripMenuItem.Size = New System.Drawing.Size(163, 24)
        Me.StadtLandFlussToolStripMenuItem.Text = "stadt land fluss"
        '
        'cms_main
        '
        Me.cms_main.BackColor = System.Drawing.Color.White
        Me.cms_main.DropShadowEnabled = False
        Me.cms_main.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!)
        Me.cms_main.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem6, Me.tsmi_einstellungen, Me.UserlisteToolStripMenuItem, Me.ToolStripMenuItem5, Me.CreditsToolStripMenuItem})
        Me.cms_main.Name = "cms_entertainment"
        Me.cms_main.ShowImageMargin = False
        Me.cms_main.Size = New System.Drawing.Size(152, 170)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripMenuItem2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripMenuItem2.ShortcutKeyDisplayString = ""
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(151, 24)
        Me.ToolStripMenuItem2.Text = "datei versenden"
        Me.ToolStripMenuItem2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripMenuItem2.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'tsmi_einstellungen
        '
        Me.tsmi_einstellungen.ForeColor = System.Drawing.SystemColors.GrayText
        Me.tsmi_einstellungen.Name = "tsmi_einstellungen"
        Me.tsmi_einstellungen.Size = New System.Drawing.Size(151, 24)
        Me.tsmi_einstellungen.Text = "einstellungen"
        '
        'UserlisteToolStripMenuItem
        '
        Me.UserlisteToolStripMenuItem.ForeColor = System.Drawing.SystemColors.GrayText
        Me.UserlisteToolStripMenuItem.Name = "UserlisteToolStripMenuItem"
        Me.UserlisteToolStripMenuItem.Size = New System.Drawing.Size(151, 24)
        Me.UserlisteToolStripMenuItem.Text = "userliste"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(151, 24)
        Me.ToolStripMenuItem5.Text = "abmelden"
        '
        'CreditsToolStripMenuItem
        '
        Me.CreditsToolStripMenuItem.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CreditsToolStripMenuItem.Name = "CreditsToolStripMenuItem"
        Me.CreditsToolStripMenuItem.Size = New System.Drawing.Size(151, 24)
        Me.CreditsToolStripMenuItem.Text = "über"
        '
        'Conversation
        '
        Me.Conversation.BackColor = System.Drawing.Color.White
        Me.Conversation.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Conversation.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Conversation.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Conversation.HideSelection = False
        Me.Conversation.Location = New System.Drawing.Point(9, 60)
        Me.Conversation.Name = "Conversation"
        Me.Conversation.ReadOnly = True
        Me.Conversation.Size = New System.Drawing.Size(465, 459)
        Me.Conversation.TabIndex = 3
        Me.Conversation.Text = ""
        '
        'ClientWritten
        '
        Me.ClientWritten.BackColor = System.Drawing.Color.White
        Me.ClientWritten.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ClientWritten.ContextMenuStrip = Me.cms_textbox
        Me.ClientWritten.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!)
        Me.ClientWritten.Location = New System.Drawing.Point(12, 528)
        Me.ClientWritten.Name = "ClientWritten"
        Me.ClientWritten.Size = New System.Drawing.Size(460, 25)
        Me.ClientWritten.TabIndex = 4
        '
        'cms_textbox
        '
        Me.cms_textbox.BackColor = System.Drawing.Color.White
        Me.cms_textbox.DropShadowEnabled = False
        Me.cms_textbox.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!)
        Me.cms_textbox.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BoldToolStripMenuItem, Me.ItalicToolStripMenuItem, Me.UnderlinedToolStripMenuItem, Me.ToolStripMenuItem4, Me.ToolStripSeparator1, Me.SchwarzToolStripMenuItem, Me.RotToolStripMenuItem, Me.GelbToolStripMenuItem, Me.OrangeToolStripMenuItem, Me.HellgrünToolStripMenuItem, Me.HellblauToolStripMenuItem, Me.GrünToolStripMenuItem, Me.BlauToolStripMenuItem, Me.BraunToolStripMenuItem, Me.NormalToolStripMenuItem, Me.AkzentToolStripMenuItem, Me.ToolStripSeparator2, Me.StandardToolStripMenuItem})
        Me.cms_textbox.Name = "cms_textbox"
        Me.cms_textbox.ShowImageMargin = False
        Me.cms_textbox.Size = New System.Drawing.Size(156, 400)
        '
        'BoldToolStripMenuItem
        '
        Me.BoldToolStripMenuItem.Name = "BoldToolStripMenuItem"
        Me.BoldToolStripMenuItem.ShortcutKeyDisplayString = "B"
        Me.BoldToolStripMenuItem.Size = New System.Drawing.Size(155, 24)
        Me.BoldToolStripMenuItem.Text = "fett"
        '
        'ItalicToolStripMenuItem
        '
        Me.ItalicToolStripMenuItem.Name = "ItalicToolStripMenuItem"
        Me.ItalicToolStripMenuItem.ShortcutKeyDisplayString = "I"
        Me.ItalicToolStripMenuItem.Size = New System.Drawing.Size(155, 24)
        Me.ItalicToolStripMenuItem.Text = "kursiv"
        '
        'UnderlinedToolStripMenuItem
        '
        Me.UnderlinedToolStripMenuItem.Name = "UnderlinedToolStripMenuItem"
        Me.UnderlinedToolStripMenuItem.ShortcutKeyDisplayString = "U"
        Me.UnderlinedToolStripMenuItem.Size = New System.Drawing.Size(155, 24)
        Me.UnderlinedToolStripMenuItem.Text = "unterstrichen"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.ShortcutKeyDisplayString = "R"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(155, 24)
        Me.ToolStripMenuItem4.Text = "normal"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(152, 6)
        '
        'SchwarzToolStripMenuItem
        '
        Me.SchwarzToolStripMenuItem.Name = "SchwarzToolStripMenuItem"
        Me.SchwarzToolStripMenuItem.ShortcutKeyDisplayString = "0"
        Me.SchwarzToolStripMenuItem.Size = New System.Drawing.Size(155, 24)
        Me.SchwarzToolStripMenuItem.Text = "vordergrund"
        '
        'RotToolStripMenuItem
        '
        Me.RotToolStripMenuItem.Name = "RotToolStripMenuItem"
        Me.RotToolStripMenuItem.ShortcutKeyDisplayString = "1"
        Me.RotToolStripMenuItem.Size = New System.Drawing.Size(155, 24)
        Me.RotToolStripMenuItem.Text = "rot"
        '
        'GelbToolStripMenuItem
        '
        Me.GelbToolStripMenuItem.Name = "GelbToolStripMenuItem"
        Me.GelbToolStripMenuItem.ShortcutKeyDisplayString = "2"
        Me.GelbToolStripMenuItem.Size = New System.Drawing.Size(155, 24)
        Me.GelbToolStripMenuItem.Text = "gelb"
        '
        'OrangeToolStripMenuItem
        '
        Me.OrangeToolStripMenuItem.Name = "OrangeToolStripMenuItem"
        Me.OrangeToolStripMenuItem.ShortcutKeyDisplayString = "3"
        Me.OrangeToolStripMenuItem.Size = New System.Drawing.Size(155, 24)
        Me.OrangeToolStripMenuItem.Text = "orange"
        '
        'HellgrünToolStripMenuItem
        '
        Me.HellgrünToolStripMenuItem.Name = "HellgrünToolStripMenuItem"
        Me.HellgrünToolStripMenuItem.ShortcutKeyDisplayString = "4"
        Me.HellgrünToolStripMenuItem.Size = New System.Drawing.Size(155, 24)
        Me.HellgrünToolStripMenuItem.Text = "hellgrün"
        '
        'HellblauToolStripMenuItem
        '
        Me.HellblauToolStripMenuItem.Name = "HellblauToolStripMenuItem"
        Me.HellblauToolStripMenuItem.ShortcutKeyDisplayString = "5"
        Me.HellblauToolStripMenuItem.Size = New System.Drawing.Size(155, 24)
        Me.HellblauToolStripMenuItem.Text = "hellblau"
        '
        'GrünToolStripMenuItem
        '
        Me.GrünToolStripMenuItem.Name = "GrünToolStripMenuItem"
        Me.GrünToolStripMenuItem.ShortcutKeyDisplayString = "6"
        Me.GrünToolStripMenuItem.Size = New System.Drawing.Size(155, 24)
        Me.GrünToolStripMenuItem.Text = "grün"
        '
        'BlauToolStripMenuItem
        '
        Me.BlauToolStripMenuItem.Name = "BlauToolStripMenuItem"
        Me.BlauToolStripMenuItem.ShortcutKeyDisplayString = "7"
        Me.BlauToolStripMenuItem.Size = New System.Drawing.Size(155, 24)
        Me.BlauToolStripMenuItem.Text = "blau"
        '
        'BraunToolStripMenuItem
        '
        Me.BraunToolStripMenuItem.Name = "BraunToolStripMenuItem"
        Me.BraunToolStripMenuItem.ShortcutKeyDisplayString = "8"
        Me.BraunToolStripMenuItem.Size = New System.Drawing.Size(155, 24)
        Me.BraunToolStripMenuItem.Text = "braun"
        '
        'NormalToolStripMenuItem
        '
        Me.NormalToolStripMenuItem.Name = "NormalToolStripMenuItem"
        Me.NormalToolStripMenuItem.ShortcutKeyDisplayString = "9"
        Me.NormalToolStripMenuItem.Size = New System.Drawing.Size(155, 24)
        Me.NormalToolStripMenuItem.Text = "normal"
        '
        'AkzentToolStripMenuItem
        '
        Me.AkzentToolStripMenuItem.Name = "AkzentToolStripMenuItem"
        Me.AkzentToolStripMenuItem.ShortcutKeyDisplayString = "A"
        Me.AkzentToolStripMenuItem.Size = New System.Drawing.Size(155, 24)
        Me.AkzentToolStripMenuItem.Text = "akzent"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(152, 6)
        '
        'StandardToolStripMenuItem
        '
        Me.StandardToolStripMenuItem.Name = "StandardToolStripMenuItem"
        Me.StandardToolStripMenuItem.ShortcutKeyDisplayString = "E"
        Me.StandardToolStripMenuItem.Size = New System.Drawing.Size(155, 24)
        Me.StandardToolStripMenuItem.Text = "standard"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Semibold", 11.0!)
        Me.Label1.Location = New System.Drawing.Point(6, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(466, 19)
        Me.Label1.TabIndex = 5
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmr_Marquee1
        '
        Me.tmr_Marquee1.Enabled = True
        '
        'tmr_Marquee2
        '
        Me.tmr_Marquee2.Interval = 1000
        '
        'cms_moderation
        '
        Me.cms_moderation.BackColor = System.Drawing.Color.White
        Me.cms_moderation.DropShadowEnabled = False
        Me.cms_moderation.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!)
        Me.cms_moderation.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.MarqueeHelperToolStripMenuItem})
        Me.cms_moderation.Name = "cms_entertainment"
        Me.cms_moderation.ShowImageMargin = False
        Me.cms_moderation.Size = New System.Drawing.Size(166, 52)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripMenuItem3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripMenuItem3.ShortcutKeyDisplayString = ""
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(165, 24)
        Me.ToolStripMenuItem3.Text = "update hochladen"
        Me.ToolStripMenuItem3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripMenuItem3.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'MarqueeHelperToolStripMenuItem
        '
        Me.MarqueeHelperToolStripMenuItem.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MarqueeHelperToolStripMenuItem.Name = "MarqueeHelperToolStripMenuItem"
        Me.MarqueeHelperToolStripMenuItem.Size = New System.Drawing.Size(165, 24)
        Me.MarqueeHelperToolStripMenuItem.Text = "marquee helper"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(151, 24)
        Me.ToolStripMenuItem6.Text = "dateien"
        '
        'MainWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(484, 562)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ClientWritten)
        Me.Controls.Add(Me.Conversation)
        Me.Controls.Add(Me.mi_entertainment)
        Me.Controls.Add(Me.mi_moderation)
        Me.Controls.Add(Me.mi_main)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "MainWindow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "S!Prisma"
        Me.cms_entertainment.ResumeLayout(False)
        Me.cms_main.ResumeLayout(False)
        Me.cms_textbox.ResumeLayout(False)
        Me.cms_moderation.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mi_main As System.Windows.Forms.Label
    Friend WithEvents mi_moderation As System.Windows.Forms.Label
    Friend WithEvents mi_entertainment As System.Windows.Forms.Label
    Friend WithEvents cms_entertainment As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NyäToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZahlenratenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StadtLandFlussToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_main As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmi_einstellungen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Conversation As System.Windows.Forms.RichTextBox
    Friend WithEvents ClientWritten As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tmr_Marquee1 As System.Windows.Forms.Timer
    Friend WithEvents tmr_Marquee2 As System.Windows.Forms.Timer
    Friend WithEvents UserlisteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_moderation As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cms_textbox As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BoldToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItalicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnderlinedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SchwarzToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GelbToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OrangeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HellgrünToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HellblauToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GrünToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlauToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BraunToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NormalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AkzentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StandardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarqueeHelperToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreditsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem

End Class
