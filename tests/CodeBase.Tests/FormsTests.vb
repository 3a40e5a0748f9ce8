Imports System.Windows.Forms

''' <summary>
''' The property and tool forms, opened the way the program opens them (behind the licence check):
''' junction forms through ShowJctSpecForm on junctions added by the workspace's own routines, the
''' other forms through the menu routine or the start-up step that creates them.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class FormsTests

    ''' <summary>A form type no routine shows.</summary>
    Private Class NoForm
        Inherits Form
    End Class

    ''' <summary>What happened while a modal form opened by the program was up.</summary>
    Private Class DialogWatch
        Public Shown As New List(Of Form)
        Public Messages As New List(Of String)
        Public InspectError As Exception
    End Class

    ''' <summary>
    ''' Runs Opener (which shows a modal form of type T); when that form is shown, Inspect runs on
    ''' it and the form is cancelled. Message boxes that appear meanwhile are recorded and closed.
    ''' </summary>
    Private Function WhileShown(Of T As Form)(ByVal Opener As Action, Optional ByVal Inspect As Action(Of T) = Nothing) As DialogWatch
        Dim Watch As New DialogWatch
        Dim Ticks As Integer = 0
        Dim Tmr As New Timer With {.Interval = 150}
        AddHandler Tmr.Tick, Sub()
                                 Ticks += 1
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If Not f.Visible Then Continue For
                                     If f.GetType().Name = "MessageBoxForm" Then
                                         Watch.Messages.Add(MessageText(f))
                                         f.DialogResult = DialogResult.Cancel
                                         f.Close()
                                     ElseIf TypeOf f Is T AndAlso Not Watch.Shown.Contains(f) Then
                                         Watch.Shown.Add(f)
                                         Try
                                             If Inspect IsNot Nothing Then Inspect(CType(f, T))
                                         Catch ex As Exception
                                             Watch.InspectError = ex
                                         End Try
                                         If f.Visible AndAlso f.DialogResult = DialogResult.None Then f.DialogResult = DialogResult.Cancel
                                     ElseIf Ticks > 100 AndAlso f.Modal Then
                                         f.DialogResult = DialogResult.Cancel
                                     End If
                                 Next
                             End Sub
        Tmr.Start()
        Try
            Opener()
        Finally
            Tmr.Stop()
            Tmr.Dispose()
        End Try
        If Watch.InspectError IsNot Nothing Then Throw New Exception("While " & GetType(T).Name & " was shown: " & Watch.InspectError.ToString())
        Return Watch
    End Function

    Private Shared Function MessageText(ByVal f As Form) As String
        Dim Parts As New List(Of String)
        For Each fi In f.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If fi.FieldType Is GetType(String) AndAlso fi.GetValue(f) IsNot Nothing Then Parts.Add(CStr(fi.GetValue(f)))
        Next
        Return f.Text & ": " & String.Join(" | ", Parts)
    End Function

    Private mSavedFlag As ModelSaveFlagEnum

    ''' <summary>The junctions these tests add are not left in the model for later tests.</summary>
    <SetUp>
    Public Sub KeepSavedState()
        mSavedFlag = ModelSavedFlag
    End Sub

    <TearDown>
    Public Sub RestoreSavedState()
        ModelSavedFlag = mSavedFlag
        ' File > New, as the menu runs it, leaves an empty model for the tests that follow.
        If MaxJctIndex > 0 Then WhileShown(Of NoForm)(Sub() FORMMDI.MNU_FileNew())
    End Sub

    ''' <summary>Adds a junction of the type where the workspace's drop adds one.</summary>
    Private Function AddJunction(ByVal JctType As JunctionTypeEnum) As Integer
        FORMWorkspace.JunctionDragEnd(JctType, 100.0F + 60 * MaxJctIndex, 100.0F, Workspace_Form.CtrlKeyDownEnum.None)
        Return MaxJctIndex
    End Function

    ''' <summary>Opens the junction's property form as a double-click does; returns Cancel_Op.</summary>
    Private Function OpenJunctionForm(Of T As Form)(ByVal JctIndex As Integer, ByRef Watch As DialogWatch, Optional ByVal Inspect As Action(Of T) = Nothing) As Boolean
        Dim Cancel As Boolean
        FORMWorkspace.WorkspaceJctIndex = JctIndex
        Watch = WhileShown(Of T)(Sub() ShowJctSpecForm(0, Cancel), Inspect)
        Return Cancel
    End Function

    ' The forms whose designer code was written open without a missing
    ' resource, each created where the program creates it.
    <Test>
    Public Sub FormsWithWrittenDesignersOpen()
        StartBehindLicenceCheck()
        Dim Watch As DialogWatch = Nothing

        For Each Item In {New With {.JctType = JunctionTypeEnum.PUMP, .FormType = GetType(Pump_Form)},
                          New With {.JctType = JunctionTypeEnum.CHECK_VALVE, .FormType = GetType(CheckValve_Form)},
                          New With {.JctType = JunctionTypeEnum.TANK, .FormType = GetType(Tank_Form)}}
            Dim JctIndex As Integer = AddJunction(Item.JctType)
            Select Case Item.JctType
                Case JunctionTypeEnum.PUMP : OpenJunctionForm(Of Pump_Form)(JctIndex, Watch)
                Case JunctionTypeEnum.CHECK_VALVE : OpenJunctionForm(Of CheckValve_Form)(JctIndex, Watch)
                Case JunctionTypeEnum.TANK : OpenJunctionForm(Of Tank_Form)(JctIndex, Watch)
            End Select
            Assert.That(Watch.Shown.Count, [Is].EqualTo(1), Item.FormType.Name & " shown")
            Assert.That(Watch.Messages, [Is].Empty, Item.FormType.Name & " messages")
        Next

        ' Database > Cost Library...
        Watch = WhileShown(Of DBCreate_Cost_Form)(Sub() FORMMDI.MNU_DatabaseCostDatabaseCreate())
        Assert.That(Watch.Shown.Count, [Is].EqualTo(1), "DBCreate_Cost_Form shown")
        Assert.That(Watch.Messages, [Is].Empty, "DBCreate_Cost_Form messages")

        ' Tools > Excel Export Manager > Open...
        Watch = WhileShown(Of ExcelExportManager_Form)(Sub() FORMMDI.tb_tools_ExcelExportManager.PerformClick())
        Assert.That(Watch.Shown.Count, [Is].EqualTo(1), "ExcelExportManager_Form shown")
        Assert.That(Watch.Messages, [Is].Empty, "ExcelExportManager_Form messages")

        ' The start-up window, as Start_Form shows it when GeneralPref.ShowStartUpWindow is set.
        Watch = WhileShown(Of StartupControl_Form)(Sub()
                                                       Dim SuiForm As New StartupControl_Form
                                                       SuiForm.ShowDialog(FORMMDI)
                                                       DisposeControls(SuiForm)
                                                   End Sub)
        Assert.That(Watch.Shown.Count, [Is].EqualTo(1), "StartupControl_Form shown")
        Assert.That(Watch.Messages, [Is].Empty, "StartupControl_Form messages")
    End Sub

    ' A valve added on the workspace opens its property form with its tabs and its
    ' editors showing the junction; cancelling reports Cancel_Op.
    <Test>
    Public Sub ValveFormOpensWithTabsAndEditors()
        StartBehindLicenceCheck()
        Dim JctIndex As Integer = AddJunction(JunctionTypeEnum.VALVE)
        Dim Watch As DialogWatch = Nothing
        Dim PageCount As Integer
        Dim ShownName As String = Nothing, ShownNumber As String = Nothing
        Dim Cancel As Boolean = OpenJunctionForm(Of Valve_Form)(JctIndex, Watch,
            Sub(f)
                PageCount = f.TAB_Specs.TabPages.Count
                ShownName = CType(f, iCommonJunctionForm).cCMB_Name.Text
                ShownNumber = CType(f, iCommonJunctionForm).cTXT_JctNumber.Text
            End Sub)
        Assert.That(Watch.Messages, [Is].Empty)
        Assert.That(Watch.Shown.Count, [Is].EqualTo(1))
        Assert.That(PageCount, [Is].GreaterThan(1))
        Assert.That(ShownName, [Is].EqualTo(JctObj(JctIndex).Name))
        Assert.That(ShownNumber, [Is].EqualTo(CStr(JctObj(JctIndex).Number)))
        Assert.That(Cancel, [Is].True)
        Assert.That(FORMWorkspace.WorkspaceJctIndex, [Is].EqualTo(0))
    End Sub

    ' RENVEVIATab.vb: closing the valve's property form disposes its shown tab page with the form.
    <Test>
    Public Sub ValveFormClosedDisposesItsTabPage()
        StartBehindLicenceCheck()
        Dim JctIndex As Integer = AddJunction(JunctionTypeEnum.VALVE)
        Dim Watch As DialogWatch = Nothing
        Dim Page As Control = Nothing
        OpenJunctionForm(Of Valve_Form)(JctIndex, Watch, Sub(f) Page = f.TAB_Specs.SelectedTab)
        Assert.That(Watch.Messages, [Is].Empty)
        Assert.That(Page, [Is].Not.Null)
        Assert.That(Page.IsDisposed, [Is].True)
    End Sub

    ' OK on the valve's property form writes an edited name back to the junction and the open
    ' is not cancelled.
    <Test>
    Public Sub ValveFormOkWritesNameToJunction()
        StartBehindLicenceCheck()
        Dim JctIndex As Integer = AddJunction(JunctionTypeEnum.VALVE)
        Dim Watch As DialogWatch = Nothing
        Dim Cancel As Boolean = OpenJunctionForm(Of Valve_Form)(JctIndex, Watch,
            Sub(f)
                CType(f, iCommonJunctionForm).cCMB_Name.Text = "Inlet Valve"
                f.BTN_OK.PerformClick()
            End Sub)
        Assert.That(Watch.Messages, [Is].Empty)
        Assert.That(Cancel, [Is].False)
        Assert.That(JctObj(JctIndex).Name, [Is].EqualTo("Inlet Valve"))
    End Sub

    ' A toolbox button dropped on the workspace reaches DiagramWS_DragDrop (joined this
    ' year), which adds that junction type where it is dropped.
    <Test>
    Public Sub ToolboxDropOnWorkspaceAddsJunction()
        StartBehindLicenceCheck()
        Dim Before As Integer = MaxJctIndex
        Dim Button As ToolStripButton = FORMWorkspace.IMGToolbox08
        Dim Screen As Drawing.Point = FORMWorkspace.DiagramWS.PointToScreen(New Drawing.Point(50, 40))
        Dim Args As New DragEventArgs(New DataObject(Button), 0, Screen.X, Screen.Y, DragDropEffects.Copy, DragDropEffects.Copy)
        GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(FORMWorkspace.DiagramWS, {Args})
        Assert.That(MaxJctIndex, [Is].EqualTo(Before + 1))
        Assert.That(JctObj(MaxJctIndex).JctType, [Is].EqualTo(CInt(JunctionTypeEnum.VALVE)))
        Assert.That(JctObj(MaxJctIndex).GoJunction, [Is].Not.Null)
        Assert.That(FORMWorkspace.DiagramWS.Document.Contains(JctObj(MaxJctIndex).GoJunction), [Is].True)
    End Sub

    ' Error path: a junction type with no property form is refused with the program's message
    ' and the open is cancelled.
    <Test>
    Public Sub JunctionTypeWithoutFormIsRefused()
        StartBehindLicenceCheck()
        Dim JctIndex As Integer = AddJunction(JunctionTypeEnum.THREE_WAY_VALVE)
        Dim Watch As DialogWatch = Nothing
        Dim Cancel As Boolean = OpenJunctionForm(Of NoForm)(JctIndex, Watch)
        Assert.That(Cancel, [Is].True)
        Assert.That(Watch.Messages.Count, [Is].EqualTo(1))
        Assert.That(Watch.Messages(0), Does.Contain("Junction type not available yet."))
        Assert.That(FORMWorkspace.WorkspaceJctIndex, [Is].EqualTo(0))
    End Sub

    ' Tools > Design Alerts: a new alert on P2 of three pipes, its list showing the selected
    ' pipes only (P2 alone), opens Select Special with P2 checked and no other pipe, and the
    ' dialog's OK leaves P2 checked in the list.
    <Test>
    Public Sub DesignAlertSelectSpecialStartsFromTheListedSelection()
        StartBehindLicenceCheck()
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Dim Api As New AFTAPI.AFTAPIService
        Assert.That(Api.AFTAPICreateNewModel(), [Is].Null.Or.Empty)
        For Tag As Integer = 1 To 4
            Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, Tag, 100 * Tag, 200), [Is].Empty)
        Next
        For Tag As Integer = 1 To 3
            Assert.That(Api.AFTAPIAddPipe(Tag, Tag, Tag + 1), [Is].Empty)
        Next
        Dim CheckedInDialog As New List(Of Integer), CheckedAfter As New List(Of Integer)
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Tools_DesignAlerts.PerformClick(),
            Function(F As Form)
                Dim Special = TryCast(F, SelectSpecial_Form)
                If Special IsNot Nothing Then
                    CheckedInDialog.AddRange(Special.LST_ShowPipes.CheckedItems.Cast(Of AFTListItem)().Select(Function(I) I.Value))
                    Special.BTN_OK.PerformClick()
                    Return True
                End If
                Dim Manager = TryCast(F, DesignAlertMgr_Form)
                If Manager Is Nothing Then Return False
                With Manager
                    .BTN_CreateDesignAlert.PerformClick()
                    .LST_ShowPipesJcts.SetItemChecked(.LST_ShowPipesJcts.RENVEVIAListGetIndex(PipeIndexFromTag(2)), True)
                    .OPT_DisplayPipes_Selected.Checked = True
                    AnswerNested(Sub() .BTN_SelectSpecialPipes.PerformClick())
                    CheckedAfter.AddRange(.LST_ShowPipesJcts.CheckedItems.Cast(Of AFTListItem)().Select(Function(I) I.Value))
                    AnswerNested(Sub() .BTN_Cancel.PerformClick())
                End With
                Return True
            End Function, DialogResult.Yes)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(CheckedInDialog, [Is].EqualTo({PipeIndexFromTag(2)}))
        Assert.That(CheckedAfter, [Is].EqualTo({PipeIndexFromTag(2)}))
    End Sub

    ' Database > Pipe Materials, Specify Physical Properties of a user material, then Density
    ' Conversion: a density worked out there and the dialog shut with its close box (not OK)
    ' leaves the material's density box as it was.
    <Test>
    Public Sub DensityConversionClosedByCloseBoxIsCancelled()
        StartBehindLicenceCheck()
        Dim UserLibrary As String = ComponentData.DatabaseObj(2).FileName
        Dim Saved As Byte() = IO.File.ReadAllBytes(UserLibrary)
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        ' A material of the local user library, stored as reading that library stores it.
        PutMatInDB("0,Density Test Pipe,1 inch,STD,1.049,inches,0.133,inches", 2)
        Dim Before As String = Nothing, After As String = Nothing, Worked As String = Nothing
        Try
            Dim Log = RunWithDialogs(Sub() FORMMDI.MNU_DatabaseMaterial(),
                Function(F As Form)
                    If TypeOf F Is LibraryMgr_Form Then
                        Dim Manager = CType(F, LibraryMgr_Form)
                        Dim Materials = Manager.PNL_SectionUCSpace.Controls.OfType(Of DBManage_Material_Form).First()
                        Materials.TVW_Materials.SelectedNode = Materials.TVW_Materials.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(N) N.Text = "Density Test Pipe")
                        Materials.TAB_Specs.SelectedTabPage = Materials.TAB_PipeThermophysicalProperties
                        AnswerNested(Sub() Materials.BTN_SpecifyPhysicalProperties.PerformClick())
                        Manager.BTN_Close.PerformClick()
                    ElseIf TypeOf F Is CurveFit_Form Then
                        Dim Curve = CType(F, CurveFit_Form)
                        Curve.TAB_Data.SelectedTabPage = Curve.TAB_EnthalpyData
                        Before = Curve.TXT_MaterialDensity.Text
                        AnswerNested(Sub() Curve.BTN_DensityConversion.PerformClick())
                        After = Curve.TXT_MaterialDensity.Text
                        Curve.BTN_Cancel.PerformClick()
                    ElseIf TypeOf F Is WeightDensityConversion_Form Then
                        Dim Conversion = CType(F, WeightDensityConversion_Form)
                        Conversion.TXT_ID.Text = "1"
                        Conversion.TXT_OD.Text = "2"
                        Conversion.TXT_UnitWeight.Text = "10"
                        Conversion.BTN_Convert.PerformClick()
                        Worked = Conversion.TXT_MaterialDensity.Text
                        Conversion.Close()
                    Else
                        Return False
                    End If
                    Return True
                End Function)
            Assert.That(Log.Failure, [Is].Null)
            Assert.That(Worked, [Is].Not.Null.And.Not.Empty, "density worked out")
            Assert.That(After, [Is].EqualTo(Before), "density box after the close box")
        Finally
            IO.File.WriteAllBytes(UserLibrary, Saved)
            RunWithDialogs(Sub() Call New AFTAPI.AFTAPIService().AFTAPICreateNewModel())
        End Try
    End Sub

    ' The help and web links open their file or program through LaunchApp; a program that is
    ' still running when LaunchApp looks (here sleep, given 2 seconds) counts as launched.
    <Test>
    Public Sub LaunchOfAProgramThatKeepsRunningSucceeds()
        StartBehindLicenceCheck()
        Dim Launched As Boolean
        Dim Log = RunWithDialogs(Sub() Launched = LaunchApp("/bin/sleep", 0, True, "2"))
        Assert.That(Log.Messages, [Is].Empty)
        Assert.That(Launched, [Is].True)
    End Sub

    ' Tools > Design Alerts on a model with no pipes: a new alert lists no pipes, and Select All
    ' on that empty list leaves a later change of object type to junctions in force (the
    ' parameter list then offers the junction parameters).
    <Test>
    Public Sub DesignAlertSelectAllOnEmptyListKeepsLaterTypeChange()
        StartBehindLicenceCheck()
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Assert.That(New AFTAPI.AFTAPIService().AFTAPICreateNewModel(), [Is].Null.Or.Empty)
        Dim Listed As Integer = -1
        Dim Params As New List(Of Integer)
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Tools_DesignAlerts.PerformClick(),
            Function(F As Form)
                Dim Manager = TryCast(F, DesignAlertMgr_Form)
                If Manager Is Nothing Then Return False
                With Manager
                    .BTN_CreateDesignAlert.PerformClick()
                    Listed = .LST_ShowPipesJcts.Items.Count
                    .BTN_SelectPipes_All.PerformClick()
                    .CMB_DAObjectType.RENVEVIAListSetSelectedItem(CInt(objtypesEnum.objtypeJct))
                    Params.AddRange(.CMB_AvailableDA.RENVEVIAList.Select(Function(I) I.Value))
                    AnswerNested(Sub() .BTN_Cancel.PerformClick())
                End With
                Return True
            End Function, DialogResult.Yes)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Listed, [Is].EqualTo(0))
        Assert.That(Params.Take(6).ToArray(), [Is].EqualTo({1, 2, 3, 4, 5, 6}), "parameters after the change to junctions")
    End Sub

    ' Tools > Design Alerts: a new alert on three pipes, Select Special cancelled, then a change
    ' of object type to junctions is in force (the parameter list offers the junction parameters).
    <Test>
    Public Sub DesignAlertSelectSpecialCancelKeepsLaterTypeChange()
        StartBehindLicenceCheck()
        ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved
        Dim Api As New AFTAPI.AFTAPIService
        Assert.That(Api.AFTAPICreateNewModel(), [Is].Null.Or.Empty)
        For Tag As Integer = 1 To 4
            Assert.That(Api.AFTAPIAddJctByCoords(JunctionTypeEnum.PRESSURE_KNOWN, Tag, 100 * Tag, 200), [Is].Empty)
        Next
        For Tag As Integer = 1 To 3
            Assert.That(Api.AFTAPIAddPipe(Tag, Tag, Tag + 1), [Is].Empty)
        Next
        Dim Shown As Boolean
        Dim Params As New List(Of Integer)
        Dim Log = RunWithDialogs(Sub() FORMMDI.tb_Tools_DesignAlerts.PerformClick(),
            Function(F As Form)
                Dim Special = TryCast(F, SelectSpecial_Form)
                If Special IsNot Nothing Then
                    Shown = True
                    Special.BTN_Cancel.PerformClick()
                    Return True
                End If
                Dim Manager = TryCast(F, DesignAlertMgr_Form)
                If Manager Is Nothing Then Return False
                With Manager
                    .BTN_CreateDesignAlert.PerformClick()
                    AnswerNested(Sub() .BTN_SelectSpecialPipes.PerformClick())
                    .CMB_DAObjectType.RENVEVIAListSetSelectedItem(CInt(objtypesEnum.objtypeJct))
                    Params.AddRange(.CMB_AvailableDA.RENVEVIAList.Select(Function(I) I.Value))
                    AnswerNested(Sub() .BTN_Cancel.PerformClick())
                End With
                Return True
            End Function, DialogResult.Yes)
        Assert.That(Log.Failure, [Is].Null)
        Assert.That(Shown, [Is].True)
        Assert.That(Params.Take(6).ToArray(), [Is].EqualTo({1, 2, 3, 4, 5, 6}), "parameters after the change to junctions")
    End Sub

End Class
