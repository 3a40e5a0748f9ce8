''' <summary>
''' Lets the user edit the Excel export settings held on ExcelExportMgr: Load fills the controls
''' from its current values, and OK writes the control states back through Accept before closing.
''' When the form object is created, the PreviousUserOptions field copies the same three settings.
''' Cancel calls Revert, which writes that copy back, so anything Accept applied since the form was
''' created is undone. Closing the form by any route disposes its controls.
''' </summary>
Class ExcelExportManagerOptions_Form
    Private Sub ExcelOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' When the preference is on, pressing Enter triggers BTN_OK, so Enter also goes through
        ' Accept and then closes.
        If ComponentData.GeneralPref.EnterToCloseForm Then Me.AcceptButton = Me.BTN_OK Else Me.AcceptButton = Nothing
        SetFormStyles(Me, 0)
        SetFonts(Me)
        CHK_OpenWhenAdding.Checked = ExcelExportMgr.OpenWhenAdding
        ' A value matching none of the three cases leaves the option buttons as they were set in
        ' the designer.
        Select Case ExcelExportMgr.ForExistingItems
            Case ExcelExportManager.ExcelExportExistingItemEnum.AddNewItem : OPT_ExistingAdd.Checked = True
            Case ExcelExportManager.ExcelExportExistingItemEnum.SelectExisting : OPT_ExistingSelect.Checked = True
            Case ExcelExportManager.ExcelExportExistingItemEnum.Ask : OPT_ExistingAsk.Checked = True
        End Select

        CHK_ExportGuide.Checked = ExcelExportMgr.ExportGuide
    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        Accept()
        Me.Close()
    End Sub

    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) Handles BTN_Cancel.Click
        ' -- Restore Previous State --
        Revert()
        Me.Close()
    End Sub

    Friend Sub Accept()
        ' -- Accept Changes --
        ExcelExportMgr.OpenWhenAdding = CHK_OpenWhenAdding.Checked
        ' Select Case True takes the first checked option in this order; if none is checked,
        ' ForExistingItems keeps its current value.
        Select Case True
            Case OPT_ExistingAdd.Checked : ExcelExportMgr.ForExistingItems = ExcelExportManager.ExcelExportExistingItemEnum.AddNewItem
            Case OPT_ExistingSelect.Checked : ExcelExportMgr.ForExistingItems = ExcelExportManager.ExcelExportExistingItemEnum.SelectExisting
            Case OPT_ExistingAsk.Checked : ExcelExportMgr.ForExistingItems = ExcelExportManager.ExcelExportExistingItemEnum.Ask
        End Select
        ExcelExportMgr.ExportGuide = CHK_ExportGuide.Checked
    End Sub

    Friend Sub Revert()
        ' -- Revert to Previous Options --
        ExcelExportMgr.OpenWhenAdding = PreviousUserOptions.OpenWhenAdding
        ExcelExportMgr.ForExistingItems = PreviousUserOptions.ForExistingItems
        ExcelExportMgr.ExportGuide = PreviousUserOptions.ExportGuide
    End Sub

    Private Sub FrmClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Any exception from disposing controls is swallowed, so it cannot stop the form from
            ' closing.
            CommonControls.DisposeControls(Me)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Initialized when the form is constructed, before Load runs, so it holds the settings as they
    ''' were before this form changed anything.
    ''' </summary>
    Private PreviousUserOptions As New PreviousOptions()
End Class
Class PreviousOptions
    Friend Sub New()
        ' Reads ExcelExportMgr directly, so that object must already exist when the form is
        ' constructed.
        OpenWhenAdding = ExcelExportMgr.OpenWhenAdding
        ForExistingItems = ExcelExportMgr.ForExistingItems
        ExportGuide = ExcelExportMgr.ExportGuide
    End Sub
    Friend Property OpenWhenAdding As Boolean
    Friend Property ForExistingItems As ExcelExportManager.ExcelExportExistingItemEnum
    Friend Property ExportGuide As Boolean
End Class
