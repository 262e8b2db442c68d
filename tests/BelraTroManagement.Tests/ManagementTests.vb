Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports BelraTro_Management
Imports INILib
Imports Xunit

' Runs the program's Form1 (the default instance, as the program starts it) on temporary copies of the
' sample files; a timer answers the dialogs it opens as a user would.
Public Class ManagementTests
    Implements IDisposable

    Private ReadOnly temp As String = Path.Combine(Path.GetTempPath(), "mgmt" & Guid.NewGuid().ToString("N"))
    Private ReadOnly userFile As String = Path.Combine(temp, "user.festival")
    Private ReadOnly permissionsFile As String = Path.Combine(temp, "permissions.festival")
    Private ReadOnly frm As Form1

    Public Sub New()
        Dim dir As String = Path.GetDirectoryName(GetType(ManagementTests).Assembly.Location)
        While Not File.Exists(Path.Combine(dir, "BelraTro.slnx"))
            dir = Path.GetDirectoryName(dir)
        End While
        Directory.CreateDirectory(temp)
        File.Copy(Path.Combine(dir, "001_prismServer", "data", "user.festival"), userFile)
        File.Copy(Path.Combine(dir, "001_prismServer", "data", "permissions.festival"), permissionsFile)
        frm = Global.BelraTro_Management.My.MyProject.Forms.Form1
        Answer(frm, Sub(d) OpenFile(d, userFile), Sub(d) OpenFile(d, permissionsFile))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim forms = Global.BelraTro_Management.My.MyProject.Forms
        For Each f As Form In {frm, forms.InputString, forms.selectcolor, forms.newuser}
            f.Dispose()
        Next
        Directory.Delete(temp, True)
    End Sub

    ''' <summary>Shows Form1 or clicks target while a timer answers each dialog that comes up, in turn.</summary>
    Private Shared Sub Answer(target As Control, ParamArray answers As Action(Of Form)())
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim seen As New List(Of Form)
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   Dim dlg As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
                                   If dlg Is Nothing OrElse TypeOf dlg Is Form1 OrElse seen.Contains(dlg) OrElse pending.Count = 0 Then Return
                                   seen.Add(dlg)
                                   dlg.BeginInvoke(pending.Dequeue(), dlg)
                               End Sub
            t.Start()
            If TypeOf target Is Form1 Then
                CType(target, Form).Show()
            ElseIf target.Enabled Then
                GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
            End If
        End Using
        Assert.Empty(pending)
    End Sub

    Private Shared Sub OpenFile(dlg As Form, name As String)
        Dim box As Control = All(dlg).First(Function(c) TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)
        box.Text = name
        CType(dlg.AcceptButton, Button).PerformClick()
    End Sub

    Private Shared Iterator Function All(parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each k As Control In All(c)
                Yield k
            Next
        Next
    End Function

    Private Shared Function Typed(text As String) As Action(Of Form)
        Return Sub(d)
                   CType(d, InputString).txtInput.Text = text
                   CType(d, InputString).btnOK.PerformClick()
               End Sub
    End Function

    Private Shared Function Saved(file As String, section As String, key As String) As String
        Dim ini As New IniFile
        ini.LoadFile(file)
        Return ini.Sections(section).KeyValues(key).Value
    End Function

    ''' <summary>The password as the server's login (Module1) reads it: decrypted with the server's keys.</summary>
    Private Function ServerPassword(id As String) As String
        Return RijndaelSimple.Decrypt(Saved(userFile, "user", id), "YOUR_PASSPHRASE", "YOUR_SALT_VALUE", "SHA1", 2, "YOUR_16_CHAR_IV_", 256)
    End Function

    <Fact>
    Public Sub OpensBothFilesAndShowsFirstUserAndGroup()
        Assert.Equal({"Anna", "Bernd", "Clara", "Monitor"}, frm.cbxUser.Items.Cast(Of String)())
        Assert.Equal("0001", frm.lblId.Text)
        Assert.Equal("admin", frm.cbxGroups.Text)
        Assert.Equal({"***"}, frm.clbRules.CheckedItems.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub PickedUserShowsDataWithDecryptedPassword()
        frm.cbxUser.SelectedItem = "Bernd"
        Assert.Equal({"0002", "user2", "user", "<N> [<T>]:", "Blue", "nicht gebannt"},
                     {frm.lblId.Text, frm.lblPassword.Text, frm.lblGroup.Text, frm.lblPrefix.Text, frm.lblColor.Text, frm.lblState.Text})
    End Sub

    <Fact>
    Public Sub ClickedValuesAreChangedAndSaved()
        frm.cbxUser.SelectedItem = "Bernd"
        Answer(frm.lblPassword, Typed("neu2"))
        Assert.Equal("neu2", ServerPassword("0002"))
        Answer(frm.lblPrefix, Typed("[<N>]:"))
        Assert.Equal("[Bernd]:", Saved(userFile, "prefix", "0002"))
        Answer(frm.lblColor, Sub(d)
                                 CType(d, selectcolor).cbxColors.SelectedItem = "Orange"
                                 CType(d, selectcolor).btnOK.PerformClick()
                             End Sub)
        Assert.Equal("Orange", Saved(userFile, "color", "0002"))
        frm.cbxGroups.SelectedItem = "admin"
        Answer(frm.lblGroup)
        Assert.Equal("admin", Saved(userFile, "admin", "0002"))
        Answer(frm.lblId, Typed("Bert"))
        Assert.Equal({"Bert", "0002"}, {Saved(userFile, "numbers", "0002"), Saved(userFile, "names", "Bert")})
        Assert.Equal({"0002", "neu2", "admin", "Orange"}, {frm.lblId.Text, frm.lblPassword.Text, frm.lblGroup.Text, frm.lblColor.Text})
    End Sub

    <Fact>
    Public Sub NewUserGetsNextIdAndIsSaved()
        Answer(frm.btnAddUser, Sub(d)
                                   Dim dlg As newuser = CType(d, newuser)
                                   dlg.txtName.Text = "Dora"
                                   dlg.txtPassword.Text = "user4"
                                   dlg.ComboBox1.SelectedItem = "user"
                                   dlg.cbxColor.SelectedItem = "Purple"
                                   dlg.btnOK.PerformClick()
                               End Sub, Sub(d) d.Close())
        Assert.Equal({"Dora", "0004", "user", "Purple", "Dora [<T>]:", "False"},
                     {Saved(userFile, "numbers", "0004"), Saved(userFile, "names", "Dora"), Saved(userFile, "admin", "0004"),
                      Saved(userFile, "color", "0004"), Saved(userFile, "prefix", "0004"), Saved(userFile, "bann", "0004")})
        Assert.Equal("user4", ServerPassword("0004"))
        Assert.Contains("Dora", frm.cbxUser.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub TickedRuleAndAddedGroupAreSaved()
        frm.clbRules.SetItemChecked(0, False) ' as Space does on the list right after the start, with no rule picked
        Assert.Equal("False", Saved(permissionsFile, "admin", "***"))
        frm.cbxGroups.SelectedItem = "user"
        frm.clbRules.SelectedItem = "BCA"
        frm.clbRules.SetItemChecked(frm.clbRules.SelectedIndex, True)
        Assert.Equal("True", Saved(permissionsFile, "user", "BCA"))
        Answer(frm.btnAddGroup, Typed("gast"))
        Assert.Equal("False", Saved(permissionsFile, "gast", "BCA"))
        Assert.Equal({"admin", "gast", "user"}, frm.cbxGroups.Items.Cast(Of String)())
    End Sub

End Class
