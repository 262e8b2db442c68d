Imports INILib

Public Class Form1

#Region "Variabeln"

    ''' <summary>
    ''' Holds the user configuration: [names] maps a user name to its id, and the sections numbers,
    ''' user, admin, prefix, color, bann, online and play are each keyed by that id.
    ''' </summary>
    Dim iniUser As New IniFile
    ''' <summary>
    ''' Holds the permission configuration: one section per group whose keys are rule names with
    ''' "True"/"False" values, plus a "def" section with rule descriptions and a "default" section
    ''' used to seed new groups.
    ''' </summary>
    Dim iniPermissions As New IniFile
    Dim pthUser As String
    Dim pthPermissions As String
    ''' <summary>
    ''' Gate for clbRules_ItemCheck: while False, check changes are not written back, so ShowRules
    ''' can fill the list without saving anything.
    ''' </summary>
    Dim frm_shown As Boolean = False
    Dim TT_Rule As New ToolTip
    ''' <summary>
    ''' getInputStr and getInputClr return this field after their modal dialog closes; nothing in
    ''' this class assigns it.
    ''' </summary>
    Public DialogResultStr As String

    ''' <summary>
    ''' These six values are passed unchanged to every RijndaelSimple Encrypt and Decrypt call, so a
    ''' stored password only decrypts with the same values it was encrypted with.
    ''' </summary>
    Dim passPhrase As String
    Dim saltValue As String
    Dim hashAlgorithm As String
    Dim passwordIterations As Integer
    Dim initVector As String
    Dim keySize As Integer

#End Region

#Region "Funktionen"

    ''' <summary>
    ''' Diese Routine wird aufgerufen, wenn die Form geladen wird.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim OFD_Users As New OpenFileDialog
        OFD_Users.Filter = "S!Prisma-Konfigurationen (*.festival)|*.festival"
        OFD_Users.Title = "Benutzerkonfiguration laden"

        ' Cancelling either dialog ends the application; Exit Sub stops the rest of Load from
        ' running with no file loaded.
        If OFD_Users.ShowDialog = Windows.Forms.DialogResult.OK Then
            iniUser.LoadFile(OFD_Users.FileName)
            pthUser = OFD_Users.FileName
        Else
            Application.Exit()
            Exit Sub
        End If

        Dim OFD_Permissions As New OpenFileDialog
        OFD_Permissions.Filter = "S!Prisma-Konfigurationen (*.festival)|*.festival"
        OFD_Permissions.Title = "Rechtekonfiguration laden"

        If OFD_Permissions.ShowDialog = Windows.Forms.DialogResult.OK Then
            iniPermissions.LoadFile(OFD_Permissions.FileName)
            pthPermissions = OFD_Permissions.FileName
        Else
            Application.Exit()
            Exit Sub
        End If

        ' Set before the first ShowData call below, because ShowData decrypts the password with
        ' them.
        passPhrase = "YOUR_PASSPHRASE"
        saltValue = "YOUR_SALT_VALUE"
        hashAlgorithm = "SHA1"
        passwordIterations = 2
        initVector = "YOUR_16_CHAR_IV_"
        keySize = 256

        cbxUser.Items.Clear()
        cbxGroups.Items.Clear()
        newuser.ComboBox1.Items.Clear()

        For Each kvp As IniFileKeyValuePair In iniUser.Sections.Item("names").KeyValues
            ' Comparing a String with Nothing in VB treats Nothing as an empty string, so this
            ' skips both null and empty keys.
            If Not kvp.Key = Nothing Then
                cbxUser.Items.Add(kvp.Key)
            End If
        Next

        For Each sec As IniFileSection In iniPermissions.Sections
            ' "def" and "default" are support sections rather than groups, so they are kept out of
            ' both group lists.
            If Not sec.SectionName = "def" AndAlso Not sec.SectionName = "default" Then
                cbxGroups.Items.Add(sec.SectionName)
                newuser.ComboBox1.Items.Add(sec.SectionName)
            End If
        Next

        ' Needs at least one entry in [names]. Setting SelectedIndex next raises
        ' cbxGroups_SelectedIndexChanged, which calls ShowRules for the first group.
        ShowData(cbxUser.Items(0).ToString)
        cbxGroups.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Zeigt die Daten des Benutzers mit dem Namen 'User' an
    ''' </summary>
    ''' <param name="User">Der Name des Benutzers (Schlüssel in [names])</param>
    Public Sub ShowData(ByVal User As String)
        ' The name is resolved to an id once, and every other field is looked up by that id.
        lblId.Text = GetValue("names", User)
        lblPassword.Text = RijndaelSimple.Decrypt(GetValue("user", lblId.Text), passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
        lblGroup.Text = GetValue("admin", lblId.Text)
        ' The user's own name is shown as "<N>": for name "Max" and prefix "[Admin] Max" the label
        ' reads "[Admin] <N>". lblPrefix_Click reverses this substitution.
        lblPrefix.Text = GetValue("prefix", lblId.Text).Replace(User, "<N>")
        lblColor.Text = GetValue("color", lblId.Text)
        lblColor.ForeColor = Color.FromName(lblColor.Text)
        lblState.Text = GetValue("bann", lblId.Text).Replace("True", "gebannt").Replace("False", "nicht gebannt")
    End Sub

    ''' <summary>
    ''' Zeigt die Rechte der Gruppe 'group' an
    ''' </summary>
    ''' <param name="Group">Die Gruppe z.B. 'default' </param>
    Public Sub ShowRules(ByVal Group As String)
        ' SetItemCheckState raises ItemCheck for each item, so saving is suppressed until the list
        ' is rebuilt.
        frm_shown = False
        clbRules.Items.Clear()
        For Each kvp As IniFileKeyValuePair In iniPermissions.Sections.Item(Group).KeyValues
            If Not kvp.Key = Nothing Then
                clbRules.Items.Add(kvp.Key)
                If kvp.Value = "True" Then
                    ' IndexOf returns the first matching item, which is the one just added as long
                    ' as rule names in a section are distinct.
                    clbRules.SetItemCheckState(clbRules.Items.IndexOf(kvp.Key), CheckState.Checked)
                Else
                    clbRules.SetItemCheckState(clbRules.Items.IndexOf(kvp.Key), CheckState.Unchecked)
                End If
            End If
        Next
        frm_shown = True
    End Sub

    ''' <summary>
    ''' Gibt den Wert von der Sektion inklusive des übergebenen Keys zurück
    ''' </summary>
    ''' <param name="Section">Die Sektion in welcher der zu suchende Key liegt</param>
    ''' <param name="Key">Der Key, wessen Wert benötigt wird</param>
    ''' <returns>Gibt den Wert des übergebenen Keys der übergebenen Sektion zurück</returns>
    Public Function GetValue(ByVal Section As String, ByVal Key As String) As String
        ' Reads only iniUser; permission values are read directly from iniPermissions elsewhere.
        GetValue = iniUser.Sections.Item(Section).KeyValues.Item(Key).Value.ToString
    End Function

    ''' <summary>
    ''' ComboBox 'Wählen Sie eine Gruppe' wurde geändert
    ''' </summary>
    Private Sub cbxGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxGroups.SelectedIndexChanged
        ShowRules(cbxGroups.Items.Item(cbxGroups.SelectedIndex).ToString)
    End Sub

    ''' <summary>
    ''' ComboBox 'Wählen Sie einen Benutzer' wurde geändert
    ''' </summary>
    Private Sub cbxUser_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxUser.SelectedIndexChanged
        ShowData(cbxUser.Items.Item(cbxUser.SelectedIndex).ToString)
    End Sub

    ''' <summary>
    ''' CheckedListBox der Rechte wurde geändert
    ''' </summary>
    Private Sub clbRules_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clbRules.ItemCheck
        If frm_shown = True Then
            ' NewValue "Checked" becomes "True" and "Unchecked" becomes "False", the same strings
            ' ShowRules reads. Each toggle saves the whole permission file at once.
            iniPermissions.Sections(cbxGroups.Items(cbxGroups.SelectedIndex).ToString).KeyValues(clbRules.Items(e.Index).ToString).Value = e.NewValue.ToString.Replace("Unchecked", "False").Replace("Checked", "True")
            iniPermissions.Save(pthPermissions)
        End If
    End Sub

    ''' <summary>
    ''' ListIndex von clbRules wurde geändert
    ''' </summary>
    Private Sub clbRules_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clbRules.SelectedIndexChanged
        ' The tooltip text is the entry in the "def" section whose key is the selected rule name.
        If clbRules.SelectedIndex <> -1 Then TT_Rule.SetToolTip(clbRules, iniPermissions.Sections("def").KeyValues(clbRules.Items(clbRules.SelectedIndex).ToString).Value)
    End Sub

    ''' <summary>
    ''' Passwort soll geändert werden
    ''' </summary>
    Private Sub lblPassword_Click(sender As Object, e As EventArgs) Handles lblPassword.Click
        ' The new input is encrypted with the shared parameters before it is stored.
        iniUser.Sections("user").KeyValues(lblId.Text).Value = RijndaelSimple.Encrypt(getInputStr, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
        iniUser.Save(pthUser)
        ' ShowData expects a name, so the id in lblId is mapped back to a name through [numbers].
        ShowData(GetValue("numbers", lblId.Text))

    End Sub

    ''' <summary>
    ''' Gibt die Benutzereingabe wieder
    ''' </summary>
    ''' <returns>Benutzereingabe</returns>
    Public Function getInputStr() As String
        InputString.ShowDialog()

        Return DialogResultStr
    End Function

    ''' <summary>
    ''' Gibt die Benutzerauswahl wieder
    ''' </summary>
    ''' <returns>Benutzerauswahl</returns>
    Public Function getInputClr() As String
        selectcolor.ShowDialog()

        Return DialogResultStr
    End Function

    ''' <summary>
    ''' Prefix soll geändert werden
    ''' </summary>
    Private Sub lblPrefix_Click(sender As Object, e As EventArgs) Handles lblPrefix.Click
        ' "<N>" in the input becomes the user's name: for name "Max", input "[Mod] <N>" is stored
        ' as "[Mod] Max".
        iniUser.Sections("prefix").KeyValues(lblId.Text).Value = getInputStr.Replace("<N>", GetValue("numbers", lblId.Text))
        iniUser.Save(pthUser)
        ShowData(GetValue("numbers", lblId.Text))
    End Sub

    ''' <summary>
    ''' Name soll geändert werden
    ''' </summary>
    Private Sub lblId_Click(sender As Object, e As EventArgs) Handles lblId.Click
        Dim tmp As String = getInputStr()
        ' A rename touches two places: the [names] key whose value is this id, and the [numbers]
        ' value for the id.
        For Each kvp As IniFileKeyValuePair In iniUser.Sections.Item("names").KeyValues
            If kvp.Value = lblId.Text Then
                kvp.Key = tmp
            End If
        Next
        iniUser.Sections("numbers").KeyValues(lblId.Text).Value = tmp
        iniUser.Save(pthUser)

        ' The list is rebuilt because the old name is still an item.
        cbxUser.Items.Clear()

        For Each kvp As IniFileKeyValuePair In iniUser.Sections.Item("names").KeyValues
            If Not kvp.Key = Nothing Then
                cbxUser.Items.Add(kvp.Key)
            End If
        Next
        ShowData(GetValue("numbers", lblId.Text))

    End Sub

    ''' <summary>
    ''' Gruppe soll gewechselt werden
    ''' </summary>
    Private Sub lblGroup_Click(sender As Object, e As EventArgs) Handles lblGroup.Click
        ' No prompt is shown: the user gets whichever group is currently selected in cbxGroups.
        iniUser.Sections("admin").KeyValues(lblId.Text).Value = cbxGroups.Items(cbxGroups.SelectedIndex).ToString
        iniUser.Save(pthUser)
        ShowData(GetValue("numbers", lblId.Text))

    End Sub

    ''' <summary>
    ''' Farbe soll geändert werden
    ''' </summary>
    Private Sub lblColor_Click(sender As Object, e As EventArgs) Handles lblColor.Click
        iniUser.Sections("color").KeyValues(lblId.Text).Value = getInputClr()
        iniUser.Save(pthUser)
        ShowData(GetValue("numbers", lblId.Text))

    End Sub

    ''' <summary>
    ''' Gibt die ID des letzten Benutzers plus eins zurück
    ''' </summary>
    ''' <returns>ID des letzten Benutzers plus eins</returns>
    Public Function GetLastPlusOne() As String
        Dim tmp As Integer = 0
        Dim tmp2 As Integer
        Dim tmp3 As String = String.Empty
        ' Takes the highest numeric key in [user]. Integer.Parse throws if any non-empty key is
        ' not a number.
        For Each kvp As IniFileKeyValuePair In iniUser.Sections.Item("user").KeyValues
            If Not kvp.Key = Nothing Then
                If Integer.Parse(kvp.Key) > tmp Then
                    tmp = Integer.Parse(kvp.Key)
                End If
            End If
        Next
        tmp = tmp + 1
        ' Left-pads with zeros to four characters. For a maximum of 12 the result is 13, padded to
        ' "0013"; for an empty section it is "0001". Values of five or more digits get no padding.
        tmp2 = (4 - tmp.ToString.Length)
        Do Until tmp2 <= 0
            tmp3 = tmp3 & "0"
            tmp2 = tmp2 - 1
        Loop
        tmp3 = tmp3 & tmp.ToString
        GetLastPlusOne = tmp3

    End Function

    ''' <summary>
    ''' Erstellt den Benutzer mit den übergebenen Werten
    ''' </summary>
    Public Sub CreateUser(ByVal id As String, ByVal prefix As String, ByVal name As String, ByVal password As String, ByVal group As String, ByVal colour As String)
        Dim user As New IniFileKeyValuePair
        Dim number As New IniFileKeyValuePair
        Dim name2 As New IniFileKeyValuePair
        Dim admin As New IniFileKeyValuePair
        Dim bann As New IniFileKeyValuePair
        Dim color As New IniFileKeyValuePair
        Dim online As New IniFileKeyValuePair
        Dim prefix2 As New IniFileKeyValuePair
        Dim play As New IniFileKeyValuePair

        ' Each section gets one entry keyed by the id, except [names], which is keyed by the name
        ' so ShowData can find the id.
        user.Key = id
        user.Value = RijndaelSimple.Encrypt(password, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
        number.Key = id
        number.Value = name
        prefix2.Key = id
        ' "<N>" in the prefix is replaced by the name here, which matches the form that
        ' lblPrefix_Click stores.
        prefix2.Value = prefix.Replace("<N>", name)
        name2.Key = name
        name2.Value = id
        admin.Key = id
        admin.Value = group
        bann.Key = id
        ' New users start not banned, not online and not playing.
        bann.Value = "False"
        color.Key = id
        color.Value = colour
        online.Key = id
        online.Value = "False"
        play.Key = id
        play.Value = "False"

        iniUser.Sections.Item("user").KeyValues.Add(user)
        iniUser.Sections.Item("numbers").KeyValues.Add(number)
        iniUser.Sections.Item("names").KeyValues.Add(name2)
        iniUser.Sections.Item("admin").KeyValues.Add(admin)
        iniUser.Sections.Item("bann").KeyValues.Add(bann)
        iniUser.Sections.Item("color").KeyValues.Add(color)
        iniUser.Sections.Item("online").KeyValues.Add(online)
        iniUser.Sections.Item("prefix").KeyValues.Add(prefix2)
        iniUser.Sections.Item("play").KeyValues.Add(play)

        ' All nine sections are written in a single save once every entry has been added.
        iniUser.Save(pthUser)

        newuser.Close()

        MessageBox.Show("Der Benutzer " & name & " (ID: " & id & ") wurde erfolgreich erstellt.", "Fertig", MessageBoxButtons.OK, MessageBoxIcon.Information)

        cbxUser.Items.Clear()
        For Each kvp As IniFileKeyValuePair In iniUser.Sections.Item("names").KeyValues
            If Not kvp.Key = Nothing Then
                cbxUser.Items.Add(kvp.Key)
            End If
        Next

        ' lblId still holds the id displayed before creation, so this re-displays that user rather
        ' than the new one.
        ShowData(GetValue("numbers", lblId.Text))

    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' Button zum erstellen eines Benutzers gedrückt
    ''' </summary>
    Private Sub btnAddUser_Click(sender As Object, e As EventArgs) Handles btnAddUser.Click
        ' The id is assigned before ShowDialog so the dialog can use it while it is open.
        newuser.id = GetLastPlusOne()
        newuser.ShowDialog()
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Aktiviert die Rules CheckedListBox
    ''' </summary>
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Once the form is shown, rule check changes are saved to disk.
        frm_shown = True
    End Sub

#End Region

    Private Sub btnAddGroup_Click(sender As Object, e As EventArgs) Handles btnAddGroup.Click
        Dim group As String = getInputStr()
        ' The new group's section is seeded with the KeyValues of the "default" section.
        Dim sec As New IniFileSection(iniPermissions, group, iniPermissions.Sections("default").KeyValues)
        iniPermissions.Sections.Add(sec)
        iniPermissions.Save(pthPermissions)

        cbxGroups.Items.Clear()
        newuser.ComboBox1.Items.Clear()
        For Each sec2 As IniFileSection In iniPermissions.Sections
            If Not sec2.SectionName = "def" AndAlso Not sec2.SectionName = "default" Then
                cbxGroups.Items.Add(sec2.SectionName)
                newuser.ComboBox1.Items.Add(sec2.SectionName)
            End If
        Next
        ' Selecting index 0 shows the rules of the first group in the rebuilt list.
        cbxGroups.SelectedIndex = 0

    End Sub

End Class
