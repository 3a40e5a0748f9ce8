' Lets the user edit a chart text annotation in place. On load, the form saves the annotation's
' current settings and fills its controls from the live annotation. After that, most control
' handlers write straight to the annotation, so the chart shows each change as it is made. The
' loaded flag stops those handlers from writing back while the controls are being filled. OK wraps
' the annotation in a new CGraphSetFormat.Annotation for Graph.LastAnnotation; Cancel restores the
' saved settings and, for a new annotation, removes it from the graph's annotation collection.
#Region "Imports"

Imports DevExpress.XtraCharts
Imports System.Windows.Forms
Imports System.Drawing

#End Region ' Imports

Friend Class GraphAnnotation_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must be set before the form loads, because Load reads it with no null check.
    ''' </summary>
    Friend Property CurrentLabel() As TextAnnotation
    ''' <summary>
    ''' When true, the Delete button is hidden and Cancel removes the annotation from the graph
    ''' instead of keeping it.
    ''' </summary>
    Friend Property IsNew() As Boolean
    ''' <summary>
    ''' The Old* fields hold the settings captured at load, which ResetLabel writes back.
    ''' </summary>
    Dim OldFont As Font, oldtext As String = ""
    Dim OldBorderStyle As CustomBorder
    Dim OldShapeKind As ShapeKind
    Dim OldBorderColor As Color, OldBorderThickness As Integer, OldTextAlign As StringAlignment, OldBackColor As Color, OldForeColor As Color, OldConnectorStyle As AnnotationConnectorStyle
    ''' <summary>
    ''' Holds the font picked in the font dialog; SaveLabel writes this value rather than reading
    ''' one from a control.
    ''' </summary>
    Dim CurrentFont As Font
    ''' <summary>
    ''' Stays false while LoadLabel fills the controls, so that selection, value and key handlers do
    ''' not copy control values back into the annotation. LoadLabel sets it to true as its last
    ''' step.
    ''' </summary>
    Dim loaded As Boolean

    Private Sub GraphLabelEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Enter closes the form through OK only when the user preference asks for it.
        If ComponentData.GeneralPref.EnterToCloseForm Then
            AcceptButton = cmdOK
        Else
            AcceptButton = Nothing
        End If

        SetFonts(Me)

        ' The ampersand makes D the access key of the button.
        BTN_AppDefaults.Text = AppName.Trim() & " &Default"
        ' Both combos are bound to their enums before LoadLabel tries to select values in them.
        cmbBorderStyle.BindEnum(GetType(ShapeKind))
        cmbConnectorStyle.BindEnum(GetType(AnnotationConnectorStyle))

        ' The settings are captured before LoadLabel runs and before any handler can change the
        ' annotation.
        oldtext = CurrentLabel.Text
        OldTextAlign = CurrentLabel.TextAlignment
        OldFont = CurrentLabel.Font
        CurrentFont = CurrentLabel.Font
        OldBorderStyle = CurrentLabel.Border
        OldShapeKind = CurrentLabel.ShapeKind
        OldBorderColor = CurrentLabel.Border.Color
        OldBorderThickness = CurrentLabel.Border.Thickness
        OldBackColor = CurrentLabel.BackColor
        OldForeColor = CurrentLabel.TextColor
        OldConnectorStyle = CurrentLabel.ConnectorStyle

        If IsNew Then
            cmdDelete.Visible = False
        End If

        LoadLabel()

    End Sub

    ''' <summary>
    ''' Copies the annotation into the controls. Each colour button shows its colour as the
    ''' background, with IdealTextColor choosing readable text on it. Callers that reload set loaded
    ''' to false first.
    ''' </summary>
    Sub LoadLabel()
        txtLabel.Text = CurrentLabel.Text
        txtLabel.Font = CurrentLabel.Font
        txtLabel.BackColor = CurrentLabel.BackColor
        txtLabel.ForeColor = CurrentLabel.TextColor
        SetAlignButtons()

        ' Selecting an item raises SelectedIndexChanged, but loaded is still false here, so the
        ' handler returns without writing.
        cmbBorderStyle.RENVEVIAListSetSelectedItem(CurrentLabel.ShapeKind, True)

        cmdBorderColor.BackColor = CurrentLabel.Border.Color
        cmdBorderColor.ForeColor = CodeBase.JunctionImages.IdealTextColor(CurrentLabel.Border.Color)

        cmdBackColor.BackColor = CurrentLabel.BackColor
        cmdBackColor.ForeColor = CodeBase.JunctionImages.IdealTextColor(CurrentLabel.BackColor)

        cmdTextColor.BackColor = CurrentLabel.TextColor
        cmdTextColor.ForeColor = CodeBase.JunctionImages.IdealTextColor(CurrentLabel.TextColor)
        tbBorderThick.Value = CurrentLabel.Border.Thickness

        cmbConnectorStyle.RENVEVIAListSetSelectedItem(CurrentLabel.ConnectorStyle, True)
        loaded = True
    End Sub

    ''' <summary>
    ''' Clears all three align buttons to Control, then marks the one that matches with the
    ''' ScrollBar colour and copies the alignment to the textbox. For example, Far lights the right
    ''' button and sets HorizontalAlignment.Right.
    ''' </summary>
    Sub SetAlignButtons()
        cmdAlignCenter.BackColor = System.Drawing.SystemColors.Control
        cmdAlignLeft.BackColor = System.Drawing.SystemColors.Control
        cmdAlignRight.BackColor = System.Drawing.SystemColors.Control
        Select Case CurrentLabel.TextAlignment
            Case StringAlignment.Center
                cmdAlignCenter.BackColor = System.Drawing.SystemColors.ScrollBar
                txtLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            Case StringAlignment.Far
                cmdAlignRight.BackColor = System.Drawing.SystemColors.ScrollBar
                txtLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            Case StringAlignment.Near
                cmdAlignLeft.BackColor = System.Drawing.SystemColors.ScrollBar
                txtLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        End Select
    End Sub

    ''' <summary>
    ''' Copies only text, font, border colour and thickness; the colour, alignment, shape and
    ''' connector handlers already write their values live.
    ''' </summary>
    Sub SaveLabel()
        CurrentLabel.Text = txtLabel.Text
        CurrentLabel.Font = CurrentFont
        CurrentLabel.Border.Color = cmdBorderColor.BackColor
        CurrentLabel.Border.Thickness = tbBorderThick.Value
    End Sub

    ''' <summary>
    ''' If any assignment throws, the rest are skipped and the error is ignored, but the controls
    ''' are still reloaded from whatever the annotation now holds.
    ''' </summary>
    Sub ResetLabel()
        Try
            CurrentLabel.Text = oldtext
            CurrentLabel.Font = OldFont
            CurrentLabel.Border.Color = OldBorderColor
            CurrentLabel.BackColor = OldBackColor
            CurrentLabel.Border.Thickness = OldBorderThickness
            CurrentLabel.TextColor = OldForeColor
            CurrentLabel.TextAlignment = OldTextAlign
            CurrentLabel.ConnectorStyle = OldConnectorStyle
            CurrentLabel.ShapeKind = OldShapeKind
        Catch ex As Exception

        End Try
        ' Clears the flag so that reloading the controls does not trigger write-backs.
        loaded = False
        LoadLabel()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The handlers have already changed the annotation, so OK only records it and closes.
        Graph.LastAnnotation = New CGraphSetFormat.Annotation(CurrentLabel)
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Settings are restored first. Then, for a new annotation, it is dropped from the graph's
        ' collection and CurrentLabel is left as Nothing after the form closes.
        ResetLabel()
        If IsNew Then
            FORMGraph.GRA_Data.Annotations.Remove(CurrentLabel)
            CurrentLabel = Nothing

        End If
        Me.Close()
    End Sub

    Private Sub txtLabel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLabel.KeyPress
    End Sub

    Private Sub txtLabel_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLabel.KeyUp
        If Not loaded Then Return
        ' Pushes the text on each key release, so the chart follows typing.
        CurrentLabel.Text = txtLabel.Text
    End Sub

    Private Sub cmdFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFont.Click

        ' The dialog opens showing the current font. On OK, the annotation, the tracked font and
        ' the textbox all take the chosen font; any error is shown to the user and the handler
        ' exits.
        Dim dialog As FontDialog = New FontDialog
        dialog.Font = CurrentFont
        Try

            If dialog.ShowDialog() = DialogResult.OK Then
                CurrentLabel.Font = dialog.Font
                CurrentFont = dialog.Font
                txtLabel.Font = dialog.Font
            End If

        Catch ex As Exception
            ShowMessage(ex, Me, "") : Exit Sub
        End Try

    End Sub

    Private Sub cmbBorderStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBorderStyle.SelectedIndexChanged
        If Not loaded Then Return
        ' SelectedValue is an Object and is converted to ShapeKind when assigned.
        CurrentLabel.ShapeKind = cmbBorderStyle.SelectedValue
    End Sub

    Private Sub cmdBorderColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBorderColor.Click
        Dim ColorDialog1 As New ColorDialog
        ColorDialog1.Color = CurrentLabel.Border.Color
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            CurrentLabel.Border.Color = ColorDialog1.Color
            cmdBorderColor.BackColor = ColorDialog1.Color
            cmdBorderColor.ForeColor = CodeBase.JunctionImages.IdealTextColor(ColorDialog1.Color)

        End If
    End Sub


    Private Sub tbBorderThick_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBorderThick.ValueChanged


        If Not loaded Then Return
        Try
            ' Thickness never goes below 1: a slider value of 0 gives 1, and 3 stays 3.
            If tbBorderThick.Value < 1 Then
                CurrentLabel.Border.Thickness = 1
            Else
                CurrentLabel.Border.Thickness = tbBorderThick.Value
            End If
        Catch ex As Exception
        End Try
    End Sub


    Private Sub cmdBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackColor.Click
        Dim ColorDialog1 As New ColorDialog
        ColorDialog1.Color = CurrentLabel.BackColor
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            CurrentLabel.BackColor = ColorDialog1.Color
            txtLabel.BackColor = ColorDialog1.Color
            cmdBackColor.BackColor = ColorDialog1.Color
            cmdBackColor.ForeColor = CodeBase.JunctionImages.IdealTextColor(ColorDialog1.Color)
        End If

    End Sub

    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ResetLabel()
    End Sub

    Private Sub cmdAlignLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAlignLeft.Click
        CurrentLabel.TextAlignment = StringAlignment.Near
        ' Only left alignment also turns on AutoSize; centre and right leave it as it is.
        CurrentLabel.AutoSize = True
        SetAlignButtons()

    End Sub

    Private Sub cmdAlignCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAlignCenter.Click
        CurrentLabel.TextAlignment = StringAlignment.Center
        SetAlignButtons()
    End Sub

    Private Sub cmdAlignRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAlignRight.Click
        CurrentLabel.TextAlignment = StringAlignment.Far
        SetAlignButtons()
    End Sub

    Private Sub cmdTextColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTextColor.Click
        Dim ColorDialog1 As New ColorDialog
        ColorDialog1.Color = CurrentLabel.TextColor
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            CurrentLabel.TextColor = ColorDialog1.Color
            txtLabel.ForeColor = ColorDialog1.Color
            cmdTextColor.BackColor = ColorDialog1.Color
            cmdTextColor.ForeColor = CodeBase.JunctionImages.IdealTextColor(ColorDialog1.Color)

        End If
    End Sub

    ''' <summary>
    ''' Resets font (to the form's font), colours, thickness and alignment to fixed values: black
    ''' border and text on white, thickness 1, centred. Text, shape kind and connector style stay
    ''' unchanged. The controls are then reloaded with write-backs suppressed.
    ''' </summary>
    Sub DefaultLabel()
        CurrentLabel.Font = Me.Font
        CurrentLabel.Border.Color = Color.Black
        CurrentLabel.BackColor = Color.White
        CurrentLabel.Border.Thickness = 1
        CurrentLabel.TextColor = Color.Black
        CurrentLabel.TextAlignment = StringAlignment.Center
        loaded = False
        LoadLabel()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim resp As DialogResult
        ' Button1, which is Yes, is the default, so Enter confirms the delete.
        resp = ShowMessage("Are you sure you want to delete this annotation?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
        If resp = Windows.Forms.DialogResult.Yes Then
            ' Removes the annotation from the graph's collection and leaves CurrentLabel as
            ' Nothing, so nothing further is written to it.
            FORMGraph.GRA_Data.Annotations.Remove(CurrentLabel)
            CurrentLabel = Nothing
            Me.Close()
        End If
    End Sub

    Private Sub BTN_AppDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_AppDefaults.Click
        DefaultLabel()

    End Sub

    Private Sub cmbConnectorStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbConnectorStyle.SelectedIndexChanged
        If Not loaded Then Return
        ' Written only after loading, so the initial selection made by LoadLabel does not reassign
        ' the connector style.
        CurrentLabel.ConnectorStyle = cmbConnectorStyle.SelectedValue
    End Sub

    Private Sub tbBorderThick_Scroll(sender As Object, e As EventArgs) Handles tbBorderThick.Scroll

    End Sub
End Class
