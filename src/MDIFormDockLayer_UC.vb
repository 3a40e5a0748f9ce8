' Hosts the application's main windows as DevExpress tabbed documents in TabbedView1, alongside
' DockManager1 panels that include a scenario panel. When a document is activated, the handlers
' find the Form nested inside it, activate it, report it to FORMMDI and switch the graph-related
' floating windows on or off. SetTabStyles is the shared refresh that runs after almost every
' docking, floating and activation event: it sets panel close buttons, wires handlers onto float
' forms and re-enables document activation. GetDocument maps a PrimaryWindowEnum value to a
' document by caption text. LastForm carries the active primary window across a drag or click of
' the scenario panel so that VisibilityChanged can switch back to it.
Imports System.Windows.Forms
Imports C1.C1Preview
Imports EGIS.ShapeFileLib
Friend Class MDIFormDockLayer_UC

    Friend Property ActiveMDIChild As Form

    ''' <summary>
    ''' Checkable toolbar button whose Down state is passed to the workspace diagram's pipe
    ''' animation; it is created once per control instance and inserted into the developer toolbar
    ''' during Load.
    ''' </summary>
    Dim animatemenu As New AFTBarButtonItem
    ''' <summary>
    ''' Rebuilt by SetShownPrimaryWindows after each tab activation. It holds the selected document
    ''' of every document group followed by every floating document.
    ''' </summary>
    Public ShownPrimaryWindows As New List(Of DevExpress.XtraBars.Docking2010.Views.Tabbed.Document)
    ''' <summary>
    ''' Primary window that was active when the scenario panel was last pressed or began docking. It
    ''' is compared with the current one in DockPanelScenario_VisibilityChanged.
    ''' </summary>
    Dim LastForm As PrimaryWindowEnum
    ''' <summary>
    ''' The DockManager is attached to the bar manager before the EXE_Mode exit, so it is wired in
    ''' both modes. Only the developer toolbar button is skipped in EXE mode.
    ''' </summary>
    Private Sub MDIFormDockLayer_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' The scenario panel's ControlContainer also gets a Resize handler, so the hosted child is
        ' refitted when either the panel or its inner container changes size.
        AddHandler DockPanelScenario.ControlContainer.Resize, AddressOf DockPanelScenario_Resize
        SetFonts(Me)
        DockPanel6.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden

        FORMMDI.BarManager1.DockManager = DockManager1

        If EXE_Mode = True Then Exit Sub

        ' ContainsItem prevents a second insertion if Load runs again. The button is inserted at
        ' the position of the first link of tb_developer_Skyfall, so nothing is added while that
        ' toolbar has no links.
        If FORMMDI.ts_Developer.ContainsItem(animatemenu) Then
        Else
            If FORMMDI.tb_developer_Skyfall.Links.Count > 0 Then

                animatemenu.Text = "Animate Pipes"
                animatemenu.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
                FORMMDI.ts_Developer.InsertItem(FORMMDI.tb_developer_Skyfall.Links(0), animatemenu)
                AddHandler animatemenu.ItemClick, AddressOf AnimatePipes

            End If
        End If

    End Sub
    ''' <summary>
    ''' Passes the button's current Down state straight to the workspace diagram's animation. The
    ''' Down assignments in each branch write back the value just tested.
    ''' </summary>
    Sub AnimatePipes()

        If animatemenu.Down Then

            animatemenu.Down = True
            FORMWorkspace.DiagramWS.AnimateEnabled(True)

        Else

            animatemenu.Down = False
            FORMWorkspace.DiagramWS.AnimateEnabled(False)


        End If

    End Sub

    ''' <summary>
    ''' Fills the clipped area with a horizontal gradient that runs from a darkened MDIBackColor at
    ''' x=0 to MDIBackColorLight at the tab view's width. It then paints a 2-pixel solid strip to
    ''' the right of the tab view. For example, with Width 1000 and a tab view 800 wide, the strip
    ''' is Rectangle(800, 0, 200, 2).
    ''' </summary>
    Private Sub MDIFormDockLayer_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        Dim p1 As Point = New Point(0, 0)
        Dim p2 As Point = New Point(TabbedView1.Bounds.Width, 2)
        Dim p3 As Point = New Point(Me.Width, 2)
        Dim RightTb As Rectangle = New Rectangle(TabbedView1.Bounds.Width, 0, Me.Width - TabbedView1.Bounds.Width, 2)
        Dim linGrBrush As Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(p1, p2, ControlPaint.Dark(FORMMenus.MDIBackColor), FORMMDI.MDIBackColorLight)

        e.Graphics.FillRectangle(linGrBrush, e.ClipRectangle)
        linGrBrush.Dispose()
        Using RightBrush As New SolidBrush(FORMMDI.MDIBackColorLight)
            e.Graphics.FillRectangle(RightBrush, RightTb)
        End Using

    End Sub

    ''' <summary>
    ''' The caption is trimmed before comparison, and docked documents are searched before float
    ''' panels, so the first match in that order wins. When nothing matches, a new unattached
    ''' Document is returned; callers can set its Properties without a null check, but the change
    ''' affects no visible tab.
    ''' </summary>
    Friend Function GetDocument(frm As PrimaryWindowEnum) As DevExpress.XtraBars.Docking2010.Views.BaseDocument

        Dim FrmName As String = ""
        Select Case frm
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                FrmName = "Workspace"
            Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                FrmName = "Visual Report"
            Case PrimaryWindowEnum.OUTPUT_WINDOW
                FrmName = "Output"
            Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                FrmName = "Model Data"
            Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                FrmName = "Graph Results"
            Case PrimaryWindowEnum.SIZING_WINDOW
                FrmName = "Sizing"
        End Select


        For Each db In TabbedView1.Documents
            If db.Caption.Trim = FrmName Then
                Return db
            End If
        Next

        For Each db In TabbedView1.FloatPanels
            If db.Caption.Trim = FrmName Then
                Return db
            End If
        Next

        ' The fallback document has no Control, so handing it to the activation handlers makes
        ' them exit at their first check.
        Return New DevExpress.XtraBars.Docking2010.Views.Tabbed.Document

    End Function

    ''' <summary>
    ''' Besides handling the manager's event, this handler is called directly by Float_Activated
    ''' with synthesized arguments. Graph animation is stopped before any other step, even when no
    ''' hosted form is found afterwards.
    ''' </summary>
    Private Sub DocumentManager1_DocumentActivate(sender As Object, e As DevExpress.XtraBars.Docking2010.Views.DocumentEventArgs) Handles DocumentManager1.DocumentActivate
        If e.Document.Control Is Nothing Then Exit Sub
        Dim HostedForm As Form

        Try
            ' The hosted form sits one or two levels below Control.Controls(0); any other nesting
            ' leaves HostedForm unset and nothing is activated. Errors are swallowed, so a document
            ' without the expected child containers is ignored.
            FORMGraph.AnimationMode = AnimationModeEnum.AnimationModeStop
            ' An empty inner container means the document hosts no form yet, so nothing is
            ' activated.
            If e.Document.Control.Controls(0).Controls.Count = 0 Then Exit Sub


            If TypeOf (e.Document.Control.Controls(0).Controls(0)) Is Form Then
                HostedForm = e.Document.Control.Controls(0).Controls(0)
            ElseIf TypeOf (e.Document.Control.Controls(0).Controls(0).Controls(0)) Is Form Then
                HostedForm = e.Document.Control.Controls(0).Controls(0).Controls(0)
            End If

            If HostedForm IsNot Nothing Then
                HostedForm.Activate()
                ' FORMMDIControls is activated but is neither reported as active content nor
                ' stored in ActiveMDIChild.
                If HostedForm Is FORMMDIControls Then Exit Sub
                FORMMDI.ActiveContentChanged(HostedForm)
                ActiveMDIChild = HostedForm
                ' The graph tabber's floating windows are shown only while the graph tabber is
                ' active, and its data form is validated on each activation.
                If HostedForm Is FormGraphTabber = True Then
                    FormGraphTabber.ShowFloatingWindows(True)
                    FORMGraphData.ValidateMe()
                Else
                    FormGraphTabber.ShowFloatingWindows(False)
                End If
                ' Tab styles are refreshed before the graph guide timer starts, so the timer
                ' starts on the restyled layout.
                SetTabStyles()
                If HostedForm Is FormGraphTabber = True Then FORMGraph.Tim_GraphGuide.Start()
                ' The overview may not exist yet. The Visual Report form points the map at
                ' DiagramVR, and every other hosted form points it at the workspace diagram.
                If FormOverview Is Nothing Then Exit Sub
                If HostedForm Is FORMVisual Then
                    FormOverview.DiagramMap.Observed = FORMVisual.DiagramVR
                    FormOverview.Text = "Visual Report Overview"
                Else
                    FormOverview.DiagramMap.Observed = FORMWorkspace.DiagramWS
                    FormOverview.Text = "Workspace Overview"
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Refits the hosted child whenever a control is added, so a newly added control takes the
    ''' panel's size at once.
    ''' </summary>
    Private Sub DockPanelScenario_ControlAdded(sender As Object, e As System.Windows.Forms.ControlEventArgs) Handles DockPanelScenario.ControlAdded
        resizeDockPanel()

    End Sub

    Private Sub DockPanelScenario_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.ButtonEventArgs) Handles DockPanelScenario.CustomButtonClick

    End Sub

    Private Sub DockPanelScenario_Resize(sender As Object, e As System.EventArgs) Handles DockPanelScenario.Resize
        resizeDockPanel()

    End Sub
    ''' <summary>
    ''' Places the first hosted control at x = -1 with the panel's client width, and makes it one
    ''' pixel taller than the container. For example, a width of 300 and a container height of 500
    ''' give bounds (-1, 0, 300, 501). Dock is then cleared so these explicit bounds stand instead
    ''' of a docked layout.
    ''' </summary>
    Sub resizeDockPanel()

        If DockPanelScenario.ControlContainer.Controls.Count = 0 Then Exit Sub
        DockPanelScenario.ControlContainer.Controls(0).SetBounds(-1, 0, DockPanelScenario.ClientRectangle.Width, DockPanelScenario.ControlContainer.ClientRectangle.Height + 1)

        DockPanelScenario.ControlContainer.Controls(0).Dock = DockStyle.None
    End Sub
    ''' <summary>
    ''' Takes the form only from one nesting level down. Unlike DocumentActivate, it does not stop
    ''' animation or retarget the overview, but it refreshes the sizing panel and
    ''' ShownPrimaryWindows. Exceptions are discarded.
    ''' </summary>
    Private Sub TabbedView1_DocumentActivated(sender As Object, e As DevExpress.XtraBars.Docking2010.Views.DocumentEventArgs) Handles TabbedView1.DocumentActivated
        If e.Document.Control Is Nothing Then Exit Sub
        Dim HostedForm As Form
        Try
            If e.Document.Control.Controls(0).Controls.Count = 0 Then Exit Sub
            If TypeOf (e.Document.Control.Controls(0).Controls(0)) Is Form Then
                If e.Document.Control.Controls(0).Controls(0) Is Nothing Then Exit Sub

                HostedForm = e.Document.Control.Controls(0).Controls(0)

                HostedForm.Activate()
                If HostedForm Is FORMMDIControls Then Exit Sub
                FORMMDI.ActiveContentChanged(HostedForm)
                ActiveMDIChild = HostedForm
                If HostedForm Is FormGraphTabber Then
                    FormGraphTabber.ShowFloatingWindows(True)
                Else
                    FormGraphTabber.ShowFloatingWindows(False)
                End If
                SetTabStyles()
                If HostedForm Is FormGraphTabber Then FORMGraph.Tim_GraphGuide.Start()
                ' The sizing panel re-reads its check state each time it becomes the active tab.
                If HostedForm Is FORMSizingPanel Then FORMSizingPanel.CheckChecked()
                SetShownPrimaryWindows()


            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A new list instance replaces the old one, so any reference taken earlier keeps its old
    ''' contents. For example, two document groups and one floating document give three entries: two
    ''' selected documents, then the floating one.
    ''' </summary>
    Public Sub SetShownPrimaryWindows()
        ShownPrimaryWindows = New List(Of DevExpress.XtraBars.Docking2010.Views.Tabbed.Document)
        For Each dgr As DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup In Me.TabbedView1.DocumentGroups
            ShownPrimaryWindows.Add(dgr.SelectedDocument)

        Next
        For Each fd In TabbedView1.FloatDocuments
            ' Each floating document is typed as a Tabbed.Document before being added.
            Dim tmp As DevExpress.XtraBars.Docking2010.Views.Tabbed.Document = fd
            ShownPrimaryWindows.Add(tmp)
        Next
    End Sub

    ''' <summary>
    ''' Every close request from a tab is cancelled, so documents stay open in the view.
    ''' </summary>
    Private Sub TabbedView1_DocumentClosing(sender As Object, e As DevExpress.XtraBars.Docking2010.Views.DocumentCancelEventArgs) Handles TabbedView1.DocumentClosing
        e.Cancel = True


    End Sub

    ''' <summary>
    ''' Floating is allowed only while ts_Main is enabled according to AFTBarEnabled. A cancelled
    ''' float returns before SetTabStyles runs.
    ''' </summary>
    Private Sub TabbedView1_BeginFloating(sender As Object, e As DevExpress.XtraBars.Docking2010.Views.DocumentCancelEventArgs) Handles TabbedView1.BeginFloating
        If AFTBarEnabled(FORMMDI.ts_Main) Then
        Else
            e.Cancel = True
            Exit Sub
        End If
        SetTabStyles()
    End Sub

    Private Sub TabbedView1_EndFloating(sender As Object, e As DevExpress.XtraBars.Docking2010.Views.DocumentEventArgs) Handles TabbedView1.EndFloating
        SetTabStyles()

    End Sub

    Private Sub TabbedView1_Floating(sender As Object, e As DevExpress.XtraBars.Docking2010.Views.DocumentEventArgs) Handles TabbedView1.Floating
        SetTabStyles()
    End Sub

    ''' <summary>
    ''' The two Try blocks are independent, so a failure while styling panels still lets the
    ''' activation flags be restored. Any exception in either block is swallowed.
    ''' </summary>
    Sub SetTabStyles()

        Try

            SetGraphForm(FORMGraph)


            ' Docked panels lose their close button and floating panels get one.
            For Each DockPanelName As DevExpress.XtraBars.Docking.DockPanel In DockManager1.Panels

                If DockPanelName.FloatForm Is Nothing Then
                    DockPanelName.Options.ShowCloseButton = False
                Else
                    DockPanelName.Options.ShowCloseButton = True
                    ' Each handler is removed before it is added, so repeated calls leave exactly
                    ' one subscription per float form.
                    RemoveHandler DockPanelName.FloatForm.Activated, AddressOf Float_Activated
                    AddHandler DockPanelName.FloatForm.Activated, AddressOf Float_Activated
                    RemoveHandler DockPanelName.FloatForm.Deactivate, AddressOf Float_LostFocus
                    AddHandler DockPanelName.FloatForm.Deactivate, AddressOf Float_LostFocus

                End If
            Next

        Catch ex As Exception

        End Try

        Try
            ' The scenario panel's current size is recorded as its float size, so floating it
            ' keeps the size it had while docked.
            DockPanelScenario.FloatSize = DockPanelScenario.Size

            ' This undoes the activation block that DockManager1_StartDocking sets while the
            ' scenario panel is dragged, but only while tsb_Workspace is enabled.
            If AFTBarEnabled(FORMMDI.tsb_Workspace) Then
                FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
                FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
                FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
                FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
                FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
                FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True

            End If

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' The sender is a float form, and the Text of its first child selects the primary window.
    ''' Unrecognised text returns without action. An activation is synthesized only when that window
    ''' is not already FORMMDI's active primary window.
    ''' </summary>
    Private Sub Float_Activated(sender As Object, e As System.EventArgs)
        Try
            Dim nfrm As PrimaryWindowEnum
            Select Case sender.controls(0).text
                Case "Workspace"
                    nfrm = PrimaryWindowEnum.WORKSPACE_WINDOW
                Case "Visual Report"
                    nfrm = PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                Case "Output"
                    nfrm = PrimaryWindowEnum.OUTPUT_WINDOW
                Case "Model Data"
                    nfrm = PrimaryWindowEnum.MODEL_DATA_WINDOW
                Case "Graph Results"
                    nfrm = PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                Case "Sizing"
                    nfrm = PrimaryWindowEnum.SIZING_WINDOW
                Case Else
                    Exit Sub
            End Select

            If FORMMDI.PrimaryWindowActive = nfrm Then Exit Sub
            Dim tmp = GetDocument(nfrm)
            Dim e1 = New DevExpress.XtraBars.Docking2010.Views.DocumentEventArgs(tmp)

            ' If GetDocument finds no match, the synthesized document has no Control and the
            ' handler returns immediately.
            DocumentManager1_DocumentActivate(Me, e1)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' When a float form loses focus, a Backspace keystroke is queued with SendKeys.Send, unless
    ''' NoteForm is visible.
    ''' </summary>
    Private Sub Float_LostFocus(sender As Object, e As EventArgs)
        If NoteForm.Visible = True Then Exit Sub
        SendKeys.Send(vbBack)
    End Sub

    Private Sub DockManager1_ActivePanelChanged(sender As Object, e As DevExpress.XtraBars.Docking.ActivePanelChangedEventArgs) Handles DockManager1.ActivePanelChanged
        SetTabStyles()

    End Sub

    ''' <summary>
    ''' No panel is ever closed. The scenario panel is docked back to the right edge, and any other
    ''' panel becomes a tabbed document.
    ''' </summary>
    Private Sub DockManager1_ClosingPanel(sender As Object, e As DevExpress.XtraBars.Docking.DockPanelCancelEventArgs) Handles DockManager1.ClosingPanel

        e.Cancel = True

        If e.Panel.Name = DockPanelScenario.Name Then
            e.Panel.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right

        Else
            e.Panel.DockedAsTabbedDocument = True
            ' With a single document group, the six primary documents are put into a fixed order
            ' from 0 to 5. The Workspace move sits outside the Try, so if it fails the exception
            ' propagates; a failure among the later moves skips the remaining ones silently.
            If TabbedView1.DocumentGroups.Count = 1 Then
                TabbedView1.Controller.Move(GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW), 0)

                Try
                    TabbedView1.Controller.Move(GetDocument(PrimaryWindowEnum.SIZING_WINDOW), 1)
                    TabbedView1.Controller.Move(GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW), 2)
                    TabbedView1.Controller.Move(GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW), 3)
                    TabbedView1.Controller.Move(GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW), 4)
                    TabbedView1.Controller.Move(GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW), 5)

                Catch ex As Exception

                End Try


            End If

            ' The Output form's general tab control is reset to its first page whenever a
            ' non-scenario panel is redocked.
            FORMOutput.TAB_GeneralOutput.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' The Paint gradient and strip depend on Width, so the control is repainted on every resize.
    ''' </summary>
    Private Sub MDIFormDockLayer_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.Invalidate()

    End Sub

    ''' <summary>
    ''' Only a floating scenario panel shows a close button, which matches the rule SetTabStyles
    ''' applies. Document activation is re-enabled in the same way as in SetTabStyles.
    ''' </summary>
    Private Sub DockManager1_EndDocking(sender As Object, e As DevExpress.XtraBars.Docking.EndDockingEventArgs) Handles DockManager1.EndDocking

        If e.Panel.Name = DockPanelScenario.Name Then
            If e.Panel.Dock = DevExpress.XtraBars.Docking.DockingStyle.Float Then
                e.Panel.Options.ShowCloseButton = True
            Else
                e.Panel.Options.ShowCloseButton = False
            End If
        End If

        If AFTBarEnabled(FORMMDI.tsb_Workspace) Then
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
        End If



    End Sub

    ''' <summary>
    ''' The compare is case-insensitive through ToUpper. Only the last matching item's index is
    ''' kept, so at most one item is removed from the scenario panel's menu.
    ''' </summary>
    Private Sub DockManager1_PopupMenuShowing(sender As Object, e As DevExpress.XtraBars.Docking.PopupMenuShowingEventArgs) Handles DockManager1.PopupMenuShowing
        If e.Control Is DockPanelScenario Then
            Dim k As Integer = -1
            For x As Integer = 0 To e.Menu.Items.Count - 1
                If e.Menu.Items(x).Caption.ToUpper = "DOCK AS TABBED DOCUMENT" Then k = x
            Next
            If k > -1 Then e.Menu.Items.RemoveAt(k)
        End If
    End Sub

    Private Sub DockManager1_Sizing(sender As Object, e As DevExpress.XtraBars.Docking.SizingEventArgs) Handles DockManager1.Sizing

    End Sub

    ''' <summary>
    ''' While the scenario panel is dragged, all six primary documents refuse activation, so passing
    ''' over them does not switch tabs. The panel also loses tabbed, top, bottom and fill docking
    ''' targets; the shown code does not restore these options.
    ''' </summary>
    Private Sub DockManager1_StartDocking(sender As Object, e As DevExpress.XtraBars.Docking.DockPanelCancelEventArgs) Handles DockManager1.StartDocking
        If e.Panel.Name = DockPanelScenario.Name Then
            LastForm = FORMMDI.PrimaryWindowActive
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            e.Panel.Options.AllowDockAsTabbedDocument = False
            e.Panel.Options.AllowDockTop = False
            e.Panel.Options.AllowDockBottom = False
            e.Panel.Options.AllowDockFill = False

        End If
    End Sub

    ''' <summary>
    ''' Returns when the active window is unchanged. Otherwise it switches back to the window
    ''' recorded in LastForm; VISUAL_REPORT_WINDOW has no case here, so nothing happens for it.
    ''' </summary>
    Private Sub DockPanelScenario_VisibilityChanged(sender As Object, e As DevExpress.XtraBars.Docking.VisibilityChangedEventArgs) Handles DockPanelScenario.VisibilityChanged


        If LastForm = FORMMDI.PrimaryWindowActive Then Exit Sub

        Select Case LastForm
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                FORMMDI.SetActiveForm(FORMWorkspace)
            Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                FORMMDI.SetActiveForm(FORMInput)
            Case PrimaryWindowEnum.OUTPUT_WINDOW
                FORMMDI.SetActiveForm(FORMOutput)
            Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                FORMMDI.SetActiveForm(FormGraphTabber)
            Case PrimaryWindowEnum.SIZING_WINDOW
                FORMMDI.SetActiveForm(FORMSizingPanel)
        End Select
    End Sub

    ''' <summary>
    ''' Pressing the scenario panel records the current window, giving VisibilityChanged a baseline
    ''' even when no docking starts.
    ''' </summary>
    Private Sub DockPanelScenario_MouseDown(sender As Object, e As MouseEventArgs) Handles DockPanelScenario.MouseDown

        LastForm = FORMMDI.PrimaryWindowActive

    End Sub

    Private Sub TabbedView1_EndDocking(sender As Object, e As DevExpress.XtraBars.Docking2010.Views.DocumentEventArgs) Handles TabbedView1.EndDocking
        SetTabStyles()

    End Sub

    Private Sub DockPanel5_Click(sender As Object, e As EventArgs) Handles DockPanel5.Click

    End Sub

    ''' <summary>
    ''' The hit element is identified by its type name string. The context menu is suppressed only
    ''' when the right-click lands on a document group area.
    ''' </summary>
    Private Sub TabbedView1_PopupMenuShowing(sender As Object, e As DevExpress.XtraBars.Docking2010.Views.PopupMenuShowingEventArgs) Handles TabbedView1.PopupMenuShowing
        If e.HitInfo.HitElement.ToString = "DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroupInfo" Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Styles are reapplied before the tab is activated by mouse.
    ''' </summary>
    Private Sub TabbedView1_TabMouseActivating(sender As Object, e As DevExpress.XtraBars.Docking2010.Views.DocumentCancelEventArgs) Handles TabbedView1.TabMouseActivating
        SetTabStyles()

    End Sub
End Class
