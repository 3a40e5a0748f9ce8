' Backs a user control that edits the color map of one workspace layer. The constructor stores the
' layer ID and sets IsLayerVisible from the matching layer rows. The Load handler fills the
' comparison operators, makes sure a ColorMapInfo exists and is registered for the layer, and
' lists the allowed condition counts. It then loads the map and sets which buttons are enabled.
' LoadFlag stays True for the whole of this setup.
Option Compare Text
Option Explicit On
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Imports System.Math

Partial Friend Class WorkspaceLayers_ColorMap_Form
    Inherits System.Windows.Forms.UserControl

    Public Sub New(LayerIDIn As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.

        LayerID = LayerIDIn
        ' If several rows match, the last one decides IsLayerVisible; if none match, the flag
        ' keeps its earlier value.
        For Each ThisLayer As Workspace_Layers_DS.LayerRow In WorkspaceLayersDS.Layer.Select("LayerID = " & LayerID)
            If ThisLayer.LayerVisible Then
                IsLayerVisible = True
            Else
                IsLayerVisible = False
            End If
        Next


    End Sub

    Private Sub VisualOptionsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        CommonControls.SetFonts(Me)
        OPT_DisplayJcts_All.Checked = True
        OPT_DisplayPipes_All.Checked = True

        ' The control stays hidden during setup and is shown again near the end of the handler.
        Me.Visible = False
        ReDim Oper(4)

        GRD_ColorMap.ShowButtons = ShowButtonsEnum.Always

        If EXE_Mode Then
            ' In EXE_Mode, errors in the rest of this handler are skipped instead of raised.
            On Error Resume Next
        End If

        Me.Size = New Point(755, 680)

        ArrangeForm()
        LoadFlag = True
        Oper(0) = "<"
        Oper(1) = "<="
        Oper(2) = "="
        Oper(3) = ">="
        Oper(4) = ">"

        ' When no info exists, the new object is stored under LayerID, replacing any entry already
        ' there, so the dictionary and this form hold the same instance.
        LocalColorMapInfo = Workspace_Layers_Module.LayerGetColorMapInfoForCurrentLayer(LayerID)
        If LocalColorMapInfo Is Nothing Then

            LocalColorMapInfo = New Graphics.ColorMapInfo()
            If Not Workspace_Layers_Module.ColorMapInfoByLayer.ContainsKey(LayerID) Then
                Workspace_Layers_Module.ColorMapInfoByLayer.Add(LayerID, LocalColorMapInfo)
            Else
                Workspace_Layers_Module.ColorMapInfoByLayer.Item(LayerID) = LocalColorMapInfo
            End If
        End If

        If Graphics.VisualOutput.Font Is Nothing Then
            Graphics.VisualOutput.Font = ComponentData.WorkspacePref.WkspFont
        End If

        CMB_NumberOfConditions.BindStart()
        ' Offers condition counts 2 through 10, each shown as its own number.
        For I As Integer = 2 To 10
            CMB_NumberOfConditions.RENVEVIAListAdd(CStr(I), I)
        Next
        CMB_NumberOfConditions.BindEnd()

        LoadColorMap()

        If CMB_Units.RENVEVIAListSelectedNameText <> "" Then
            UpdateMinMaxText()
        End If
        EnableOrDisableButtons()

        Cursor.Current = Cursors.Default

        Me.Visible = True
        LoadFlag = False

    End Sub


#Region "Form Load Functions"
    Private Sub EnableOrDisableButtons()
        ' Reversing needs more than two grid rows; clearing and removing need more than one.
        BTN_ReverseColorSpread.Enabled = GRD_ColorMap.Rows > 2
        BTN_RemoveColor_ClearAll.Enabled = GRD_ColorMap.Rows > 1
        BTN_RemoveColor_RemoveSetting.Enabled = GRD_ColorMap.Rows > 1
        ' The condition count is locked once user input exists.
        CMB_NumberOfConditions.Enabled = Not LocalColorMapInfo.UserInputExists
    End Sub


#End Region
End Class
