' Maps each help topic to an online URL and to a named destination in an offline PDF, and opens
' whichever one the current mode calls for. Constructing HelpLinksClass reads an XML file through
' XmlSerializer and fills its dictionary from the XML entries. It then gives a home URL to every
' member the XML lacks. If the XML cannot be read, each member gets the hardcoded fallback URL
' instead. Each HelpLinkItem keeps a reference to its parent dictionary and reads its OfflineMode
' flag, PDF paths and log when OpenHelpFile runs, and problems are written to a debug text file
' rather than raised.
Imports System.IO
Imports System.Xml.Serialization

Module HelpSource
    ''' <summary>
    ''' Holds Nothing until a HelpLinksClass is assigned; OpenHelpFile works through each item's own
    ''' parent reference, not through this field.
    ''' </summary>
    Friend HelpLinks As HelpLinksClass

    ''' <summary>
    ''' Member names double as the keys in the XML file, since SetUpHelpLinksObject matches each XML
    ''' Name against them by text, so renaming a member detaches it from its XML entry. Values are
    ''' implicit and count up from Home = 0, so inserting a member shifts every value after it.
    ''' </summary>
    Friend Enum HelpEnum
        None = -1 ' no help topic (ShowMessage's default)
        ''' <summary>
        ''' NoHelp is an alias of None, both -1, so Enum.GetValues returns -1 twice, which the setup
        ''' loops handle with ContainsKey and Distinct; Home gets 0 because counting continues from
        ''' NoHelp.
        ''' </summary>
        NoHelp = None
        Home
        Additional_Minor_Losses
        Annotations
        Area_Change_Specifications_Window
        Bill_of_Materials
        Branch_Specifications_Window
        Control_Valve_Specifications_Window
        Pump_Configuration
        Adding_Custom_Junction_Data_to_the_Component_Database
        Database_Manager
        Dead_End_Specifications_Window
        Editing_the_Component_Database
        Bend_Specifications_Window
        Workspace_Find
        Assigned_Flow_Specifications_Window
        Adding_Custom_Fluid_Properties_to_the_Fluid_Database
        General_Component_Specifications_Window
        Global_Junction_Editing
        Global_Pipe_Editing
        Select_Graph_Data_Window
        Creating_and_Managing_Saved_Groups
        Heat_Exchanger_Specifications_Window
        Model_Data_Control_Window
        Adding_Custom_Pipe_Insulations_to_the_Insulation_Database
        Solution_Progress_Window
        Jet_Pump_Specifications_Window
        Adding_Custom_Pipe_Materials_to_the_Material_Database
        Orifice_Specifications_Window
        Output_Control_Window
        Pipe_Specifications_Window
        Pipe_Segments
        Assigned_Pressure_Specifications_Window
        The_Role_of_Pressure_Junctions
        Print_Preview_Special
        Renumbering_the_Workspace_Objects
        Reservoir_Tank_Specifications_Window
        Scale_flip_Workspace_Description
        Scenario_Manager
        Screen_Specifications_Window
        Select_Special
        Browsing_Content_of_Databases
        Solution_Control
        Sort_Tables
        Spray_Discharge_Specifications_Window
        System_Properties
        Tee_Wye_Specifications_Window
        Valve_Specifications_Window
        Venturi_Specifications_Window
        Volume_Balance_Specifications_Window
        Copy_Graphics
        Export_as_Picture
        Resistance_Curves_As_General_Polynomials
        Moving_Pipe_and_Junction_Labels
        Information_on_Software_Installation
        Open_Model_Using_Last_Scenario
        Open_Menu
        Merging_Models
        Save_Graph_Data_As
        Save_Graph_As
        Save_Output_As
        Save_As
        Load_Background_Picture
        Running_Models_in_Batch_Mode
        Print_Menu
        Duplicate_Special
        Poor_Pump_Curve_Fits
        Database_Verification_Window
        Fluid_Properties_for_Pipes
        Transfer_Results_to_Initial_Guesses
        Raw_Data_Changes
        Warnings
        Keyboard_Shortcuts_for_Workspace
        Suggest_Pump
        Check_Valve_Specifications_Window
        Relief_Valve_Specifications_Window
        Three_Way_Valve_Specifications_Window
        Undefined_Objects_Window
        Cost_Settings_Window
        Fluid_Groups
        Converting_models_and_databases_from_AFT_Fathom_or_Mercury
        Energy_Cost_Database
        Importing_Excel_Data
        Save_Model_Data_As
        Customizing_Additional_Pipe_Losses
        Control_Valve_Failure_Action_if_Setpoint_Not_Achievable
        Customize_Units
        Cost_Summary_Window
        Tips_for_Using_Orthogonal_Drawing_Features
        Pump_vs_System_Curve_Methods
        Chempak_Data_Not_Found
        Compressor_Fan_Configuration
        Pump_Compressor_Fan_Specifications_Window
        Separator_Specifications_Window
        Poor_Compressor_Fan_Curve_Fits
        Gas_Accumulator_Specifications_Window
        Liquid_Accumulator_Specifications_Window
        Surge_Tank_Specifications_Window
        Air_Valve_Specifications_Window
        Weir_Specifications_Window
        Turbine_Specifications_Window
        Interstage_Bleed_Pump
        Pump_Acceleration_Head
        Design_Alerts
        Multi_Condition_Events
        Excel_Export_Manager
        Buried_Pipes
        REFPROP_Mixtures_Liquid
        Connected_Pipe_Material_Databases
        Convective_Heat_Transfer
        Simulated_Performance_Curve
        Transient_Data
        Total_Rotating_Inert
        FourQuad_Selection
        FourQuad_Reference_Point
        FourQuad_Data_Suggestion
        Chempak_Technical_Information
        Waterhammer_Assistant
        Optimization_Summary_Window
        Section_Pipes
        Pipe_Optimization_Parameters_Window
        Output_File_Time_Frame
        Combining_Pipes
        Exporting_Force_Data
        Including_Friction_And_Momentum
        Optimization_Control_Window
        WarningsAboutForceCalculations
        SpecificSpeedInformation
        Diameter_Window
        Advanced_Optimization_Control_window
        Pipe_Size_Range_Set_Definition
        Pipe_Linking_Definition
        Maximum_Cost_Group_Definition
        Constraint_Set_Definition
        Optimizing_Duct_Systems
        Optimization_Assistant
        Cost_Database_Window
        Scale_Tables
        Using_Cost_Databases
        Cost_Database_Overview
        Maximum_Cost_Group
        Cost_Application_Manager
        Transient_Control_Window
        Examples_Overview
        Goal_Seek_and_Control_Adjustments
        Estimating_M_From_Recorded_Data
        Solids_Databases
        System_Properties_with_NSL
        System_Properties_ATKF_Info
        Reference_Density
        Quick_Graph_Formatting
        Detailed_Graph_Formatting
        Reference_Inlet_Conditions
        Compressor_Map_Reference_Inlet_Conditions
        Module_Overview
        Estimating_Swing_Check_Valve_Inertia
        Estimating_Swing_Check_Valve_Submerged_Weight
        CheckValve_DecelerationData
        Bend_3_K
        GIS_Import
        Bend_EquivLen
        UserOptions_WaterHammer
        Defining_Force_Sets
        UserOptions_Units
        UserOptions_WorkSpace
        UserOptions_Parameters
        Caesar_Import
        PCF_Import
        EPA_Import
        Goal_Seek_And_Control_Inconsistencies
        Combine_Split_Pipes
        UserOptions_NFPA
        PFAPanel_UC_Help_Button
        Pulsation_Setup_Window
        PFA_Section_Pipes
        ANS_Introduction
        Sizing_Level
        Objective_Fundamentals
        Cost_Overview
        Initial_and_Recurring_Costs
        Sizing_Objective_Panel
        Automatically_Selected_Pipe_Size
        Cost_Report
        Common_Size_Group
        Size_Cost_Assignments_Panel
        Candidate_Set_Fundamentals
        Candidate_Set_Panel
        Design_Requirement_Fundamentals
        Boundaries_vs_Design_Requirements
        Design_Requirement_Panel
        Engineering_Database
        Assign_Cost_Databases_Panel
        Discrete_vs_Continuous_Fundamentals
        Search_Methods
        Sizing_Method_Panel
        Dependent_Design_Cases_Panel
        Model_Diagnostic_Window
        Scenario_Comparison_Tool
        UserOptions_Overview
        UserOptions_Files
        UserOptions_Sizing_Preferences
        Print_Format_Export_File_Menu
        Print_Format_Content_Tools_Menu
        PDF_Downloads
        PAT_Configuration
        Creating_Mixtures
        Pipe_Drawing_Mode_Options
        Examples_Overview_Metric
        Environmental_Properties
        MOC_Steady_Solution
        Advanced_Transient_Parametrs
        Overview_of_Help
        Goals_Panel
        Heat_Transfer_Panel
        Heat_Transfer_Sectioning_Panel
        Iterations_Panel
        Numerical_Controls_Panel
        Tolerance_Panel
        Variables_Panel
        Viscosity_Model_Panel
        Slurry_Model_Panel
        Carrier_Fluid_Panel
        Solids_Definition_Panel
        Slurry_Definition_Panel
        Advanced_Parameters_Panel
        Sizing_Summary_Panel
        Simulation_Duration_Panel
        Pipes_and_Junctions_Panel
        Analysis_Setup_Overview
        Pressure_Temperature_Limits_Panel
        Multiple_Fluids
        Output_Stations_Panel
        Output_Junctions_Panel
        Cavitation_Panel
        Transient_Friction_Panel
        PFA_Excitation_RPM_Scenarios
        Artificial_Transient_Detection_Panel
        Threading_Panel
        Rheological_Data_Type
        Homogeneous_Scale_Up
        Power_Law
        Bingham_Plastic
        Herschel_Bulkley
        Update_Fluids
        LongRunTime_General
        LongRunTime_Long_And_Short_Pipes
        LongRunTime_Combine_Pipes
        LongRunTime_Many_Unique_Lengths
        LongRunTime_Many_Sections_Controlling_Pipe
        LongRunTime_Very_Short_Pipe
        LongRunTime_Many_Time_Steps
        LongRunTime_Intense_Calculations
        ZeroLengthConnectorRestrictions
        SupersonicFlow
        JoinPipesForm
        SolverErrors
        TransientCheckpoint
        PartialTransientOutput
        FluidAccuracySettings
        ReciprocatingCompressor
        FourComponentSlurryModel
        ValveCharacteristic_BTNHelp
        ValvexT_BTNHelp
        ValveRestrictedArea_BTNHelp
        ValveBasisArea_BTNHelp
        ValveFLFD_BTNHelp
        ValveID_BTNHelp
        ValveSonicArea_BTNHelp
        Layers
        Layers_SettingsMoved
        Layers_QuickHelp
        Layers_VisualReport
        Layers_SettingsAnnotations
        Layers_SettingsColorMap
        Layers_SettingsDisplayTextControlJcts
        Layers_SettingsDisplayTextControlPipes
        Layers_SettingsDisplayTextObjects
        Layers_SettingsDrawings
        Layers_SettingsPipesAndJunctions
        Layers_SettingsScenarioComparison
        CustomJunctionIcons
        SetWorkspacePrintArea
        IsometricGrid
        CustomizeGraphFromWorkspaceOptions
        SoundPowerLevels
        CounterweightCV
        NewInThisVersion
        ViscosityCorrection
        Wavespeed
        Wasp_HanksBingham
        ParametricStudy
        ThermalLink
        SolverErrorExpansibility
        Layers_SettingsDesignAlert
        GraphAnnotation
        Global_Junction_Morph
        HeatExchangerHeatTransferOptions
        Subsonic_Loss
        Morph_Control_Valve
        GraphTypes
        Pipe_Filling_Draining
    End Enum

    ''' <summary>
    ''' Once constructed, this holds an item for every HelpEnum member, because both branches of
    ''' SetUpHelpLinksObject fill in any member the XML lacks. Lookups such as PDF_Downloads in
    ''' OpenHelpFile rely on that.
    ''' </summary>
    Friend Class HelpLinksClass
        Inherits Dictionary(Of HelpEnum, HelpLinkItem)
        ''' <summary>
        ''' Deserialized XML content, meaningful only when _XMLLoaded is True.
        ''' </summary>
        Private _XMLHelp As XMLHelpV2
        ''' <summary>
        ''' Set True only after Deserialize returns and the cast succeeds; SetUpHelpLinksObject
        ''' picks its branch on it.
        ''' </summary>
        Private _XMLLoaded As Boolean

        ''' <summary>
        ''' Log name combines the app name and major version, so an app named Demo at major version
        ''' 4 logs to HelpLinksDemo4Debug.txt.
        ''' </summary>
        Private _DebugFile As String = "HelpLinks" & GlobalDeclarations.AppName &
                                       My.Application.Info.Version.Major.ToString() & "Debug.txt"
        Friend DisplayExceptionsAsAssertionFailures As Boolean = False

        ''' <summary>
        ''' Field initializers, including XMLHelpPath and HardcodedFallbackURL declared below, run
        ''' before this body in VB, so setup sees them already set.
        ''' </summary>
        Friend Sub New()
            SetUpHelpLinksObject()
        End Sub

        ''' <summary>
        ''' Same naming pattern as the log file with an .xml extension, resolved through
        ''' CommonFiles.BuildFilePath.
        ''' </summary>
        Friend XMLHelpPath As String = CommonFiles.BuildFilePath("HelpLinks" & GlobalDeclarations.AppName &
                                                              My.Application.Info.Version.Major.ToString() & ".xml", 1, 0)

        ''' <summary>
        ''' Both stay Nothing when the XML is not loaded or names no PDF for that unit system;
        ''' File.Exists returns False for Nothing, so OpenHelpFile then shows its missing-file
        ''' message.
        ''' </summary>
        Friend PDFHelpPathEnglish As String
        Friend PDFHelpPathMetric As String
        Friend HardcodedFallbackURL As String = "https://help.example/documentation/Home.htm"

        ''' <summary>
        ''' Chooses between opening the PDF (True) and the URL (False) in OpenHelpFile; it is read
        ''' at call time, so changing it affects items already built.
        ''' </summary>
        Friend OfflineMode As Boolean = False

        ''' <summary>
        ''' Exception text and stack trace are appended straight after Message with no separator.
        ''' The assertion is raised only when an exception is passed and
        ''' DisplayExceptionsAsAssertionFailures is True, and Debug.Assert is compiled only into
        ''' debug builds.
        ''' </summary>
        Friend Sub WriteToHelpLog(ByVal Message As String, Optional ex As Exception = Nothing)
            If ex IsNot Nothing Then
                Message &= ex.Message
                Message &= ex.StackTrace
            End If
            CommonFiles.WriteDebugLineToFile(Message, 0, _DebugFile, 8, 0, False)
            If ex IsNot Nothing Then System.Diagnostics.Debug.Assert(Not DisplayExceptionsAsAssertionFailures, Message)
        End Sub

        ''' <summary>
        ''' Two separate Try blocks let a stream failure exit before any reader exists, while a
        ''' parse failure still reaches the Close below; in both cases _XMLLoaded stays False and
        ''' the failure is only logged.
        ''' </summary>
        Friend Sub DeserializeXMLHelp()
            Dim x As XmlSerializer
            Dim fs As StreamReader

            Try
                fs = New StreamReader(XMLHelpPath)
            Catch ex As Exception
                WriteToHelpLog("There was a problem loading the HelpLinks.xml file. Could not create stream.", ex)
                Exit Sub
            End Try

            Try
                x = New XmlSerializer(GetType(XMLHelpV2))
                _XMLHelp = CType(x.Deserialize(fs), XMLHelpV2)
                _XMLLoaded = True

            Catch ex As Exception
                WriteToHelpLog("There was a problem loading the HelpLinks.xml file. Could not deserialize XML.", ex)
            End Try


            ' Closes the reader whether or not deserialization succeeded; nothing after this reads
            ' the stream.
            If fs IsNot Nothing Then
                fs.Close()
            End If

        End Sub

        ''' <summary>
        ''' Expects an empty dictionary: in the fallback branch Add throws on a key that already
        ''' exists, so this is meant to run once, from the constructor.
        ''' </summary>
        Friend Sub SetUpHelpLinksObject()

            ' Removes any file with the log's name from the startup folder before
            ' DeserializeXMLHelp can log anything during this setup.
            Dim DebugFilePath As String = System.Windows.Forms.Application.StartupPath & "\" & _DebugFile
            CommonFiles.DeleteFile(DebugFilePath)
            DeserializeXMLHelp()

            If _XMLLoaded = True Then

                Dim HomeHelpURL As String

                ' A missing PDF name is logged and leaves that path Nothing; the URL mapping
                ' continues regardless.
                If String.IsNullOrEmpty(_XMLHelp.PDF.English) Then
                    WriteToHelpLog(
                        $"The English Unit PDF for App={My.Application.Info.AssemblyName}, Version={My.Application.Info.Version.Major} was not found.")
                Else
                    PDFHelpPathEnglish = CommonFiles.BuildFilePath(_XMLHelp.PDF.English, 1, 0)
                End If

                If String.IsNullOrEmpty(_XMLHelp.PDF.Metric) Then
                    WriteToHelpLog(
                        $"The Metric Unit PDF for App={My.Application.Info.AssemblyName}, Version={My.Application.Info.Version.Major} was not found.")
                Else
                    PDFHelpPathMetric = CommonFiles.BuildFilePath(_XMLHelp.PDF.Metric, 1, 0)
                End If
                'The home URL is used wherever the XML assigns no specific URL.
                'If the home defined in XML isn't set, use a hardcoded one.
                HomeHelpURL = (From x In _XMLHelp.Enum Where x.Name = HelpEnum.Home.ToString).First.URL
                ' The query above compares Name with "Home" exactly, case included, and First
                ' throws when no element matches, so a loaded XML must contain an element named
                ' exactly Home. An empty Home URL is replaced here.
                If String.IsNullOrEmpty(HomeHelpURL) Then
                    HomeHelpURL = HardcodedFallbackURL
                End If

                '##HERE THE XML IS PARSED AND PUT INTO THE DICTIONARY
                For Each xE In _XMLHelp.Enum
                    Dim EnumOfXML As HelpEnum

                    ' TryParse ignores case, so a Name of bend_specifications_window maps to
                    ' Bend_Specifications_Window. It also accepts numeric text, so "3" maps to
                    ' Area_Change_Specifications_Window. Names None and NoHelp both parse to -1,
                    ' so whichever comes second is logged as a duplicate.
                    If [Enum].TryParse(xE.Name, True, EnumOfXML) = True Then
                        Dim newItem As New HelpLinkItem(Me, EnumOfXML)
                        newItem.URL = xE.URL
                        If String.IsNullOrEmpty(newItem.URL) Then newItem.URL = HomeHelpURL
                        ' An empty PDFNamedDestination is kept as is; OpenHelpFile then opens the
                        ' PDF without jumping to a destination.
                        newItem.PDFLink = xE.PDFNamedDestination
                        ' First occurrence wins; later entries for the same member are logged and
                        ' dropped.
                        If Me.ContainsKey(EnumOfXML) Then
                            WriteToHelpLog($"The XML Item ({EnumOfXML}) is a duplicate key")
                            Continue For
                        Else
                            Me.Add(EnumOfXML, newItem)
                        End If
                    Else
                        WriteToHelpLog($"The XML Item ({xE.Name}) refers to a non-existent enum")
                        Continue For
                    End If
                Next

                'Here we add all of the entries to the dictionary that the XML file is lacking,
                'pointing them to the home URL.
                For Each x As HelpEnum In [Enum].GetValues(GetType(HelpEnum))
                    ' This check also absorbs the second -1 from GetValues, since the first one
                    ' was already added under the same key.
                    If Not Me.ContainsKey(x) Then
                        Dim newItem As New HelpLinkItem(Me, x)
                        newItem.URL = HomeHelpURL
                        Me.Add(x, newItem)
                        WriteToHelpLog($"The XML file did not have an entry for ({x})")
                    End If
                Next

            Else
                'The XML was not loaded, so every entry gets the default values. None and NoHelp
                ' share one value, so each value is taken once.
                For Each x As HelpEnum In [Enum].GetValues(GetType(HelpEnum)).Cast(Of HelpEnum).Distinct()
                    ' These items keep the fallback URL set by the HelpLinkItem constructor. Both
                    ' PDF paths stay Nothing.
                    Dim newItem As New HelpLinkItem(Me, x)
                    Me.Add(x, newItem)
                Next
            End If
        End Sub

        Private Enum HelpDataType
            URL
            PDFNamedDestination
        End Enum

    End Class

    ''' <summary>
    ''' One help topic's link pair. It keeps a reference to the dictionary that built it because
    ''' opening needs the shared OfflineMode flag, the PDF paths, the log and the PDF_Downloads and
    ''' Examples_Overview_Metric items.
    ''' </summary>
    Friend Class HelpLinkItem
        Private _HelpLinks As HelpLinksClass
        Private _Enum As HelpEnum

        Friend Sub New(HelpLinksParentClass As HelpLinksClass, AssociatedEnum As HelpEnum)
            _HelpLinks = HelpLinksParentClass
            _Enum = AssociatedEnum
            ' Every item starts at the fallback URL; the XML branch then overwrites it, so only
            ' items built without the XML keep it.
            URL = _HelpLinks.HardcodedFallbackURL
        End Sub

        ''' <summary>
        ''' Named destination inside the PDF; Nothing when the XML gives none or was not loaded, in
        ''' which case the PDF is opened without a destination.
        ''' </summary>
        Friend PDFLink As String
        Friend URL As String

        ''' <summary>
        ''' Offline mode picks a PDF and tries the reader executable with a named destination,
        ''' falling back to Process.Start on the PDF path itself; online mode starts the URL. Every
        ''' failure is logged and none is rethrown.
        ''' </summary>
        Friend Sub OpenHelpFile()

            If _HelpLinks.OfflineMode = True Then
                ' English is used only when its file exists and this item's PDFLink is not the
                ' same reference as the Examples_Overview_Metric link, since IsNot on strings
                ' compares references, not text. And evaluates both sides, so that lookup runs
                ' every time. Otherwise the metric path is used even if that file is missing,
                ' which the check below reports.
                Dim PDFPath As String = ""
                'Check to see if language is English or metric. The PDFLinks differ slightly because metric does not have
                'a "What's New in this version section"

                If CommonFiles.FileExists(_HelpLinks.PDFHelpPathEnglish) And PDFLink IsNot _HelpLinks(HelpEnum.Examples_Overview_Metric).PDFLink Then

                    PDFPath = _HelpLinks.PDFHelpPathEnglish
                Else
                    PDFPath = _HelpLinks.PDFHelpPathMetric

                End If

                ' The message is informational only, and execution continues into the launch
                ' attempts below even when neither PDF exists. Its help argument -1 is
                ' HelpEnum.None, so the box offers no help topic.
                If Not File.Exists(PDFPath) Then
                    Common_Mod.ShowMessage(
                        $"The offline help file PDF does not exist in ({_HelpLinks.PDFHelpPathEnglish}) or ({_HelpLinks.PDFHelpPathMetric}). Please go to ({_HelpLinks(HelpEnum.PDF_Downloads).URL}) for instructions and download links.",
                        MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, CType(-1, HelpEnum),
                        MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                End If


                If Not String.IsNullOrEmpty(PDFLink) Then
                    Try

                        Dim myProcessInfo As New System.Diagnostics.ProcessStartInfo()
                        Dim myProcess As New System.Diagnostics.Process()

                        'Pass the Named destination and the PDF location as a string to acrobat

                        myProcessInfo.FileName = "AcroRd32.exe"
                        ' For PDFLink Dest1 and path C:\Help\Guide.pdf this yields  /A
                        ' "pagemode=bookmarks&nameddest=Dest1" "C:\Help\Guide.pdf", with the
                        ' destination and path built into the string directly.
                        myProcessInfo.Arguments = String.Format(
                            "  /A ""pagemode=bookmarks" & "&nameddest=" & PDFLink & """" & " """ & PDFPath & """", PDFLink,
                            PDFPath)
                        myProcess.StartInfo = myProcessInfo
                        myProcess.Start()
                        ' Dispose frees only this Process object's resources; the started reader
                        ' keeps running.
                        myProcess.Dispose()

                    Catch ex As Exception
                        Try
                            _HelpLinks.WriteToHelpLog(
                                $"Launching acrobat to the named destination ({PDFLink}) for the enum ({_Enum.ToString}) failed.",
                                ex)
                            ' When the reader cannot be started with the destination, opening the
                            ' PDF path directly still shows the document, just without the jump.
                            System.Diagnostics.Process.Start(PDFPath)
                        Catch ex2 As Exception
                            _HelpLinks.WriteToHelpLog("Backup launch of pdf failed.", ex2)
                        End Try
                    End Try
                Else
                    Try
                        System.Diagnostics.Process.Start(PDFPath)
                    Catch ex As Exception
                        _HelpLinks.WriteToHelpLog($"Launching offline pdf failed.", ex)
                    End Try
                End If

            Else 'For the online URLs
                Try
                    ' For fallback items this is HardcodedFallbackURL; for the other items it is
                    ' the XML's specific URL or the home URL.
                    System.Diagnostics.Process.Start(URL)
                Catch ex As Exception
                    _HelpLinks.WriteToHelpLog($"There was a problem launching the URL: {URL}", ex)
                End Try

            End If
        End Sub


    End Class
End Module
