Option Strict Off
Option Explicit On

Imports System.Math
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports C1.Win.C1FlexGrid


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class VisualReportControl_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can name it; a handler for it would have
    ''' to be attached with AddHandler.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip

    'Tracks if there are RENVEVIA combo or list boxes that have to be initialized with the CreateControls method

    ''' <summary>
    ''' Graphics here is not System.Drawing.Graphics, which has no VisualPrefInfo member; the name
    ''' resolves to a program type ahead of the System.Drawing import.
    ''' </summary>
    Dim SaveVisualOutput As Graphics.VisualPrefInfo 'Copy of Form Data that allows user to cancel out changes
    '                                checking checkbox again


    'Parameters for Junctions Result Tab display

    'Used to trach the parameters for the Pipe Results Trees during a mouse move event

    'Used to trach the parameters for the Junction Results Trees during a mouse move event

End Class
