Option Strict Off
Option Explicit On

''' <summary>
''' The dialog edits GuideSettings directly, not a working copy. OK keeps the edits, and Cancel puts
''' back what was held when the form loaded.
''' </summary>
Friend Class GuideConfig_Form
    Inherits System.Windows.Forms.Form
    '=========================================================================================
    '   Module      :   GuideConfig_Form.vb
    '   Description :   Code-behind for GuideConfig.designer form object.
    '=========================================================================================
    Dim SaveGuideSettings As GuideSettingsStruct

    Private Sub GuideConfigForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        '************************************************************************************************
        ' read in the current guide settings
        '************************************************************************************************
        If GeneralPref.EnterToCloseForm Then 'pressing enter closes the form with OK
            ' The Enter key closes the dialog with OK only when the general preference asks for
            ' it.
            Me.AcceptButton = BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If

        SetFonts(CType(Me, ContainerControl)) 'set the font to be consistent
        SetFormStyles(Me, 0) 'set the Fathom form style
        ' Cancel assigns this snapshot back to GuideSettings. Every color pick, default load and
        ' ini read writes to GuideSettings while the dialog is open, so the snapshot must be taken
        ' before any of them can run.
        SaveGuideSettings = GuideSettings 'save for if cancel

        LoadGuideSettingToForm() 'load the current settings into the location and flow object
        ' This replaces the designer caption with the application name taken at run time.
        BTN_AppDefaults.Text = AppName.Trim + " &Default"
    End Sub

    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) Handles BTN_Cancel.Click
        '************************************************************************************************
        'Cancel also resets the settings as they were when form was opened
        '************************************************************************************************
        GuideSettings = SaveGuideSettings 'restore the general settings 
        ' BTN_Cancel also carries a Cancel DialogResult. The settings must be restored before the
        ' form closes, or the caller would see the edited values.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        '************************************************************************************************
        ' update the general settings object
        '************************************************************************************************
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' The color handlers have already written every choice into GuideSettings, so OK only
        ' closes with an OK result.
        TransferGuideSettingsFromForm() 'form the object from the form
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub TransferGuideSettingsFromForm()
        '************************************************************************************************
        'Form the settings object from the contents on the form. Nothing to do since color swatches
        ' all update to the object as selected
        '************************************************************************************************
    End Sub

    Private Sub LoadGuideSettingToForm()
        '************************************************************************************************
        ' Fill the form from the appropriate structure
        '************************************************************************************************
        Dim GuideSetting As GuideSettingsStruct = GuideSettings

        ' Each read-only text box serves as a swatch, and its BackColor shows the stored color.
        TXT_DirBubBackColor.BackColor = GuideSetting.DirectionBubbleBackColor
        TXT_DirBubTextColor.BackColor = GuideSetting.DirectionBubbleTextColor
        TXT_DirBubArrowColor.BackColor = GuideSetting.DirectionBubbleArrowColor

    End Sub

    Private Sub BTN_AppDefaults_Click(sender As Object, e As EventArgs) Handles BTN_AppDefaults.Click
        '************************************************************************************************
        ' Read in the Set general settings from the application resource file
        '************************************************************************************************
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' This overwrites GuideSettings in place, and Cancel still brings back the snapshot.
        ' LoadGuideSettingToForm runs afterward because it reads GuideSettings.
        SetGuideColorDefaults(GuideSettings)

        LoadGuideSettingToForm() 'load the current settings into the location object
        With BTN_OK
            ' Focus goes to OK so that Enter then accepts. It is skipped when OK is hidden or
            ' disabled, since such a control cannot take focus.
            If .Visible And .Enabled Then .Focus()
        End With
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub BTN_UserDefault_Click(sender As Object, e As EventArgs) Handles BTN_UserDefault.Click
        '************************************************************************************************
        ' Read in the Set general settings from the user default ini file settings
        '************************************************************************************************
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim IniPath As Integer = 0 ' just specifying the path to a known ini path, if zero then default path
        Read_INI_GuideSettings(IniPath) 'location

        ' The form is filled from GuideSettings, so it only shows the ini values if this runs
        ' after the read.
        LoadGuideSettingToForm() 'transfer to the form
        With BTN_OK
            If .Visible And .Enabled Then .Focus()
        End With
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub BTN_SaveAsDefaults_Click(sender As Object, e As EventArgs) Handles BTN_SaveAsDefaults.Click
        '************************************************************************************************
        ' Save the current object settings to the user ini file settings, previous ini settings are 
        ' erased
        '************************************************************************************************
        Dim MyReply As DialogResult
        Dim myMsg As String
        myMsg = "Setting current guide configuration as the default will erase all previous user" & _
                " default settings. Are you sure you want to change the user defaults?"
        MyReply = ShowMessage(myMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None,
                         MessageBoxDefaultButton.Button1, Nothing, Nothing)
        If MyReply = System.Windows.Forms.DialogResult.Yes Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' This writes the settings currently held, including picks not yet accepted. A later
            ' Cancel restores only GuideSettings in memory and does not undo the file.
            Write_INI_GuideSettings()
            With BTN_OK
                If .Visible And .Enabled Then .Focus()
            End With
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub BTN_SetDirBubBackColor_Click(sender As Object, e As EventArgs) Handles BTN_SetDirBubBackColor.Click
        '***************************************************************************************************************
        'set the direction bubble background color
        ' 9/14/06
        '***************************************************************************************************************
        Try
            Dim MyReply As DialogResult
            ' The color dialog belongs to FORMMDI and is shared, so it keeps whatever it was left
            ' with. Color and FullOpen are set on every use so it opens on this swatch's current
            ' color.
            With FORMMDI.CMDialogColor
                .Color = TXT_DirBubBackColor.BackColor
                .FullOpen = True
                MyReply = .ShowDialog
                ' Cancelling the picker leaves both the swatch and the setting unchanged.
                If MyReply = Windows.Forms.DialogResult.Cancel Then Exit Sub
                ' The swatch color and the setting are always set together, because the read-only
                ' text box's BackColor is the only display of the value.
                TXT_DirBubBackColor.BackColor = .Color
                GuideSettings.DirectionBubbleBackColor = .Color
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BTN_DirBubTextColor_Click(sender As Object, e As EventArgs) Handles BTN_DirBubTextColor.Click
        '***************************************************************************************************************
        'set the direction bubble text color
        ' 9/14/06
        '***************************************************************************************************************
        Try
            Dim MyReply As DialogResult
            With FORMMDI.CMDialogColor
                .Color = TXT_DirBubTextColor.BackColor
                .FullOpen = True
                MyReply = .ShowDialog
                If MyReply = Windows.Forms.DialogResult.Cancel Then Exit Sub
                TXT_DirBubTextColor.BackColor = .Color
                GuideSettings.DirectionBubbleTextColor = .Color
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BTN_DirBubArrowColor_Click(sender As Object, e As EventArgs) Handles BTN_DirBubArrowColor.Click
        '***************************************************************************************************************
        'set the direction bubble number/arrow color
        ' 9/14/06
        '***************************************************************************************************************
        Try
            Dim MyReply As DialogResult
            With FORMMDI.CMDialogColor
                .Color = TXT_DirBubArrowColor.BackColor
                .FullOpen = True
                MyReply = .ShowDialog
                If MyReply = Windows.Forms.DialogResult.Cancel Then Exit Sub
                TXT_DirBubArrowColor.BackColor = .Color
                GuideSettings.DirectionBubbleArrowColor = .Color
            End With
        Catch ex As Exception
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
