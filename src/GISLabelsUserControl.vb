''' <summary>
''' Lets the user pick which attribute field of the shape data supplies names and which supplies
''' labels. PrepareDisplayData should run before the control loads: it empties both combo boxes and
''' stores the wrapper and the object-type text used in the prompts. The Load handler then clears
''' the count text, disables Submit and calls LoadGUIObjects. That method fills both boxes from the
''' first shape's field names and adapts the prompts to the number found. Submit closes the
''' GISSelectLabelsForm default instance.
''' </summary>
Friend Class GISLabelsUserControl
    Private _SenderString As String = Nothing
    Private _EGISWrapper As EGISWrapper = Nothing
    Sub PrepareDisplayData(ByVal ObjectType As String, ByVal EGISWrapper As EGISWrapper)
        NameComboBox.Items.Clear()
        LabelComboBox.Items.Clear()
        _EGISWrapper = EGISWrapper
        _SenderString = ObjectType
    End Sub


    Sub LoadGUIObjects()
        Try
            Dim nFields As Integer = 0

            Dim FieldNames As List(Of String) = New List(Of String)
            If _EGISWrapper IsNot Nothing Then
                Dim Shapes As List(Of ShapeData) = _EGISWrapper.GetShapes
                ' Only the first shape's field names are used; with no wrapper or no shapes the
                ' list stays empty and the zero-field branch runs.
                If Shapes.Count > 0 Then FieldNames = Shapes(0).GetFieldNames
            End If

            nFields = FieldNames.Count
            For Each s As String In FieldNames
                NameComboBox.Items.Add(s)
                LabelComboBox.Items.Add(s)
            Next
            ' Both boxes were just filled from the same list, so the counts match here and Submit
            ' is enabled, including when no fields exist.
            EnableSubmitButton(nFields)
            If nFields > 0 Then
                NameComboBox.SelectedIndex = 0
                LabelComboBox.SelectedIndex = 0
            End If
            Select Case nFields
                Case 0
                    CountLabel.Text = "There were no data name fields found."
                    NameComboBox.Visible = False
                    LabelComboBox.Visible = False
                    NameLabel.Visible = False
                    LabelLabel.Visible = False
                    SubmitButton.Enabled = True

                Case 1
                    CountLabel.Text = "There was only 1 data name field found."
                    NameLabel.Text = "Selected " & _SenderString & " name field:"
                    LabelLabel.Text = "Selected " & _SenderString & " label field:"
                    ' With a single field both boxes stay locked on index 0, so name and label use
                    ' the same field.
                    NameComboBox.Enabled = False
                    LabelComboBox.Enabled = False
                Case Else
                    CountLabel.Text = "There were " & CStr(nFields) & " possible data name fields found."
                    NameLabel.Text = "Please select the " & _SenderString & " name field:"
                    LabelLabel.Text = "Please select the " & _SenderString & " label field:"
            End Select
        Catch ex As Exception

        End Try
    End Sub
    'Checks to see if the Submit button can be enabled
    Private Sub EnableSubmitButton(ByVal CountofNames As Integer)
        If NameComboBox.Items.Count = CountofNames And LabelComboBox.Items.Count = CountofNames Then
            SubmitButton.Enabled = True
        End If
    End Sub

    Private Sub GISLabelsUserControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CountLabel.Text = ""
        ' Submit stays disabled until LoadGUIObjects confirms the boxes are filled.
        SubmitButton.Enabled = False
        LoadGUIObjects()
    End Sub

    Private Sub SubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubmitButton.Click
        My.Forms.GISSelectLabelsForm.Close()
    End Sub

End Class
