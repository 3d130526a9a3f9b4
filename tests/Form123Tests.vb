Imports System.Reflection
Imports Microsoft.Win32
Imports systray1.vbAccelerator.Components.HotKey

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each job of the program, driven through Form123 as it starts and as its controls raise their events.
''' The registry values are the installer's; s501 is never written, so every start ends at the licence gate.
''' </summary>
Public Class Form123Tests
    Implements IDisposable

    ''' <summary>
    ''' Settings key under HKLM that Start fills and Dispose deletes, so each test starts from an
    ''' empty key.
    ''' </summary>
    Private Const SettingsKey As String = "Software\Stealth Software"
    ''' <summary>
    ''' Written to chstr in place of a password record when Start is given Nothing.
    ''' </summary>
    Private Const FirstRunMarker As String = "==7s5d99ds852"
    Private Const WM_HOTKEY As Integer = &H312

    ''' <summary>
    ''' A fresh folder for each test instance, which Stored uses as the set-up folder; Dispose
    ''' removes it without recursion, so it must still be empty then.
    ''' </summary>
    Private ReadOnly folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    ''' <summary>
    ''' Polls every 200 ms, which also runs inside a modal window's message loop, so the blocked
    ''' call on the test thread can return.
    ''' </summary>
    Private ReadOnly modalCloser As New Timer With {.Interval = 200}

    Public Sub New()
        ' Closes the message boxes and dialogs a user would answer; a folder dialog asked again takes its root folder.
        AddHandler modalCloser.Tick, Sub()
                                         ' ToList copies the modal forms first, because closing
                                         ' one changes Application.OpenForms during the loop.
                                         For Each open As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
                                             Dim tree = open.Controls.OfType(Of TreeView).FirstOrDefault()
                                             ' A folder dialog is recognised by its tree plus an
                                             ' "Invalid directory" label; every other modal form
                                             ' is simply closed, which counts as cancelling it.
                                             If tree IsNot Nothing AndAlso open.Controls.OfType(Of Label).Any(Function(l) l.Text.StartsWith("Invalid directory")) Then
                                                 tree.SelectedNode = tree.Nodes(0)
                                                 open.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                             Else
                                                 open.Close()
                                             End If
                                         Next
                                     End Sub
        modalCloser.Start()
    End Sub

    ''' <summary>
    ''' The timer is disposed first so it stops answering windows; the forms are disposed next, then
    ''' the registry key (missing is allowed) and the folder.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        modalCloser.Dispose()
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
            open.Dispose()
        Next
        Registry.LocalMachine.DeleteSubKeyTree(SettingsKey, False)
        IO.Directory.Delete(folder)
    End Sub

    ''' <summary>
    ''' Shows Form123 with the password set up for the folder (Nothing: the first-run marker).
    ''' </summary>
    Private Function Start(ByVal password As String, ByVal atr As String, Optional ByVal ii As String = "0") As Form123
        ' The form is made before the values are written because Stored needs its hashing and
        ' encryption; Show comes last so the start reads the finished values.
        Dim form As New Form123
        SetValue("chstr", If(password Is Nothing, FirstRunMarker, Stored(form, password)))
        SetValue("ATR", atr)
        SetValue("II", ii)
        form.Show()
        Return form
    End Function

    Private Function Stored(ByVal form As Form123, ByVal password As String, Optional ByVal path As String = Nothing) As String
        ' Record format: the uppercased MD5 hash of the password, a comma, then the form's
        ' SimpleCrypt of the path, which defaults to the test folder.
        Return form.getMd5Hash(password).ToUpper() & "," & form.SimpleCrypt(If(path, folder))
    End Function

    Private Shared Sub SetValue(ByVal name As String, ByVal value As String)
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(SettingsKey)
            key.SetValue(name, value)
        End Using
    End Sub

    Private Shared Function GetValue(ByVal name As String) As Object
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(SettingsKey)
            ' A value that is absent comes back as Nothing.
            Return key.GetValue(name)
        End Using
    End Function

    Private Shared Function IsOpen(Of T As Form)() As Boolean
        Return Application.OpenForms.OfType(Of T)().Any()
    End Function

    Private Shared Sub Raise(ByVal target As Object, ByVal onEvent As String)
        ' Calls the protected On method by reflection with empty args; an exception thrown inside
        ' reaches the caller wrapped in TargetInvocationException.
        target.GetType().GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(target, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Sub SendHotKey(ByVal form As HotKeyForm, ByVal id As Integer)
        ' Puts the id in WParam as Windows does; invoking Form's WndProc dispatches virtually, so
        ' HotKeyForm's override handles it.
        Dim m As Message = Message.Create(IntPtr.Zero, WM_HOTKEY, New IntPtr(id), IntPtr.Zero)
        GetType(Form).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, New Object() {m})
    End Sub

    <Fact>
    Public Sub Start_HidesAFolderLeftVisible_AndShowsTheLoginScreenWithItsHotKey()
        Dim form = Start("secret", "1000")

        Assert.True(form.AxHideMyFoldersAx2.IsHidingEnabled)
        Assert.Equal("2000", GetValue("ATR"))
        Assert.True(form.btnLogin.Visible)
        Assert.False(form.btnSave.Visible)
        ' Id 1 is the first key added to HotKeys, since the collection numbers ids from 1.
        Assert.NotNull(form.HotKeys.FromId(1))
        Assert.Equal(New Point(32, 232), form.txtPassword.Location)
    End Sub

    <Fact>
    Public Sub Start_OnFirstRun_ShowsTheSetupScreen()
        Dim form = Start(Nothing, "2000")

        Assert.True(form.txtPassword2.Visible)
        Assert.True(form.btnSave.Visible)
        Assert.False(form.btnLogin.Visible)
        ' On a first run no hot key has been added yet.
        Assert.Null(form.HotKeys.FromId(1))
    End Sub

    <Fact>
    Public Sub Save_AsksForAPasswordAndForTheSameOneTwice()
        Dim form = Start(Nothing, "1000")

        ' Both boxes are still empty, so the first Save only asks for a password.
        Raise(form.btnSave, "OnClick")
        Assert.True(form.specifypassword.Visible)

        form.txtPassword.Text = "one"
        form.txtPassword2.Text = "two"
        Raise(form.btnSave, "OnClick")
        Assert.True(IsOpen(Of passwords_not_match)())

        ' The folder dialog, cancelled, asks again: the folder chosen then is saved and hidden.
        form.txtPassword2.Text = "one"
        Raise(form.btnSave, "OnClick")
        ' The timer picks the dialog's first tree node, the My Documents root, so that path is
        ' what chstr holds.
        Assert.Equal(Stored(form, "one", Environment.GetFolderPath(Environment.SpecialFolder.Personal)), GetValue("chstr"))
        Assert.True(form.AxHideMyFoldersAx2.IsHidingEnabled)
    End Sub

    <Fact>
    Public Sub HideFolder_AfterSetup_HidesTheFolderThroughTheEngine()
        Dim form = Start(Nothing, "1000")
        ' The record is written after the start, so the start saw a first run and hide_folder then
        ' sees a set-up folder.
        SetValue("chstr", Stored(form, "secret"))
        Assert.False(form.AxHideMyFoldersAx2.IsHidingEnabled)

        form.hide_folder()

        Assert.True(form.AxHideMyFoldersAx2.IsHidingEnabled)
        Assert.Equal("2000", GetValue("ATR"))
        Assert.True(IsOpen(Of all_hidden)())
        Assert.True(IsOpen(Of all_set_up)())
        Assert.NotNull(form.HotKeys.FromId(1))
    End Sub

    <Fact>
    Public Sub HotKey_HidesAVisibleFolder_OrBringsUpTheLoginWindow()
        Dim form = Start("secret", "2000", ii:="1")
        ' ATR is overwritten after the start, so the first key press meets a folder that is
        ' visible again.
        SetValue("ATR", "1000")

        SendHotKey(form, 1)
        Assert.True(form.AxHideMyFoldersAx2.IsHidingEnabled)
        Assert.Equal("2000", GetValue("ATR"))

        ' Before the second press the login window uses the 156 layout; the press switches it to
        ' the 232 layout.
        Assert.Equal(New Point(32, 156), form.txtPassword.Location)
        SendHotKey(form, 1)
        Assert.Equal(New Point(32, 232), form.txtPassword.Location)
        Assert.True(form.closebtn.Visible)
        Assert.Equal("2000", GetValue("ATR"))
    End Sub

    <Fact>
    Public Sub Login_RefusesAWrongPassword_AndUnhidesForTheRightOne()
        Dim form = Start("secret", "1000")

        form.txtPassword.Text = "wrong"
        Raise(form.btnLogin, "OnClick")
        Assert.True(IsOpen(Of invalid_password)())
        Assert.True(form.AxHideMyFoldersAx2.IsHidingEnabled)

        form.txtPassword.Text = "secret"
        ' Mono 6.8 cannot shell-open a folder: Process.Start in shows() throws here, after the engine's part.
        Dim thrown = Assert.Throws(Of TargetInvocationException)(Sub() Raise(form.btnLogin, "OnClick"))
        ' Every assert after this one checks work done before the exception, so the unhiding is
        ' already finished.
        Assert.IsType(Of ComponentModel.Win32Exception)(thrown.InnerException)
        Assert.False(form.AxHideMyFoldersAx2.IsHidingEnabled)
        Assert.True(form.NotifyIcon1.Visible)
        Assert.Equal("", form.txtPassword.Text)

        ' A folder moved since setup is reported missing, not shell-opened.
        SetValue("chstr", Stored(form, "secret", folder & "-moved"))
        ' The moved path does not exist; this Raise is expected not to throw, while the tray icon
        ' stays shown.
        form.txtPassword.Text = "secret"
        Raise(form.btnLogin, "OnClick")
        Assert.True(form.NotifyIcon1.Visible)
    End Sub

    <Fact>
    Public Sub Tray_HidesAVisibleFolder_OrBringsUpTheLoginWindow()
        Dim form = Start("secret", "2000", ii:="1")
        SetValue("ATR", "1000")

        ' Double-clicking the tray icon acts like the hot key: it hides a visible folder.
        Raise(form.NotifyIcon1, "OnDoubleClick")
        Assert.True(form.AxHideMyFoldersAx2.IsHidingEnabled)
        Assert.Equal("2000", GetValue("ATR"))

        ' The menu item brings up the login window without changing ATR.
        form.MenuItem1.PerformClick()
        Assert.Equal(New Point(32, 232), form.txtPassword.Location)
        Assert.Equal("2000", GetValue("ATR"))
    End Sub

    <Fact>
    Public Sub CloseAndMinimise_ClearThePasswordAndMinimise()
        Dim form = Start("secret", "2000", ii:="1")

        form.txtPassword.Text = "typed"
        ' Close clears what was typed in the password box.
        Raise(form.closebtn, "OnClick")
        Assert.Equal("", form.txtPassword.Text)

        Raise(form.btnmin, "OnClick")
        Assert.Equal(FormWindowState.Minimized, form.WindowState)
    End Sub

    <Fact>
    Public Sub CheckDates_ExpiresAfterTwoDays_AndStaysExpired()
        Using form As New Form123
            ' A two-day span gives "true" and a longer one "false"; the first span then still
            ' gives "false", so expiry sticks.
            Assert.Equal("true", form.check_dates("2026-12-01,2026-12-02"))
            Assert.Equal("false", form.check_dates("2026-12-01,2026-12-05"))
            Assert.Equal("false", form.check_dates("2026-12-01,2026-12-02"))
        End Using
    End Sub

    <Fact>
    Public Sub HotKeyForm_RaisesThePrintScreenEvents()
        Using form As New HotKeyForm
            Dim raised As New List(Of String)
            AddHandler form.PrintDesktopPressed, Sub() raised.Add("desktop")
            AddHandler form.PrintWindowPressed, Sub() raised.Add("window")

            ' The ids go straight to WndProc without any registration, since it checks the
            ' negative ids before the collection.
            SendHotKey(form, -2)
            SendHotKey(form, -1)

            Assert.Equal({"desktop", "window"}, raised)
        End Using
    End Sub
End Class
