Imports systray1.vbAccelerator.Components.HotKey
Partial Public Class Form123
    Inherits systray1.vbAccelerator.Components.HotKey.HotKeyForm

    Dim count
    Dim hidepath
    Dim showpath

    Dim file_path
    Dim BrowseFolderDialog As New ClassBrowseFolder
    Dim password
    ''' <summary>
    ''' Latch used by check_false across calls. Once it is "false", a later "true" cannot reset it
    ''' for the life of the form.
    ''' </summary>
    Dim overall_demo_date = ""
    ''' <summary>
    ''' Holds "Visible" or "Hidden", as set by check_folderstate from the registry. set_folderstate
    ''' reads it to decide what to write, but never updates it, so check_folderstate must run again
    ''' before this value reflects a toggle.
    ''' </summary>
    Dim FolderState
    ''' <summary>
    ''' Decoded folder path, set by read_reg, hides and hides_silently through SimpleCrypt. shows
    ''' opens this path, so a successful read_reg or hides must run before shows.
    ''' </summary>
    Dim thepath

    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

    End Sub

    <System.STAThread()> _
    Public Shared Sub Main()
        Application.Run(New Form123)
    End Sub

    ''' <summary>
    ''' Startup sequence: check the OS, register and select the hiding engine, force the folder
    ''' hidden, pick the setup or login UI, decide whether the window shows, then check
    ''' registration. The outer Try discards any exception from these steps without a message.
    ''' </summary>
    Public Overloads Sub Form123_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            myFormLibrary.Form123 = Me
            Me.txtPassword2.Visible = False
            Me.Label2.Visible = False
            Me.specifypassword.Visible = False
            Me.selectfolder.Visible = False
            ' OS_Version returns Nothing for platforms it does not map. Nothing is unequal to both
            ' names, so those systems also get the unsupported message.
            If OS_Version() <> "Windows XP" And OS_Version() <> "Windows 2000" Then
                MsgBox("The operating system you are attempting to run this application is: " & OS_Version() & ". The only Operating systems supported for this application are Windows XP / 2000.")
                Application.Exit()
            End If
            txtPassword.Focus()
            ' Registers the ActiveX DLL from both usual Windows directories with /s, so the copy
            ' that is absent fails without a dialog. SetCurrentHidingEngine below is given the
            ' same identifier passed through /i.
            Shell("regsvr32 /i:B20A4E27-5B95-40eb-B4C5-476C07333122 c:\windows\HMFAx.dll /s", AppWinStyle.Hide)
            Shell("regsvr32 /i:B20A4E27-5B95-40eb-B4C5-476C07333122 c:\WINNT\HMFAx.dll /s", AppWinStyle.Hide)
            If AxHideMyFoldersAx2.SetCurrentHidingEngine("B20A4E27-5B95-40eb-B4C5-476C07333122") = False Then
                MsgBox("An issue seems to have occurred with the application. Please uninstall and re-install. If your folder is in a hidden state, it will unhide after all re-installation steps have been completed.")
            End If
            ' The registry state is read before any change so that FolderState reflects the
            ' previous session. If the folder was left visible, the next block records it as
            ' hidden and re-hides it without showing a dialog.
            check_folderstate()
            Me.Hide()
            Me.ShowInTaskbar = False
            Me.Opacity = 0

            Me.NotifyIcon1.Visible = False
            Me.Visible = False
            If FolderState = "Visible" Then
                ' set_folderstate writes the opposite of FolderState. With FolderState = "Visible"
                ' it stores "2000", the hidden marker, matching the hides_silently call that
                ' follows.
                set_folderstate()
                Try
                    hides_silently()
                Catch ex As Exception

                End Try
            End If
            ' Decides between first-run setup and login. It must come before the closebtn logic
            ' below, which depends on btnSave's visibility set here.
            check_initial_use()
            Dim objShell As Object
            objShell = CreateObject("WScript.Shell")
            Dim showAtStart As Object = objShell.RegRead("HKLM\Software\Stealth Software\II")
            ' Only the value "1" shows the window at start. btnSave_Click writes "0" after setup,
            ' so later launches stay hidden until the hotkey or tray icon is used.
            If showAtStart = "1" Then
                Me.Show()
                Me.ShowInTaskbar = True
                Me.Opacity = 100
            Else
                Me.Hide()
                Me.ShowInTaskbar = False
                Me.Opacity = 0
                Me.PictureBox1.Visible = False
                myFormLibrary.Form123.BackgroundImage = Me.PictureBox2.BackgroundImage
                Me.txtPassword.Location = New Point(32, 232)
                Me.enterpw.Location = New Point(32, 223)
                Me.btnmin.Visible = False
            End If
            ' During first-run setup btnSave is visible and the close button is withheld. The user
            ' can only leave setup by saving or by closing the application.
            If btnSave.Visible = True Then
                Me.closebtn.Visible = False
            Else
                Me.closebtn.Visible = True
            End If
            Try
                Dim objShell3 As Object
                objShell3 = CreateObject("WScript.Shell")
                Dim test3 As Object = objShell3.RegRead("HKLM\Software\Stealth Software\s501")
                ' Two stored values count as registered. The second one is also what
                ' check_demo_mode treats as the demo registration. A missing value makes RegRead
                ' throw and lands in the same exit path.
                If test3 <> "XBn7hsiasoi78*7" And test3 <> "XBn7hsiasoe78*7" Then
                    MsgBox("This product has not been registered and will now close. Please re-install application and register.")
                    Application.Exit()
                End If
            Catch ex As Exception
                MsgBox("This product has not been registered and will now close. Please re-install application and register.")
                Application.Exit()
            End Try

        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Maps Environment.OSVersion to a name. Win32Windows is split by minor version and Win32NT by
    ''' major version. For example, NT 5.1 gives "Windows XP". Any combination not listed leaves
    ''' Version unassigned.
    ''' </summary>
    Function OS_Version() As String
        Dim os As System.OperatingSystem = System.Environment.OSVersion

        Dim Version As String
        With os
            Select Case .Platform
                Case PlatformID.Win32Windows
                    Select Case .Version.Minor
                        Case 0
                            Version = "Windows 95"
                        Case 10
                            If .Version.Build = 2222 Then
                                Version = "Windows 98 Second Edition"
                            Else
                                Version = "Windows 98"
                            End If
                        Case 90
                            Version = "Windows Me"
                    End Select
                Case PlatformID.Win32NT
                    Select Case .Version.Major
                        Case 3
                            Version = "Windows NT 3.51"
                        Case 4
                            Version = "Windows NT 4.0"
                        Case 5
                            If .Version.Minor = 0 Then
                                Version = "Windows 2000"
                            ElseIf .Version.Minor = 1 Then
                                Version = "Windows XP"
                            ElseIf .Version.Minor = 2 Then
                                Version = "Windows Server 2003"
                            Else
                                Version = "Unknown Windows Version"
                            End If
                    End Select
            End Select
        End With
        Return Version
    End Function
    ''' <summary>
    ''' The chstr value equal to the setup marker means no password has been saved yet, so the setup
    ''' controls are shown. Otherwise it holds "HASH,encodedpath", the login controls are shown, and
    ''' Ctrl+Shift+Up is registered as the hotkey.
    ''' </summary>
    Sub check_initial_use()
        Dim objShell As Object
        objShell = CreateObject("WScript.Shell")
        password = objShell.RegRead("HKLM\Software\Stealth Software\chstr")
        If password = "==7s5d99ds852" Then
            Me.btnLogin.Visible = False
            Me.btnSave.Visible = True
            Me.txtPassword2.Visible = True
            Me.Label2.Visible = True
            Me.pwtext.Visible = True
            Me.enterpw.Visible = False
        Else
            Me.txtPassword2.Visible = False
            Me.Label2.Visible = False
            Me.btnSave.Visible = False
            Me.pwtext.Visible = False
            Me.enterpw.Visible = True
            AddHandler HotKeyPressed, AddressOf Me.hotKey_Pressed
            Dim hotKey1 As New HotKey("My HotKey", Keys.Up, _
                HotKey.HotKeyModifiers.Shift Or _
                HotKey.HotKeyModifiers.Control)

            HotKeys.Add(hotKey1)
        End If

    End Sub
    ''' <summary>
    ''' The registry value "1000" means visible. Any other value, including "2000", means hidden. If
    ''' the value is missing, the message ends in ": 3" and FolderState keeps its previous value.
    ''' </summary>
    Sub check_folderstate()
        Try
            Dim objShell As Object
            objShell = CreateObject("WScript.Shell")
            Dim state As Object = objShell.RegRead("HKLM\Software\Stealth Software\ATR")
            If state = "1000" Then
                FolderState = "Visible"
            Else
                FolderState = "Hidden"
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " : 3")
        End Try

    End Sub
    ''' <summary>
    ''' Toggles the stored state relative to the cached FolderState: "Visible" writes "2000" and
    ''' "Hidden" writes "1000". Callers invoke it after hiding or showing so the registry records
    ''' the new state.
    ''' </summary>
    Sub set_folderstate()
        If FolderState = "Visible" Then
            Dim objShell As Object
            objShell = CreateObject("WScript.Shell")
            objShell.RegWrite("HKLM\Software\Stealth Software\ATR", "2000")
        Else
            Dim objShell As Object
            objShell = CreateObject("WScript.Shell")
            objShell.RegWrite("HKLM\Software\Stealth Software\ATR", "1000")
        End If

    End Sub


    Private Sub EndApp(ByVal sender As Object, _
   ByVal e As System.EventArgs)
        Me.NotifyIcon1.Visible = False
        System.Windows.Forms.Application.Exit()
    End Sub

    Private Sub CloseApp(ByVal sender As Object, _
        ByVal e As System.EventArgs)

        Me.Hide()
        Me.ShowInTaskbar = False
    End Sub

    ''' <summary>
    ''' Detaches the handler added by check_initial_use or hide_folder. The HotKey entry itself
    ''' stays in the HotKeys collection.
    ''' </summary>
    Private Sub Form123_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        RemoveHandler HotKeyPressed, AddressOf Me.hotKey_Pressed
    End Sub
    ''' <summary>
    ''' The hotkey toggles: a visible folder is hidden and its state flipped, while a hidden folder
    ''' brings up the login window. The demo check runs after either branch, and any failure ends
    ''' the application.
    ''' </summary>
    Private Sub hotKey_Pressed(ByVal sender As Object, ByVal e As HotKeyPressedEventArgs)
        Me.Hide()
        Me.ShowInTaskbar = False
        Me.Opacity = 0
        check_folderstate()
        Me.txtPassword.Focus()
        Try
            If FolderState = "Visible" Then
                hides()
                set_folderstate()
            Else
                RestoreAndActivate()
                Me.Opacity = 100
                Me.PictureBox1.Visible = False
                myFormLibrary.Form123.BackgroundImage = Me.PictureBox2.BackgroundImage
                Me.txtPassword.Location = New Point(32, 232)
                Me.enterpw.Location = New Point(32, 223)
                Me.btnmin.Visible = False
                Me.closebtn.Visible = True
            End If
            check_demo_mode()
        Catch ex As Exception
            MsgBox("An error has occurred in this application and will no longer work. Please contact the distributor for more information." & ex.Message)

            Application.Exit()
        End Try


    End Sub

    ''' <summary>
    ''' Only the demo registration value triggers tracking. Each call appends today's date, encoded,
    ''' to d4a. For example, "a" followed by ",b" decodes as "a,b". check_dates then judges the
    ''' decoded list.
    ''' </summary>
    Sub check_demo_mode()
        Dim objShell As Object
        objShell = CreateObject("WScript.Shell")
        Dim test3 As Object = objShell.RegRead("HKLM\Software\Stealth Software\s501")
        If test3 = "XBn7hsiasoe78*7" Then
            Dim test2 As Object = objShell.RegRead("HKLM\Software\Stealth Software\d4a")
            If test2 <> "" Then
                ' SimpleCrypt maps each character on its own, so encoding the ", date" piece
                ' separately and later decoding the whole joined string gives the same result as
                ' joining plain text.
                objShell.RegWrite("HKLM\Software\Stealth Software\d4a", test2 & SimpleCrypt("," & Date.Today))
            Else
                objShell.RegWrite("HKLM\Software\Stealth Software\d4a", SimpleCrypt(Date.Today))
            End If
            If check_dates(SimpleCrypt(objShell.RegRead("HKLM\Software\Stealth Software\d4a"))) = "false" Then
                ' On expiry, hiding is disabled and the list cleared, as in shows, but the folder
                ' is not opened. The expired_demo form replaces this window.
                objShell.RegWrite("HKLM\Software\Main\tzpr", "jhc3h9")
                Dim mycls As New expired_demo
                Me.AxHideMyFoldersAx2.DisableHiding()
                Me.AxHideMyFoldersAx2.Clear()
                Dim IsHidingEnabled As Boolean
                IsHidingEnabled = AxHideMyFoldersAx2.IsHidingEnabled
                Me.AxHideMyFoldersAx2.Enabled = Not IsHidingEnabled
                'unhide
                Me.AxHideMyFoldersAx2.Enabled = IsHidingEnabled
                mycls.Show()
                Me.Hide()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Splits the decoded list on commas and compares every date with the first one. A gap of more
    ''' than two days, in either direction, latches "false" through check_false. For example,
    ''' "1/1,1/2,1/5" ends "false", because 1/5 is 4 days after 1/1. An empty input returns "true1".
    ''' </summary>
    Public Function check_dates(ByVal date_str) As Object
        Dim ovr_dates = "true1"
        If date_str <> "" Then
            Dim dates As Array = date_str.split(",")
            Dim x
            Dim xx
            Dim t As TimeSpan
            Dim y As Integer
            For x = 0 To dates.Length - 1
                If x = 0 Then
                    xx = dates(x)
                End If
                If Convert.ToDateTime(dates(x)) > Convert.ToDateTime(xx) Then
                    t = Convert.ToDateTime(dates(x)) - Convert.ToDateTime(xx)
                    y = t.Days
                    ' y.ToString is compared with the number 2 through late-bound conversion. A
                    ' gap of 3 days gives "3" > 2, which is True.
                    If y.ToString > 2 Then
                        ovr_dates = check_false("false")
                    Else
                        ovr_dates = check_false("true")
                    End If
                ElseIf Convert.ToDateTime(dates(x)) = Convert.ToDateTime(xx) Then
                    ovr_dates = check_false("true")
                ElseIf Convert.ToDateTime(dates(x)) < Convert.ToDateTime(xx) Then
                    t = Convert.ToDateTime(xx) - Convert.ToDateTime(dates(x))
                    y = t.Days
                    If y.ToString > 2 Then
                        ovr_dates = check_false("false")
                    Else
                        ovr_dates = check_false("true")

                    End If
                End If

            Next
        End If

        Return ovr_dates

    End Function
    ''' <summary>
    ''' Returns "false" when the input is "false", and also when the input is "true" but the latch
    ''' is already "false". Only a "true" arriving with no earlier "false" yields "true".
    ''' </summary>
    Function check_false(ByVal inp) As Object
        If inp = "true" And overall_demo_date = "false" Then
            overall_demo_date = "false"
        Else
            overall_demo_date = inp
        End If
        Return overall_demo_date
    End Function
    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        Me.read_reg()
        Me.txtPassword.Focus()
    End Sub
    ''' <summary>
    ''' Gives Base64 of MD5 over UTF-16 bytes. This is not the uppercase hex form that getMd5Hash
    ''' produces and that is stored in chstr, so the two outputs cannot be compared.
    ''' </summary>
    Private Function GenerateHash(ByVal SourceText As String) As String
        Dim Ue As New System.Text.UnicodeEncoding()
        Dim ByteSourceText() As Byte = Ue.GetBytes(SourceText)
        Dim Md5 As New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim ByteHash() As Byte = Md5.ComputeHash(ByteSourceText)
        Return Convert.ToBase64String(ByteHash)
    End Function
    ''' <summary>
    ''' Login check. chstr must hold at least two comma-separated parts: part 0 is the uppercase hex
    ''' MD5 of the password, and part 1 is the SimpleCrypt-encoded folder path.
    ''' </summary>
    Sub read_reg()
        Dim i As Integer
        Dim loc
        Dim pass
        Dim objShell As Object
        objShell = CreateObject("WScript.Shell")
        Dim stored As Object = objShell.RegRead("HKLM\Software\Stealth Software\chstr")
        Dim parts = stored.Split(",")
        ' Every pass of this loop assigns the same two elements, so afterwards pass is parts(0)
        ' and loc is parts(1), whatever the number of parts.
        For i = parts.getLowerbound(0) To parts.getupperbound(0)
            pass = parts(0)
            loc = parts(1)
        Next
        thepath = SimpleCrypt(loc)
        ' getMd5Hash yields lowercase hex. Uppercasing matches the form btnSave_Click stored, so
        ' equal passwords compare equal.
        Dim entered_pass = getMd5Hash(Me.txtPassword.Text).ToUpper
        If pass = entered_pass Then
            Me.txtPassword.Text = ""
            Me.Hide()
            Me.ShowInTaskbar = False
            Me.NotifyIcon1.Visible = True
            ' shows must run before set_folderstate. FolderState still holds "Hidden" from the
            ' last check, so set_folderstate writes "1000" and marks the folder visible.
            Me.shows()
            set_folderstate()
            Try
                file_path = SimpleCrypt(loc)
                Dim objDirectoryInfo As New System.IO.DirectoryInfo(file_path)
                If Not (objDirectoryInfo.Exists) Then
                    MsgBox("folder not found.")
                Else
                    Me.Hide()
                    Me.ShowInTaskbar = False
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Else
            Me.specifypassword.Visible = False
            Me.selectfolder.Visible = False
            Me.txtPassword.Text = ""
            Dim mycls As New invalid_password
            mycls.Show()
            Me.Hide()
            Me.ShowInTaskbar = False
        End If

    End Sub
    ''' <summary>
    ''' Disables hiding and clears the engine's item list, then opens the folder in Explorer if it
    ''' exists. The Enabled toggle ends with Enabled equal to IsHidingEnabled as read after
    ''' DisableHiding.
    ''' </summary>
    Sub shows()
        Me.AxHideMyFoldersAx2.DisableHiding()
        Me.AxHideMyFoldersAx2.Clear()
        Dim IsHidingEnabled As Boolean
        IsHidingEnabled = AxHideMyFoldersAx2.IsHidingEnabled
        Me.AxHideMyFoldersAx2.Enabled = Not IsHidingEnabled
        'unhide
        Me.AxHideMyFoldersAx2.Enabled = IsHidingEnabled
        If System.IO.Directory.Exists(thepath) Then Process.Start(thepath)

    End Sub
    ''' <summary>
    ''' Reads the encoded path from part 1 of chstr, decodes it, and hides it through the engine
    ''' with a trailing "*". The same pattern is added as an item after hiding is enabled. A missing
    ''' or one-part chstr is reported with ": 2".
    ''' </summary>
    Sub hides()
        Try
            Dim objShell As Object
            objShell = CreateObject("WScript.Shell")
            Dim loc
            Dim stored As Object = objShell.RegRead("HKLM\Software\Stealth Software\chstr")
            Dim parts = stored.Split(",")
            Dim i As Integer
            For i = parts.getLowerbound(0) To parts.getupperbound(0)
                loc = parts(1)


            Next
            thepath = SimpleCrypt(loc)
            ' For example, a decoded path of "C:\Docs\Private" becomes "C:\Docs\Private*", which
            ' is passed both to HideFile and to AddItem.
            Dim path = thepath + "*"
            AxHideMyFoldersAx2.HideFile(path)
            With AxHideMyFoldersAx2
                .EnableHiding()
                .AddItem(path, True)
            End With
            Dim mycls As New all_hidden
            mycls.Show()
            Me.NotifyIcon1.Visible = False
            Me.Hide()
            Me.ShowInTaskbar = False
            Me.Opacity = 0

            Me.Visible = False
            Me.txtPassword.Text = ""


        Catch ex As Exception
            MsgBox(ex.Message & ": 2")
        End Try
    End Sub
    ''' <summary>
    ''' Same hiding steps as hides, but with no confirmation form and with errors discarded. It is
    ''' used at startup, where the user is not expected to see anything.
    ''' </summary>
    Sub hides_silently()
        Try
            Dim objShell As Object
            objShell = CreateObject("WScript.Shell")
            Dim loc
            Dim stored As Object = objShell.RegRead("HKLM\Software\Stealth Software\chstr")
            Dim parts = stored.Split(",")
            Dim i As Integer
            For i = parts.getLowerbound(0) To parts.getupperbound(0)
                loc = parts(1)


            Next
            thepath = SimpleCrypt(loc)
            Dim path = thepath + "*"
            AxHideMyFoldersAx2.HideFile(path)
            With AxHideMyFoldersAx2
                .EnableHiding()
                .AddItem(path, True)
            End With
            Me.NotifyIcon1.Visible = False
            Me.Hide()
            Me.ShowInTaskbar = False
            Me.Opacity = 0

            Me.Visible = False
            Me.txtPassword.Text = ""


        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Final setup step. It registers the hotkey, since check_initial_use skipped this while the
    ''' password was unset, switches the UI to login mode, hides the folder, and records the state.
    ''' </summary>
    Sub hide_folder()
        Me.Hide()
        Me.ShowInTaskbar = False
        Me.Opacity = 0
        AddHandler HotKeyPressed, AddressOf Me.hotKey_Pressed
        Dim hotKey1 As New HotKey("My HotKey", Keys.Up, _
    HotKey.HotKeyModifiers.Shift Or _
    HotKey.HotKeyModifiers.Control)

        HotKeys.Add(hotKey1)
        Me.btnLogin.Visible = True
        Me.btnSave.Visible = False
        Me.specifypassword.Visible = False
        Me.selectfolder.Visible = False
        Me.txtPassword.Text = ""

        Me.hides()


        Me.NotifyIcon1.Visible = False
        ' FolderState was last read before setup. set_folderstate therefore writes the opposite of
        ' that cached value, not of what hides just did.
        Me.set_folderstate()
        Dim mycls As New all_set_up
        mycls.Show()
    End Sub
    ''' <summary>
    ''' Flips the high bit of each character. Codes below 128 get 128 added, and codes above 128 get
    ''' 128 subtracted. For example, "A" (65) becomes Chr(193), and encoding Chr(193) again gives
    ''' "A", so the same function both encodes and decodes.
    ''' </summary>
    Function SimpleCrypt(ByVal Text As String) As String
        Dim i As Integer
        Dim newLetter As String
        For i = 1 To Len(Text)
            If Asc(Mid(Text, i, 1)) < 128 Then
                newLetter = Asc(Mid(Text, i, 1)) + 128
            ElseIf Asc(Mid(Text, i, 1)) > 128 Then
                newLetter = Asc(Mid(Text, i, 1)) - 128
            End If
            Mid(Text, i, 1) = Chr(newLetter)
        Next
        SimpleCrypt = Text
    End Function
    ''' <summary>
    ''' Setup save. The password must be non-empty and typed the same twice. The user then picks a
    ''' folder, and the hash and encoded path are stored together in chstr before the folder is
    ''' hidden.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.txtPassword.Focus()
        If txtPassword.Text = "" Then
            specifypassword.Visible = True
        ElseIf txtPassword.Text = txtPassword2.Text Then
            selectfolder.Visible = True
            Me.AxHideMyFoldersAx2.DisableHiding()
            Dim IsHidingEnabled As Boolean
            IsHidingEnabled = AxHideMyFoldersAx2.IsHidingEnabled
            Me.AxHideMyFoldersAx2.Enabled = Not IsHidingEnabled
            AxHideMyFoldersAx2.Enabled = IsHidingEnabled

            'FOLDER DIALOG
            Dim res = BrowseFolderDialog.ShowDialog("Select the directory to set as your hidden folder. Hidden directory is restricted to the 'My Documents' folder. You will not be able to change this directory...")
            Dim folderEnd As String = ""
            ' "My Documents" is 12 characters long, so this takes the last folder name. For
            ' example, a selection ending "\My Documents" gives folderEnd = "My Documents" and
            ' triggers one more prompt.
            If res.Length >= 12 Then folderEnd = res.Substring(res.Length - 12)
            If res = "" Then
                res = BrowseFolderDialog.ShowDialog("Invalid directory. Please select folder to hide again.")
            ElseIf folderEnd = "My Documents" Then
                res = BrowseFolderDialog.ShowDialog("Invalid directory. You cannot select the 'My Documents' root folder. Please select a different folder...")
            End If
            ' Only the result of the second prompt is checked here. An empty string, or one still
            ' ending in "My Documents", skips saving, and the form stays in setup mode.
            If res <> "" And Not res.EndsWith("My Documents") Then
                Try
                    res = SimpleCrypt(res)
                    Dim objShell As Object
                    objShell = CreateObject("WScript.Shell")
                    ' Stored format is "UPPERHEX,encodedpath", the exact layout that read_reg,
                    ' hides and hides_silently split on the comma.
                    objShell.RegWrite("HKLM\Software\Stealth Software\chstr", getMd5Hash(txtPassword.Text).ToUpper + "," & res)
                    ' "0" keeps the window hidden on later launches, as checked in Form123_Load.
                    objShell.RegWrite("HKLM\Software\Stealth Software\II", "0")
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Exit Sub
                End Try
                res = SimpleCrypt(res)
                Dim mycls As New all_setup_1
                mycls.Show()
                hide_folder()

                Me.txtPassword2.Visible = False
                Me.Label2.Visible = False
                Me.pwtext.Visible = False
                Me.enterpw.Visible = True
            End If

        Else
            Dim mycls As New passwords_not_match
            mycls.Show()

        End If
    End Sub

    Private Sub closebtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles closebtn.Click
        Me.txtPassword.Text = ""
        Me.Visible = False
        Me.ShowInTaskbar = False
        Me.Hide()
    End Sub

    Private Sub btnmin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnmin.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        Get_rid_of_folder()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Get_rid_of_folder()
    End Sub
    ''' <summary>
    ''' Same toggle as hotKey_Pressed, used from the tray icon and its menu, but without the demo
    ''' check. Errors show ": 1" instead of closing the application.
    ''' </summary>
    Sub Get_rid_of_folder()
        Me.Hide()
        Me.ShowInTaskbar = False
        Me.Opacity = 0
        check_folderstate()
        Me.txtPassword.Focus()
        Try
            If FolderState = "Visible" Then
                hides()
                set_folderstate()
            Else
                RestoreAndActivate()
                Me.Opacity = 100
                Me.PictureBox1.Visible = False
                myFormLibrary.Form123.BackgroundImage = Me.PictureBox2.BackgroundImage
                Me.txtPassword.Location = New Point(32, 232)
                Me.enterpw.Location = New Point(32, 223)
                Me.btnmin.Visible = False
                Me.closebtn.Visible = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " : 1")
        End Try
    End Sub
    Function getMd5Hash(ByVal input As String) As String
        ' Create a new instance of the MD5 object.
        Dim md5Hasher As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()

        ' Convert the input string to a byte array and compute the hash.
        Dim data As Byte() = md5Hasher.ComputeHash(System.Text.Encoding.Default.GetBytes(input))


        ' Create a new Stringbuilder to collect the bytes
        ' and create a string.
        Dim sBuilder As New System.Text.StringBuilder()

        ' Loop through each byte of the hashed data 
        ' and format each one as a hexadecimal string.
        Dim i As Integer
        For i = 0 To data.Length - 1
            sBuilder.Append(data(i).ToString("x2"))
        Next i

        ' Return the hexadecimal string.
        Return sBuilder.ToString()
    End Function

    ''' <summary>
    ''' Shared reference to the running form, set in Form123_Load. The background-image swaps go
    ''' through it rather than through Me.
    ''' </summary>
    Public Class myFormLibrary
        Public Shared Form123 As Form
    End Class

End Class
