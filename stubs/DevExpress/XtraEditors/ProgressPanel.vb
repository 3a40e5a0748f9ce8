' Stand-in for DevExpress.XtraWaitForm.ProgressPanel: a panel that shows a caption, a
' description and a moving marquee bar while work goes on.

Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.XtraWaitForm

    Public Class ProgressPanel
        Inherits Panel

        Private ReadOnly _caption As New Label()
        Private ReadOnly _description As New Label()
        Private ReadOnly _bar As New ProgressBar()

        Public Sub New()
            _bar.Style = ProgressBarStyle.Marquee
            _bar.Dock = DockStyle.Left
            _bar.Width = 40
            _caption.Dock = DockStyle.Top
            _caption.AutoSize = False
            _caption.Height = 18
            _caption.Font = New Font(Font, FontStyle.Bold)
            _caption.Text = "Please Wait"
            _description.Dock = DockStyle.Fill
            _description.AutoSize = False
            _description.Text = "Loading ..."
            Controls.Add(_description)
            Controls.Add(_caption)
            Controls.Add(_bar)
            AddHandler Appearance.Changed, Sub(s, e) DevExpress.XtraEditors.EditorSupport.ApplyAppearance(Me, Appearance)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Appearance As New AppearanceObject()

        Public Property Caption As String
            Get
                Return _caption.Text
            End Get
            Set(value As String)
                _caption.Text = value
            End Set
        End Property

        Public Property Description As String
            Get
                Return _description.Text
            End Get
            Set(value As String)
                _description.Text = value
            End Set
        End Property

        Public Property ShowCaption As Boolean
            Get
                Return _caption.Visible
            End Get
            Set(value As Boolean)
                _caption.Visible = value
            End Set
        End Property

        Public Property ShowDescription As Boolean
            Get
                Return _description.Visible
            End Get
            Set(value As Boolean)
                _description.Visible = value
            End Set
        End Property

        ''' <summary>
        ''' This value is stored but never read in this stub, so the bar stays a WinForms marquee
        ''' ProgressBar whatever it is set to; in DevExpress this property picks which wait
        ''' animation the panel draws.
        ''' </summary>
        Public Property WaitAnimationType As DevExpress.Utils.Animation.WaitingAnimatorType
    End Class

End Namespace
