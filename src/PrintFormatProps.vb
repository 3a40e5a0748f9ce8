' Holds printing options and, for each report group (General, Pipe, Junction, Special), a
' dictionary of PrintInfo entries keyed by tab name. Setup first seeds the dictionaries with
' either input-side or output-side defaults. SetUpGroup then checks the General, Pipe and Junction
' dictionaries against a tab control and flags which entries can be printed and which tab page
' each belongs to. Seeding only adds missing keys, so entries created on an earlier Setup call,
' and any changes made to them, carry over to later calls. The Special dictionary is seeded but is
' not matched against a tab control.
Imports System.Drawing.Printing
Imports System.Drawing
Imports DevExpress.XtraEditors
Class PrintFormatProps
#Region "New"
    Property ParentForm As System.Windows.Forms.Form

    ''' <summary>
    ''' Requires a form that is not Nothing, because its Font is read at once to set the Font
    ''' property.
    ''' </summary>
    Sub New(frm As Form)
        ParentForm = frm
        Font = ParentForm.Font
    End Sub
#End Region
#Region "Setup"
    ''' <summary>
    ''' Order matters: the dictionaries must be seeded before SetUpGroup runs, because SetUpGroup
    ''' only works on entries already present. The input flag picks which set of defaults is seeded.
    ''' </summary>
    Sub Setup(ByVal tbGeneral As RENVEVIATab, ByVal tbPipe As RENVEVIATab, ByVal tbJunction As RENVEVIATab, ByVal tbSpecial As RENVEVIATab, ByVal input As Boolean)
        'Input
        If input Then
            Set_DefaultSelection_Input()
        Else
            Set_DefaultSelection_Output()
        End If

        SetUpGroup(tbGeneral, General, DefaultSelection_General)

        SetUpGroup(tbPipe, Pipe, DefaultSelection_Pipe)

        SetUpGroup(tbJunction, Junction, DefaultSelection_Junction)
    End Sub
    'this will take the infodictionary and make sure that only visible elements on the form are shown
    'sometimes macros and other functions will make elements non visible for a design
    'in this case we should not try to print them
    Sub SetUpGroup(tab As RENVEVIATab, d As Dictionary(Of String, PrintInfo), defdisplay As Dictionary(Of String, Boolean))
        ' Show is reset for every entry first, so an entry stays hidden unless a match is found on
        ' this pass. TabPage is not reset, so an entry with no match keeps its earlier TabPage and
        ' callers should check Show.
        For Each PrintInts In d.Values
            PrintInts.Show = False
            ' Tab-based entries are matched by the tab page's Name, not its caption, and only
            ' while the whole tab control is visible. Underscores and slashes become spaces on
            ' both sides, so the text "Compressor/Fan Summary" matches a page named
            ' "Compressor_Fan_Summary" because both become "Compressor Fan Summary".
            If PrintInts.ShowBasedOnTab Then
                'check visibility and add to if need to do so
                If tab.Visible Then
                    'check tabs      
                    For Each tb As RENVEVIATabPage In tab.TabPages


                        If PrintInts.Text.Replace("_", " ").Replace("/", " ") = tb.Name.Replace("_", " ").Replace("/", " ") Then
                            PrintInts.Show = True
                            PrintInts.TabPage = tb
                            Exit For
                        End If
                    Next
                End If
            Else 'Name has no relation to the tabs

                ' This entry has no tab page of its own, so it is always flagged for printing,
                ' gets no TabPage, and skips the caption search.
                If PrintInts.Text = "Model Reference Information" Then
                    PrintInts.Show = True
                    Continue For
                End If


                ' Other entries are matched against the page caption (Text) with every ampersand
                ' removed. For example, a caption "Pipe Fittings && Losses" and the text "Pipe
                ' Fittings & Losses" both reduce to "Pipe Fittings  Losses". This branch does not
                ' check whether the tab control is visible.
                For Each tb As RENVEVIATabPage In tab.TabPages
                    If tb.Text.Replace("&", "") = PrintInts.Text.Replace("&", "") Then
                        PrintInts.Show = True
                        PrintInts.TabPage = tb
                        Exit For
                    End If
                Next

            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds TabPrintInfo under TabName only when that key is absent. An existing entry is left as
    ''' it is, so the settings it already holds survive repeated calls.
    ''' </summary>
    Sub Set_DefaultSelection(LocalInfoDictionary As Dictionary(Of String, PrintInfo), TabName As String, TabPrintInfo As PrintInfo)
        Try
            If LocalInfoDictionary.ContainsKey(TabName) Then
                Dim a = LocalInfoDictionary.Item(TabName).text
            Else
                LocalInfoDictionary.Add(TabName, TabPrintInfo)
                Exit Sub
            End If
        Catch ex As Exception
            LocalInfoDictionary.Add(TabName, TabPrintInfo)
        End Try
    End Sub
    ''' <summary>
    ''' Seeds the defaults used when printing model input. Keys are tab page names, and the
    ''' PrintInfo text is what SetUpGroup later compares against those pages.
    ''' </summary>
    Sub Set_DefaultSelection_Input()
        Set_DefaultSelection(General, "TAB_General", New PrintInfo("General", False, True, True))
        Set_DefaultSelection(General, "TAB_Notes", New PrintInfo("Notes", False, True, False))
        Set_DefaultSelection(General, "TAB_GoalSeekControl", New PrintInfo("Goal Seek and Control", False, True, False))
        Set_DefaultSelection(General, "TAB_BillOfMaterials", New PrintInfo("Bill of Materials", False, True, False))
        Set_DefaultSelection(Pipe, "TAB_Pipes", New PrintInfo("Pipes", False, True, True))
        Set_DefaultSelection(Pipe, "TAB_FittingsAndLosses", New PrintInfo("Pipe Fittings & Losses", False, True, True))
        Set_DefaultSelection(Pipe, "TAB_PipeDetail", New PrintInfo("Pipe Detail Summary", False, True, False))
        Set_DefaultSelection(Pipe, "Pipe_Elevations", New PrintInfo("Pipe Elevations", True, True, False))
        Set_DefaultSelection(Pipe, "Pipe_Design_Alerts", New PrintInfo("Pipe Design Alerts", True, True, False))
        Set_DefaultSelection(Pipe, "Force_Sets", New PrintInfo("Force Sets", True, True, False))

        ' Junction entries are built at run time from the input form's junction tab pages, one per
        ' page, keyed by page name with underscores shown as spaces. Nothing is added when that
        ' form does not exist.
        If FORMInput Is Nothing Then
        Else
            For Each tb As RENVEVIATabPage In FORMInput.TAB_MDJunctions.TabPages
                Set_DefaultSelection(Junction, tb.Name, New PrintInfo(tb.Name.Replace("_", " "), True, True, True))
            Next
        End If
        ' The Special group gets its single entry only while the sizing summary form exists.
        If FormSizingSummary Is Nothing Then
        Else
            Set_DefaultSelection(Special, "Sizing Summary", New PrintInfo("Sizing Summary", False, True, False))
        End If

    End Sub
    Sub Set_DefaultSelection_Output()
        'Print infor sotres the tab page info like 
        'General to start with desired reportds
        Set_DefaultSelection(General, "Model_Reference_Information", New PrintInfo("Model Reference Information", False, True, True))
        Set_DefaultSelection(General, "TAB_General", New PrintInfo("General", False, True, True))
        Set_DefaultSelection(General, "TAB_Warnings", New PrintInfo("Warnings", False, True, True))
        Set_DefaultSelection(General, "TAB_DesignAlerts", New PrintInfo("Design Alerts", False, True, True))
        Set_DefaultSelection(General, "Applied_Standards", New PrintInfo("Applied Standards", False, True, True))
        Set_DefaultSelection(General, "Tab_SonicChoking", New PrintInfo("Sonic Choking", True, False, True))
        Set_DefaultSelection(General, "Pulsation_Summary", New PrintInfo("Pulsation Summary", True, False, False))
        Set_DefaultSelection(General, "Compressor_Fan_Summary", New PrintInfo("Compressor/Fan Summary", True, False, True))
        Set_DefaultSelection(General, "Compressor_Fan_Transient", New PrintInfo("Compressor/Fan Transient", True, False, False))
        Set_DefaultSelection(General, "Valve_Summary", New PrintInfo("Valve Summary", True, False, True))
        Set_DefaultSelection(General, "Valve_Transient", New PrintInfo("Valve Transient", True, False, False))
        Set_DefaultSelection(General, "Heat_Exchanger_Summary", New PrintInfo("Heat Exchanger Summary", True, False, True))
        Set_DefaultSelection(General, "Heat_Exchanger_Transient", New PrintInfo("Heat Exchanger Transient", True, False, False))
        Set_DefaultSelection(General, "Tank_Summary", New PrintInfo("Tank Summary", True, False, True))
        Set_DefaultSelection(General, "Tank_Transient", New PrintInfo("Tank Transient", True, False, False))
        Set_DefaultSelection(General, "Junction_Deltas", New PrintInfo("Junction Deltas", True, False, True))
        Set_DefaultSelection(General, "Junction_Deltas_Transient", New PrintInfo("Junction Deltas Transient", True, False, False))
        ' A key with spaces works the same as one with underscores here, because SetUpGroup
        ' compares the PrintInfo text, not the key.
        Set_DefaultSelection(General, "Solution Balance Summary", New PrintInfo("Solution Balance Summary", True, False, True))

        Set_DefaultSelection(General, "Cost_Report", New PrintInfo("Cost Report", True, False, False))

        Set_DefaultSelection(General, "Event_Messages_By_Jct", New PrintInfo("Event Messages By Jct", True, False, False))
        Set_DefaultSelection(General, "Event_Messages_By_Time", New PrintInfo("Event Messages By Time", True, False, False))
        Set_DefaultSelection(General, "GSC_Variables", New PrintInfo("GSC Variables", True, False, False))
        Set_DefaultSelection(General, "GSC_Goals", New PrintInfo("GSC Goals", True, False, False))

        'pipe
        Set_DefaultSelection(Pipe, "Pipe_Output_Table", New PrintInfo("Pipe Output Table", True, False, True))
        Set_DefaultSelection(Pipe, "Axial_Points_Table", New PrintInfo("Axial Points Table", True, False, False))
        Set_DefaultSelection(Pipe, "Pipe_Transient_Results", New PrintInfo("Pipe Transient Results", True, False, False))

        ' Whether automated sizing is used only changes the last PrintInfo argument of these three
        ' entries. Because existing keys are never replaced, the value chosen the first time an
        ' entry is seeded is the one that stays.
        If IsAutomatedSizingUsedAny() Then
            Set_DefaultSelection(Pipe, "Pipe_Sized_Output_Table", New PrintInfo("Pipe Sized Output Table", True, False, True))
            Set_DefaultSelection(Pipe, "Pipe_Constraints", New PrintInfo("Pipe Design Requirements", True, False, True))
            Set_DefaultSelection(Pipe, "Pipe_Library_Sources", New PrintInfo("Pipe Library Sources", True, False, True))
        Else
            Set_DefaultSelection(Pipe, "Pipe_Sized_Output_Table", New PrintInfo("Pipe Sized Output Table", True, False, False))
            Set_DefaultSelection(Pipe, "Pipe_Constraints", New PrintInfo("Pipe Design Requirements", True, False, False))
            Set_DefaultSelection(Pipe, "Pipe_Library_Sources", New PrintInfo("Pipe Library Sources", True, False, False))
        End If

        ' The Junction group also has a "Composition" key. The groups are separate dictionaries,
        ' so the keys do not collide.
        Set_DefaultSelection(Pipe, "Composition", New PrintInfo("Composition", True, False, False))
        Set_DefaultSelection(Pipe, "Pipe_Heat_Transfer_Table", New PrintInfo("Pipe Heat Transfer Table", True, False, False))
        Set_DefaultSelection(Pipe, "Slurry_Output_Table", New PrintInfo("Slurry Output Table", True, False, False))
        Set_DefaultSelection(Pipe, "Slurry_Transient_Output", New PrintInfo("Slurry Transient Output", True, False, False))
        Set_DefaultSelection(Pipe, "Pipe_Transient_Results_All_Pipes", New PrintInfo("Pipe Transient Results All Pipes", True, False, False))
        Set_DefaultSelection(Pipe, "Pipe_Transient_Max_Min_Results", New PrintInfo("Pipe Transient Max Min Results", True, False, False))

        'junctions
        Set_DefaultSelection(Junction, "All_Junction_Table", New PrintInfo("All Junction Table", True, False, True))
        Set_DefaultSelection(Junction, "Multiple_Loss_Table", New PrintInfo("Multiple Loss Table", True, False, False))
        Set_DefaultSelection(Junction, "Junction_Transient_Data", New PrintInfo("Junction Transient Data", True, False, True))

        ' The same rule applies as for the pipe sizing entries: this check only affects entries
        ' that are being added for the first time.
        If IsAutomatedSizingUsedAny() Then
            Set_DefaultSelection(Junction, "Pump_Constraints", New PrintInfo("Pump Design Requirements", True, False, True))
            Set_DefaultSelection(Junction, "CV_Constraints", New PrintInfo("CV Design Requirements", True, False, True))
            Set_DefaultSelection(Junction, "Jct_Constraints", New PrintInfo("Jct Design Requirements", True, False, True))
            Set_DefaultSelection(Junction, "Junction_Library_Sources", New PrintInfo("Junction Library Sources", True, False, True))
        Else
            Set_DefaultSelection(Junction, "Pump_Constraints", New PrintInfo("Pump Design Requirements", True, False, False))
            Set_DefaultSelection(Junction, "CV_Constraints", New PrintInfo("CV Design Requirements", True, False, False))
            Set_DefaultSelection(Junction, "Jct_Constraints", New PrintInfo("Jct Design Requirements", True, False, False))
            Set_DefaultSelection(Junction, "Junction_Library_Sources", New PrintInfo("Junction Library Sources", True, False, False))
        End If

        Set_DefaultSelection(Junction, "Composition", New PrintInfo("Composition", True, False, False))

        ' Adds one entry per output junction tab page, keyed by page name. If a page's name equals
        ' a key already seeded above, the earlier entry is kept.
        If FORMOutput Is Nothing Then
        Else
            For Each tb As RENVEVIATabPage In FORMOutput.TAB_JunctionOutput.TabPages
                Set_DefaultSelection(Junction, tb.Name, New PrintInfo(tb.Name.Replace("_", " "), True, False, False))
            Next
        End If


    End Sub
#End Region
    Property PrintReference As Boolean

    Property PrintSectionNewPage As Boolean = False
    Property PrintIgnoreEmpty As Boolean = False
    Property PrintModelDataExtra As Boolean

    ''' <summary>
    ''' Starts out as the parent form's font, which the constructor assigns.
    ''' </summary>
    Property Font As System.Drawing.Font
    ''' <summary>
    ''' Each group dictionary maps a tab key to its PrintInfo. The dictionaries are created with the
    ''' instance and only grow through Set_DefaultSelection; nothing here clears them.
    ''' </summary>
    Property General As New Dictionary(Of String, PrintInfo)
    Property Pipe As New Dictionary(Of String, PrintInfo)
    Property Junction As New Dictionary(Of String, PrintInfo)
    Property Special As New Dictionary(Of String, PrintInfo)

    Property FileName As String = ""

    ''' <summary>
    ''' Passed to SetUpGroup as its defdisplay argument, one for each matched group; the Special
    ''' group has none.
    ''' </summary>
    Dim DefaultSelection_General As New Dictionary(Of String, Boolean)
    Dim DefaultSelection_Pipe As New Dictionary(Of String, Boolean)
    Dim DefaultSelection_Junction As New Dictionary(Of String, Boolean)
End Class
