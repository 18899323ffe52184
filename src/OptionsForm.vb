Imports System
Imports System.IO


Public Class OptionsForm

    Public Sub New()
        InitializeComponent()
        ' Wired here with AddHandler; also giving the handler a Handles clause would make it run
        ' twice per click.
        AddHandler butAddShortcutToSendTo.Click, AddressOf butAddShortcutToSendTo_Click
    End Sub

    Private Sub OptionsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set tool tip texts
        ToolTips.SetToolTip(txtDefaultOpenFileFolder, "The default folder for opening and saving files" & vbCrLf & "(will be used at startup)")
        ToolTips.SetToolTip(grpLineStyles, "Select whether you want black and white" & vbCrLf & "dashed lines or coloured lines." & vbCrLf & "All currently open windows will be updated.")

        ' Set current options
        optMagnifierOnTop.Checked = Settings.MagnifierOnTop
        txtDefaultOpenFileFolder.Text = Settings.DefaultWorkingFolder
        ' When this sets Checked to True it raises CheckedChanged, which replaces the folder text
        ' set above with the current directory.
        chkUseShortcutStartInFolder.Checked = Settings.UseShortcutWorkingFolder
        butBrowseOpenFileFolder.Enabled = Not Settings.UseShortcutWorkingFolder

        grpSystemFolders.Hide()

        ' Set lines style to black or colour
        If Settings.UseColouredLines Then
            ' Indexes follow the Items order in the designer: 0 is dashed black and white, 1 is
            ' coloured.
            cmbLineStyle.SelectedIndex = 1
        Else
            cmbLineStyle.SelectedIndex = 0
        End If
        ' Set line thickness
        If Settings.LinesThin Then
            ' 0 is Thin and 1 is Thick, matching the Items order.
            cmbLineWidth.SelectedIndex = 0
        Else
            cmbLineWidth.SelectedIndex = 1
        End If

        ' Set Graphics window options
        txtGraphicsDefaultWidth.Text = Settings.GraphicsDefaultWidth.ToString
        txtGraphicsBitmapWidth.Text = Settings.BitmapWidth.ToString
        ' Set system resize property
        If Settings.SystemResize < 0 Then
            txtSystemResize.Text = "none"
        Else
            txtSystemResize.Text = Settings.SystemResize.ToString
        End If
        ' Set user default units
        cmbDefTempUnit.SelectedIndex = Settings.TempUnitDefault
        ' The pressure unit is hidden and SaveOptions never reads it.
        cmbDefPresUnit.Hide()
        lblDefPresUnit.Hide()
    End Sub

    Private Sub butBrowseOpenFileFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butBrowseOpenFileFolder.Click
        Dim folderDlg As New FolderBrowserDialog()
        folderDlg.SelectedPath = txtDefaultOpenFileFolder.Text
        If folderDlg.ShowDialog() = DialogResult.OK Then
            txtDefaultOpenFileFolder.Text = folderDlg.SelectedPath
        End If
    End Sub

    Public Sub SaveOptions()

        Dim bRefreshChildren As Boolean = False

        ' Owner must be a MainForm, or the CType here and below throws.
        If Settings.MagnifierOnTop <> optMagnifierOnTop.Checked Then
            ' Update settings
            Settings.MagnifierOnTop = optMagnifierOnTop.Checked
            ' And magnifier window if any
            CType(Owner, MainForm).UpdateMagnifierSettings()
        End If

        ' Save the initial working folder setting. Note that nothing is done with this setting
        ' if the user requires a shortcut start in folder... it only is read when the application
        ' starts (unless the user changes it from the Save and Open File Folder dialogs.)
        Settings.DefaultWorkingFolder = txtDefaultOpenFileFolder.Text

        ' Save the UseShortcutStartInFolder option
        Settings.UseShortcutWorkingFolder = chkUseShortcutStartInFolder.Checked

        ' Record selecting of Coloured lines
        If cmbLineStyle.SelectedIndex = 0 Then
            If Settings.UseColouredLines Then
                Settings.UseColouredLines = False
                bRefreshChildren = True
            End If
        ElseIf Not Settings.UseColouredLines Then
            Settings.UseColouredLines = True
            bRefreshChildren = True
        End If

        ' VALIDATION OF GRAPHICS SETTINGS
        ' Validate the entry in the graphics window width box
        With txtGraphicsDefaultWidth
            ' An invalid or out-of-range width is not saved; the box reverts to the stored value
            ' instead.
            If IsNumeric(.Text) AndAlso CInt(.Text) >= 400 AndAlso CInt(.Text) <= 1100 Then
                Settings.GraphicsDefaultWidth = CInt(.Text)
            Else
                .Text = Settings.GraphicsDefaultWidth.ToString
            End If
        End With

        With txtGraphicsBitmapWidth
            If IsNumeric(.Text) AndAlso CInt(.Text) >= 200 AndAlso CInt(.Text) <= 5000 Then
                Settings.BitmapWidth = CInt(.Text)
            Else
                .Text = Settings.BitmapWidth.ToString
            End If
        End With

        ' Record selecting of thin lines
        If cmbLineWidth.SelectedIndex = 0 Then
            If Not Settings.LinesThin Then
                Settings.LinesThin = True
                bRefreshChildren = True
            End If
        ElseIf Settings.LinesThin Then
            Settings.LinesThin = False
            bRefreshChildren = True
        End If

        ' VALIDATION OF SYSTEM RESIZE SETTING
        With txtSystemResize
            If IsNumeric(.Text) Then
                If CInt(.Text) >= 1 And CInt(.Text) <= 10000 Then
                    Settings.SystemResize = CInt(.Text)
                Else
                    ' Out-of-range numbers fall back to 100, not to the previous value; 0 or 20000
                    ' both become 100.
                    Settings.SystemResize = 100
                End If
                .Text = Settings.SystemResize.ToString
            Else
                ' Any non-numeric entry, such as "none" or an empty box, stores -1, which Load
                ' shows again as "none".
                Settings.SystemResize = -1
                .Text = "none"
            End If
        End With

        ' Get user default units
        Settings.TempUnitDefault = CType(cmbDefTempUnit.SelectedIndex, Units.Temperature.Unit)

        ' Redraw runs once, only when line style or width changed; the width boxes never trigger
        ' it.
        If bRefreshChildren Then
            CType(Owner, MainForm).RefreshAllChildWindows()
        End If

    End Sub

    ''' <summary>
    ''' This writes the setting straight away, so the change stays even if the dialog is then
    ''' cancelled.
    ''' </summary>
    Private Sub chkUseShortcutStartInFolder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseShortcutStartInFolder.CheckedChanged
        ' Update the app setting
        Settings.UseShortcutWorkingFolder = chkUseShortcutStartInFolder.Checked
        ' Disable Browse button when Shortcut start in folder is used
        butBrowseOpenFileFolder.Enabled = Not chkUseShortcutStartInFolder.Checked
        ' Show current folder
        If chkUseShortcutStartInFolder.Checked Then
            txtDefaultOpenFileFolder.Text = Directory.GetCurrentDirectory()
        Else
            txtDefaultOpenFileFolder.Text = Settings.DefaultWorkingFolder
        End If
    End Sub

    ''' <summary>
    ''' Puts a shortcut to the program in the user's SendTo folder, so that files sent to it are
    ''' opened.
    ''' </summary>
    Private Sub butAddShortcutToSendTo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim shell As Object = CreateObject("WScript.Shell")
        Dim link_name As String = Path.Combine(shell.SpecialFolders("SendTo"), "MELBEMEX Studio.lnk")
        Dim link As Object = shell.CreateShortcut(link_name)
        link.TargetPath = Application.ExecutablePath
        link.Save()
        MessageBoxInfo("A shortcut to MELBEMEX Studio has been added to the SendTo menu:" & vbNewLine & link_name)
    End Sub

End Class
