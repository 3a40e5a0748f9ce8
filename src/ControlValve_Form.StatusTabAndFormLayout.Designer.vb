Partial Class ControlValve_Form
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Private Sub InitializeComponentPart5()

        TAB_Status.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        TAB_Status.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Status.Controls.Add(Me._FRM_TabFolder_6)
        Me.TAB_Status.Name = "TAB_Status"
        Me.TAB_Status.Size = New System.Drawing.Size(749, 450)
        Me.TAB_Status.TabVisible = True
        Me.TAB_Status.Text = "S&tatus"
        Me._FRM_TabFolder_6.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_6.Controls.Add(Me.LST_Undefined)
        Me._FRM_TabFolder_6.Controls.Add(Me.LBL_Undefined)
        Me._FRM_TabFolder_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_6.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_6.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_6.Name = "_FRM_TabFolder_6"
        Me._FRM_TabFolder_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_6.Size = New System.Drawing.Size(749, 450)
        Me._FRM_TabFolder_6.TabIndex = 0
        Me._FRM_TabFolder_6.Text = "Frame1"
        Me.LST_Undefined.BackColor = System.Drawing.SystemColors.Window
        Me.LST_Undefined.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_Undefined.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_Undefined.Location = New System.Drawing.Point(20, 33)
        Me.LST_Undefined.Name = "LST_Undefined"
        Me.LST_Undefined.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_Undefined.SelectedIndexLast = 0
        Me.LST_Undefined.Size = New System.Drawing.Size(706, 368)
        Me.LST_Undefined.TabIndex = 1
        Me.LBL_Undefined.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Undefined.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Undefined.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Undefined.Location = New System.Drawing.Point(17, 16)
        Me.LBL_Undefined.Name = "LBL_Undefined"
        Me.LBL_Undefined.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Undefined.Size = New System.Drawing.Size(208, 13)
        Me.LBL_Undefined.TabIndex = 0
        Me.LBL_Undefined.Text = "Undefined Items:"
        Me.LBL_ReadOnly.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ReadOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ReadOnly.ForeColor = System.Drawing.Color.Red
        Me.LBL_ReadOnly.Location = New System.Drawing.Point(256, 6)
        Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
        Me.LBL_ReadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ReadOnly.Size = New System.Drawing.Size(86, 27)
        Me.LBL_ReadOnly.TabIndex = 6
        Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
        Me.LBL_ReadOnly.Visible = False
        Me.LBL_JctNumber.AutoSize = True
        Me.LBL_JctNumber.BackColor = System.Drawing.Color.Transparent
        Me.LBL_JctNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_JctNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_JctNumber.Location = New System.Drawing.Point(19, 16)
        Me.LBL_JctNumber.Name = "LBL_JctNumber"
        Me.LBL_JctNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_JctNumber.Size = New System.Drawing.Size(47, 13)
        Me.LBL_JctNumber.TabIndex = 4
        Me.LBL_JctNumber.Text = "Num&ber:"
        Me.LBL_JctNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LBL_SameAs.AutoSize = True
        Me.LBL_SameAs.BackColor = System.Drawing.Color.Transparent
        Me.LBL_SameAs.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SameAs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SameAs.Location = New System.Drawing.Point(19, 85)
        Me.LBL_SameAs.Name = "LBL_SameAs"
        Me.LBL_SameAs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SameAs.Size = New System.Drawing.Size(109, 13)
        Me.LBL_SameAs.TabIndex = 11
        Me.LBL_SameAs.Text = "Copy Data From J&ct..."
        Me.LBL_Name.AutoSize = True
        Me.LBL_Name.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Name.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Name.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Name.Location = New System.Drawing.Point(19, 39)
        Me.LBL_Name.Name = "LBL_Name"
        Me.LBL_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Name.Size = New System.Drawing.Size(38, 13)
        Me.LBL_Name.TabIndex = 7
        Me.LBL_Name.Text = "Na&me:"
        Me.LBL_CustomList.AutoSize = True
        Me.LBL_CustomList.BackColor = System.Drawing.Color.Transparent
        Me.LBL_CustomList.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CustomList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_CustomList.Location = New System.Drawing.Point(19, 62)
        Me.LBL_CustomList.Name = "LBL_CustomList"
        Me.LBL_CustomList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CustomList.Size = New System.Drawing.Size(58, 13)
        Me.LBL_CustomList.TabIndex = 9
        Me.LBL_CustomList.Text = "&Library Jct:"
        Me.CMB_SameAs.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SameAs.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SameAs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SameAs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SameAs.Location = New System.Drawing.Point(128, 82)
        Me.CMB_SameAs.Name = "CMB_SameAs"
        Me.CMB_SameAs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SameAs.Size = New System.Drawing.Size(220, 21)
        Me.CMB_SameAs.TabIndex = 12
        Me.CMB_Name.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Name.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Name.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Name.Location = New System.Drawing.Point(128, 35)
        Me.CMB_Name.Name = "CMB_Name"
        Me.CMB_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Name.Size = New System.Drawing.Size(220, 21)
        Me.CMB_Name.Sorted = True
        Me.CMB_Name.TabIndex = 8
        Me.CMB_CustomList.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_CustomList.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_CustomList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_CustomList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_CustomList.Location = New System.Drawing.Point(128, 58)
        Me.CMB_CustomList.Name = "CMB_CustomList"
        Me.CMB_CustomList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_CustomList.Size = New System.Drawing.Size(220, 21)
        Me.CMB_CustomList.Sorted = True
        Me.CMB_CustomList.TabIndex = 10
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(773, 611)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.FRM_Elevation)
        Me.Controls.Add(Me.FRM_Pipes)
        Me.Controls.Add(Me.CMB_SameAs)
        Me.Controls.Add(Me.BTN_Jump)
        Me.Controls.Add(Me.CMB_Name)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.TXT_JctNumber)
        Me.Controls.Add(Me.CMB_CustomList)
        Me.Controls.Add(Me.TAB_Specs)
        Me.Controls.Add(Me.LBL_ReadOnly)
        Me.Controls.Add(Me.LBL_JctNumber)
        Me.Controls.Add(Me.LBL_SameAs)
        Me.Controls.Add(Me.LBL_Name)
        Me.Controls.Add(Me.LBL_CustomList)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(48, 167)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ControlValve_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Control Valve Properties"
        Me.FRM_Elevation.ResumeLayout(False)
        Me.FRM_Elevation.PerformLayout()
        Me.FRM_Pipes.ResumeLayout(False)
        Me.FRM_Pipes.PerformLayout()
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Specs.ResumeLayout(False)
        Me.TAB_ControlValveModel.ResumeLayout(False)
        Me._FRM_TabFolder_0.ResumeLayout(False)
        Me.FRM_ValveType.ResumeLayout(False)
        Me.FRM_Override.ResumeLayout(False)
        Me.FRM_Override.PerformLayout()
        Me.FRM_OverrideStagnation.ResumeLayout(False)
        Me.FRM_Control.ResumeLayout(False)
        Me.FRM_Control.PerformLayout()
        Me.FRM_Stag.ResumeLayout(False)
        Me.FRM_Action.ResumeLayout(False)
        Me.FRM_FailureInlet.ResumeLayout(False)
        Me.FRM_FailureOutlet.ResumeLayout(False)
        Me.FRM_Loss.ResumeLayout(False)
        Me.FRM_Loss.PerformLayout()
        Me.FRM_LossSource.ResumeLayout(False)
        Me.FRM_LossSource.PerformLayout()
        Me.FRM_RateLimits.ResumeLayout(False)
        Me.FRM_ApplyLimits.ResumeLayout(False)
        Me.FRM_ApplyLimits.PerformLayout()
        CType(Me.GRD_RateLimits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_FailureTransient.ResumeLayout(False)
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me.FRM_FailureTransientData.ResumeLayout(False)
        CType(Me.TAB_FailureTransientData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_FailureTransientData.ResumeLayout(False)
        Me.TAB_FailureTransientData_ClosingTransient.ResumeLayout(False)
        Me.FRM_FailureTransientTab_ClosingTransient.ResumeLayout(False)
        Me.mEditGrid.ResumeLayout(False)
        CType(Me.GRD_FailureTransientData_ClosingTransient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_FailureTransientData_OpeningTransient.ResumeLayout(False)
        Me.FRM_FailureTransientTab_OpeningTransient.ResumeLayout(False)
        CType(Me.GRD_FailureTransientData_OpeningTransient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Transient.ResumeLayout(False)
        Me._FRM_TabFolder_2.ResumeLayout(False)
        Me.FRM_ControlTransientData.ResumeLayout(False)
        Me.FRM_TransientParameter.ResumeLayout(False)
        CType(Me.TAB_ControlTransientData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_ControlTransientData.ResumeLayout(False)
        Me.TAB_ControlTransientData_FirstTransient.ResumeLayout(False)
        Me.FRM_ControlTransientTab_FirstTransient.ResumeLayout(False)
        CType(Me.GRD_ControlTransientData_FirstTransient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_ControlTransientData_SecondTransient.ResumeLayout(False)
        Me.FRM_ControlTransientTab_SecondTransient.ResumeLayout(False)
        CType(Me.GRD_ControlTransientData_SecondTransient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_Event.ResumeLayout(False)
        CType(Me.TAB_Event, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Event.ResumeLayout(False)
        Me.TAB_Event_FirstEvent.ResumeLayout(False)
        Me.FRM_EventTab_FirstEvent.ResumeLayout(False)
        Me.FRM_EventTab_FirstEvent.PerformLayout()
        Me.TAB_Event_SecondEvent.ResumeLayout(False)
        Me.FRM_EventTab_SecondEvent.ResumeLayout(False)
        Me.FRM_EventTab_SecondEvent.PerformLayout()
        Me.FRM_ApplyTransient.ResumeLayout(False)
        Me.TAB_Optional.ResumeLayout(False)
        Me._FRM_TabFolder_3.ResumeLayout(False)
        Me.FRM_OpenPct.ResumeLayout(False)
        Me.FRM_OpenPct.PerformLayout()
        CType(Me.GRD_PctOpen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_Display.ResumeLayout(False)
        Me.FRM_InitialPressure.ResumeLayout(False)
        Me.FRM_InitialPressure.PerformLayout()
        Me.FRM_Design.ResumeLayout(False)
        Me.FRM_Design.PerformLayout()
        Me.FRM_Icon.ResumeLayout(False)
        CType(Me.IMG_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_SpecialCondition.ResumeLayout(False)
        Me.TAB_DesignAlerts.ResumeLayout(False)
        Me._FRM_DesignAlerts.ResumeLayout(False)
        Me.TAB_Sizing.ResumeLayout(False)
        Me._FRM_TabFolder_4.ResumeLayout(False)
        Me.FRM_Sizing.ResumeLayout(False)
        Me.FRM_Linking.ResumeLayout(False)
        Me.TAB_Notes.ResumeLayout(False)
        Me._FRM_TabFolder_5.ResumeLayout(False)
        Me._FRM_TabFolder_5.PerformLayout()
        Me.TAB_Status.ResumeLayout(False)
        Me._FRM_TabFolder_6.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
