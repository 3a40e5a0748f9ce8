<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AS_HeatTransferSectioningUC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FRM_HTSectioning = New System.Windows.Forms.GroupBox()
        Me.LBL_HEXLimitation = New System.Windows.Forms.Label()
        Me.TXT_NumHEXThermSections = New System.Windows.Forms.TextBox()
        Me.LBL_NumHEXThermSections = New System.Windows.Forms.Label()
        Me.TXT_NumPipeThermSections = New System.Windows.Forms.TextBox()
        Me.LBL_NumPipeThermSections = New System.Windows.Forms.Label()
        Me.LBL_NoHT = New System.Windows.Forms.Label()
        Me.FRM_HTSectioning.SuspendLayout()
        Me.SuspendLayout()
        '
        'FRM_HTSectioning
        '
        Me.FRM_HTSectioning.Controls.Add(Me.LBL_HEXLimitation)
        Me.FRM_HTSectioning.Controls.Add(Me.TXT_NumHEXThermSections)
        Me.FRM_HTSectioning.Controls.Add(Me.LBL_NumHEXThermSections)
        Me.FRM_HTSectioning.Controls.Add(Me.TXT_NumPipeThermSections)
        Me.FRM_HTSectioning.Controls.Add(Me.LBL_NumPipeThermSections)
        Me.FRM_HTSectioning.Location = New System.Drawing.Point(15, 12)
        Me.FRM_HTSectioning.Name = "FRM_HTSectioning"
        Me.FRM_HTSectioning.Size = New System.Drawing.Size(252, 198)
        Me.FRM_HTSectioning.TabIndex = 2
        Me.FRM_HTSectioning.TabStop = False
        Me.FRM_HTSectioning.Text = "Heat Transfer Sectioning"
        '
        'LBL_HEXLimitation
        '
        Me.LBL_HEXLimitation.ForeColor = System.Drawing.Color.Blue
        Me.LBL_HEXLimitation.Location = New System.Drawing.Point(31, 79)
        Me.LBL_HEXLimitation.Name = "LBL_HEXLimitation"
        Me.LBL_HEXLimitation.Size = New System.Drawing.Size(212, 122)
        Me.LBL_HEXLimitation.TabIndex = 4
        Me.LBL_HEXLimitation.Text = "Heat exchanger thermal sectioning only works for these heat exchanger models:"
        '
        'TXT_NumHEXThermSections
        '
        Me.TXT_NumHEXThermSections.Location = New System.Drawing.Point(197, 50)
        Me.TXT_NumHEXThermSections.Name = "TXT_NumHEXThermSections"
        Me.TXT_NumHEXThermSections.Size = New System.Drawing.Size(50, 20)
        Me.TXT_NumHEXThermSections.TabIndex = 3
        '
        'LBL_NumHEXThermSections
        '
        Me.LBL_NumHEXThermSections.AutoSize = True
        Me.LBL_NumHEXThermSections.Location = New System.Drawing.Point(18, 53)
        Me.LBL_NumHEXThermSections.Name = "LBL_NumHEXThermSections"
        Me.LBL_NumHEXThermSections.Size = New System.Drawing.Size(172, 13)
        Me.LBL_NumHEXThermSections.TabIndex = 2
        Me.LBL_NumHEXThermSections.Text = "Heat Exchanger Thermal Sections:"
        '
        'TXT_NumPipeThermSections
        '
        Me.TXT_NumPipeThermSections.Location = New System.Drawing.Point(197, 25)
        Me.TXT_NumPipeThermSections.Name = "TXT_NumPipeThermSections"
        Me.TXT_NumPipeThermSections.Size = New System.Drawing.Size(50, 20)
        Me.TXT_NumPipeThermSections.TabIndex = 1
        '
        'LBL_NumPipeThermSections
        '
        Me.LBL_NumPipeThermSections.AutoSize = True
        Me.LBL_NumPipeThermSections.Location = New System.Drawing.Point(18, 28)
        Me.LBL_NumPipeThermSections.Name = "LBL_NumPipeThermSections"
        Me.LBL_NumPipeThermSections.Size = New System.Drawing.Size(116, 13)
        Me.LBL_NumPipeThermSections.TabIndex = 0
        Me.LBL_NumPipeThermSections.Text = "Pipe Thermal Sections:"
        '
        'LBL_NoHT
        '
        Me.LBL_NoHT.AutoSize = True
        Me.LBL_NoHT.ForeColor = System.Drawing.Color.Blue
        Me.LBL_NoHT.Location = New System.Drawing.Point(24, 25)
        Me.LBL_NoHT.Name = "LBL_NoHT"
        Me.LBL_NoHT.Size = New System.Drawing.Size(239, 26)
        Me.LBL_NoHT.TabIndex = 3
        Me.LBL_NoHT.Text = "Heat Transfer Sectioning does not apply to fluids " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "whi" &
    "ch don't model Heat Transfer. "
        Me.LBL_NoHT.Visible = False
        '
        'AS_HeatTransferSectioningUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LBL_NoHT)
        Me.Controls.Add(Me.FRM_HTSectioning)
        Me.MinimumSize = New System.Drawing.Size(275, 220)
        Me.Name = "AS_HeatTransferSectioningUC"
        Me.Size = New System.Drawing.Size(275, 220)
        Me.FRM_HTSectioning.ResumeLayout(False)
        Me.FRM_HTSectioning.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FRM_HTSectioning As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_HEXLimitation As System.Windows.Forms.Label
    Friend WithEvents TXT_NumHEXThermSections As System.Windows.Forms.TextBox
    Friend WithEvents LBL_NumHEXThermSections As System.Windows.Forms.Label
    Friend WithEvents TXT_NumPipeThermSections As System.Windows.Forms.TextBox
    Friend WithEvents LBL_NumPipeThermSections As System.Windows.Forms.Label
    Friend WithEvents LBL_NoHT As System.Windows.Forms.Label

End Class
