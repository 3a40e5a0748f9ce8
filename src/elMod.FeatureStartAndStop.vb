' Turns a user action (a menu command, a form opening or closing, a demo event or an API call)
' into one or more short feature codes and reports each to the licensing object oShafer as a
' transaction under a parent feature. It runs only when telemetry collection is on and the
' eLicense protection mode is active. The parent transaction ID is looked up once in elFeatures
' and kept in the shared transactionParent, and every code is sent as "parent\code". Each
' transaction is normally started and ended at once; on request it stays open and its ID and path
' go back to the caller.
Imports DevExpress.Spreadsheet
Imports System.Net.Mail
Imports Northwoods.Go
Imports System.Drawing.Drawing2D
Imports System.Text.Json
Imports System.Runtime.Serialization.Json
Imports System.Threading.Thread
Imports System.Web
Imports System.Management
Imports System.ServiceModel.Security
Imports AFT
Imports System.Security.Cryptography
Imports DevExpress.Data.Filtering.Helpers
Imports System.IO.Compression
Imports System.Security.Cryptography.X509Certificates

Partial Module elMod


    ''' <summary>
    ''' Slocation picks the event family and sDescription the item within it; FormOpened is read
    ''' only for "FormOpen". TransactionID and TransactionDescription are written only when
    ''' KeepTransactionOpen is True and at least one code is sent.
    ''' </summary>
    Public Sub FeatureStartAndStop(ByVal Slocation As String,
                    ByVal sDescription As String,
                    Optional ByVal FormOpened As Object = Nothing,
                    Optional ByVal KeepTransactionOpen As Boolean = False,
                    Optional ByRef TransactionID As UInteger = 0,
                    Optional ByRef TransactionDescription As String = "")

        ' Telemetry switched off means no lookup, no code building and no call to oShafer.
        If elCheckoutCollectTelemetry = False Then Exit Sub

        ' Collects every code this one call will send; the closing of the solution progress form
        ' adds two or three entries, and the other cases add at most one.
        Dim sDescriptions As New List(Of String)
        ' Passed to GetAppNumber when the parent feature key is built.
        Dim m As String = ""
        ' Scratch buffer for codes assembled piece by piece, in the form-close and API branches.
        Dim sTXNDescription As String = ""
        ' Holds the component count for one junction type while the run summary is built.
        Dim iCount As Integer

        ' In any other protection mode the method ends without reporting anything.
        If ProtectionMode = GlobalDeclarations.protectmodeEnum.protectmodeELicense Then
            ' Receives the ID of each transaction started in the send loop below.
            Dim lTransactionID As UInteger

            ' The parent ID is shared module state: once a lookup succeeds, later calls reuse it.
            ' While it stays 0, the lookup is tried again on every call.
            If transactionParent = 0 Then

                ' The key is "S" for a standalone license or "M" otherwise, followed by the app
                ' number padded to two digits. For example, a standalone license with app number 3
                ' gives "S03".
                Dim sK As String = IIf(elLicenseStandalone = True, "S", "M") & Format(GetAppNumber(m), "00")
                ' A missing key leaves transactionParent at 0, so the codes below are still built
                ' but the check before the send loop exits without sending them.
                If elFeatures.ContainsKey(sK) Then transactionParent = elFeatures.Item(sK).TXNID

            End If

            ' Each branch writes codes that start with a family letter: "M:" for menu commands,
            ' "F:" for junction forms, "R:" for the run summary, "D:" for demo events and "A:" for
            ' API calls.
            Select Case Slocation
                Case "Menu"
                    ' The match ignores case and surrounding spaces, so " tb_file_merge " is
                    ' treated as "TB_FILE_MERGE". A name that is not listed and does not match the
                    ' prefixes under Case Else adds no code, and nothing is sent.
                    Select Case sDescription.ToUpper.Trim
                        Case "TB_FILE_EXPORTEXCELNOW" : sDescriptions.Add("M:F-EEEN")
                        Case "TB_FILE_MERGE" : sDescriptions.Add("M:F-M")
                        Case "TB_FILE_STARTBATCHRUN" : sDescriptions.Add("M:F-SB")
                        Case "TB_FILE_LOADBACKGROUNDPICTURE" : sDescriptions.Add("M:F-BP")
                        Case "TB_FILE_EXCEL_IMPORT" : sDescriptions.Add("M:F-IECD")
                        Case "TB_FILE_IMPORT_PCF" : sDescriptions.Add("M:F-IPCF")
                        Case "TB_FILE_IMPORT_CNF" : sDescriptions.Add("M:F-ICII")
                        Case "TB_FILE_GISIMPORT" : sDescriptions.Add("M:F-IGIS")
                        Case "TB_FILE_IMPORT_EPANET" : sDescriptions.Add("M:F-IEPA")
                        Case "TB_FILE_EXPORTEPANET" : sDescriptions.Add("M:F-EEPA")
                        Case "TB_FILE_EXIT" : sDescriptions.Add("M:F-Exit")
                        Case "TB_WORKSPACE_UNDO" : sDescriptions.Add("M:E-Undo")
                        Case "TB_WORKSPACE_REDO" : sDescriptions.Add("M:E-Redo")
                        Case "TB_EDIT_DUPLICATESPECIAL" : sDescriptions.Add("M:E-DS")
                        Case "TB_EDIT_SELECTLASTSELECTION" : sDescriptions.Add("M:E-LS")
                        Case "TB_EDIT_SFP_PIPESONLY" : sDescriptions.Add("M:E-SFP-P")
                        Case "TB_EDIT_SFP_JUNCTIONSONLY" : sDescriptions.Add("M:E-SFP-J")
                        Case "TB_EDIT_SFP_ALLOBJECTSEXCLUDING" : sDescriptions.Add("M:E-SFP-OE")
                        Case "TB_EDIT_SFP_ALLOBJECTSINCLUDING" : sDescriptions.Add("M:E-SFP-OI")
                        Case "TS_SM_EDIT_SELECTSHORTESTPATH_ATOB" : sDescriptions.Add("M:E-SSP-AB")
                        Case "TS_SM_EDIT_SELECTSHORTESTPATH_BTOA" : sDescriptions.Add("M:E-SSP-BA")
                        Case "TB_EDIT_CUSTOMICON" : sDescriptions.Add("M:E-CI")
                        Case "TB_P_CUSTOMICON" : sDescriptions.Add("M:E-CI")
                        ' Both the edit-menu and workspace-menu versions of a command are reported
                        ' under one code, so the two menus are counted together.
                        Case "TB_EDIT_SPEC_COND_NONE", "TB_WKSP_SPEC_COND_NONE" : sDescriptions.Add("M:E-SC-N")
                        Case "TB_EDIT_SPEC_COND_CLOSED", "TB_WKSP_SPEC_COND_CLOSED" : sDescriptions.Add("M:E-SC-C")
                        Case "TB_EDIT_GROUPCREATE" : sDescriptions.Add("M:E-G-C")
                        Case "TB_EDIT_GROUPSELECT" : sDescriptions.Add("M:E-G-S")
                        Case "TB_EDIT_GROUPMANAGER" : sDescriptions.Add("M:E-G-M")
                        Case "TB_EDIT_RENUMBERWIZARD" : sDescriptions.Add("M:E-RW")
                        Case "TB_EDIT_RENUMBERAUTOMATIC" : sDescriptions.Add("M:E-RA")
                        Case "TB_EDIT_RENUMBERINCREMENT" : sDescriptions.Add("M:E-RI")
                        Case "TB_EDIT_JOINSELECTEDPIPES" : sDescriptions.Add("M:E-JPJ")
                        Case "BTN_SPLITPIPEINTERMEDIATEELEV" : sDescriptions.Add("M:E-SP")
                        Case "TB_EDIT_GLOBALPIPEEDIT" : sDescriptions.Add("M:E-GP")
                        Case "TB_EDIT_CLEAR" : sDescriptions.Add("M:E-CI")
                        Case "TB_VIEW_LAST" : sDescriptions.Add("M:V-L")
                        Case "TS_VIEW_SELECT" : sDescriptions.Add("M:V-W-SO")
                        Case "TB_VIEW_SHOWMAP" : sDescriptions.Add("M:V-W-SM")
                        Case "TS_VIEW_PAN" : sDescriptions.Add("M:V-W-P")
                        Case "TB_WORKSPACE_MAGNIFIER" : sDescriptions.Add("M:V-W-M")
                        Case "TSBPOINTVR" : sDescriptions.Add("M:V-VR-SO")
                        Case "TSBPANVR" : sDescriptions.Add("M:V-VR-P")
                        Case "TSBMAGNIFIERVR" : sDescriptions.Add("M:V-VR-M")
                        Case "TB_VIEW_SHOWOBJECTSTATUS" : sDescriptions.Add("M:V-SOS")
                        Case "TB_VIEW_LISTUNDEFINED" : sDescriptions.Add("M:V-LUO")
                        Case "TB_VIEW_EXTENDEDMODELCHECK" : sDescriptions.Add("M:V-EMC")
                        Case "TB_OPTIONS_HIGHLIGHT" : sDescriptions.Add("M:V-H")
                        Case "TB_VIEW_BOOKMARK_SET" : sDescriptions.Add("M:V-B-S")
                        Case "TB_VIEW_BOOKMARK_DELETE" : sDescriptions.Add("M:V-B-D")
                        Case "TB_VIEW_BOOKMARK_DELETEALL" : sDescriptions.Add("M:V-B-DA")
                        Case "TB_VIEW_BOOKMARK_NEXT" : sDescriptions.Add("M:V-B-N")
                        Case "TB_VIEW_BOOKMARK_PREVIOUS" : sDescriptions.Add("M:V-B-P")
                        Case "TB_VIEW_FIND" : sDescriptions.Add("M:V-F")
                        Case "TB_ANALYSIS_EXTENDEDOPT" : sDescriptions.Add("M:A-EO")
                        Case "TB_ANALYSIS_RUNMODEL" : sDescriptions.Add("M:A-RM")
                        Case "TB_VIEW_SCENARIOMANAGER" : sDescriptions.Add("M:T-SM")
                        Case "TB_VIEW_LASTSCENARIO" : sDescriptions.Add("M:T-LS")
                        Case "TB_VIEW_GENERATEDISCONNECTSCENARIO" : sDescriptions.Add("M:T-DS")
                        Case "TB_VIEW_OUTPUTCONTROL" : sDescriptions.Add("M:T-OC")
                        Case "TB_VIEW_PRINTFORMATOUTPUT" : sDescriptions.Add("M:T-PO")
                        Case "TB_OPTIONS_LANGUAGE_ENGLISH" : sDescriptions.Add("M:T-L-E")
                        Case "TB_OPTIONS_LANGUAGE_FRENCH" : sDescriptions.Add("M:T-L-F")
                        Case "TB_OPTIONS_LANGUAGE_SPANISH" : sDescriptions.Add("M:T-L-S-LA")
                        Case "TB_OPTIONS_LANGUAGE_SPANISHIBERIAN" : sDescriptions.Add("M:T-L-S-I")
                        Case "TB_OPTIONS_LANGUAGE_GERMAN" : sDescriptions.Add("M:T-L-G")
                        Case "TB_OPTIONS_LANGUAGE_ITALIAN" : sDescriptions.Add("M:T-L-I")
                        Case "TB_OPTIONS_LANGUAGE_PORTUGESE" : sDescriptions.Add("M:T-L-P")
                        Case "TB_OPTIONS_LANGUAGE_CHINESE" : sDescriptions.Add("M:T-L-C")
                        Case "TB_OPTIONS_LANGUAGE_USERSPECIFIED" : sDescriptions.Add("M:T-L-US")
                        Case "TB_VIEW_MODELDATACONTROL" : sDescriptions.Add("M:T-MDC")
                        Case "TB_VIEW_PRINTFORMATINPUT" : sDescriptions.Add("M:T-PMD")
                        Case "TB_VIEW_SELECTGRAPHDATA" : sDescriptions.Add("M:T-SGD")
                        Case "TB_GR_FORMATQUICK" : sDescriptions.Add("M:T-QG")
                        Case "TB_VIEW_VISUALREPORTCONTROL" : sDescriptions.Add("M:T-VRC")
                        Case "TB_VIEW_DESIGNALERTS" : sDescriptions.Add("M:T-DA")
                        Case "TB_TOOLS_MULTICONDITIONEVENTS" : sDescriptions.Add("M:T-MCE")
                        Case "TB_VIEW_COSTAPPMANAGER" : sDescriptions.Add("M:T-CM")
                        Case "TB_VIEW_COSTSUMMARY" : sDescriptions.Add("M:T-CS")
                        Case "TB_VIEW_ANNOTATIONMANAGER" : sDescriptions.Add("M:T-AM")
                        Case "TB_PROPVIEW_SC" : sDescriptions.Add("M:T-PV-SC")
                        Case "TB_PROPVIEWER_CP" : sDescriptions.Add("M:T-PV-CP")
                        Case "TB_OPTIONS_MODULES" : sDescriptions.Add("M:T-M")
                        Case "TB_TOOLS_MODELDIAGNOSTICS" : sDescriptions.Add("M:T-MD")
                        Case "TB_TOOLS_OPTIONS" : sDescriptions.Add("M:T-UO")
                        Case "TB_SHOWALLOBJS" : sDescriptions.Add("M:T-SAO")
                        Case "TB_OPTIMIZATION_OPENSIZEPANEL" : sDescriptions.Add("M:S-SP")
                        Case "TB_OPTIMIZATION_PIPEPARAMETERS" : sDescriptions.Add("M:S-PP")
                        Case "TB_OPTIMIZATION_PUMPPARAMETERS" : sDescriptions.Add("M:S-JPP")
                        Case "TB_OPTIMIZATION_CONTROLVALVEPARAMETERS" : sDescriptions.Add("M:S-CVP")
                        Case "TB_OPTIMIZATION_GENERALJUNCTIONPARAMETERS" : sDescriptions.Add("M:S-GJP")
                        Case "TB_OPTIMIZATION_LINKING" : sDescriptions.Add("M:S-LP")
                        Case "TB_SIZING_SUMMARY" : sDescriptions.Add("M:S-SS")
                        Case "TB_DATABASE_LIBRARYMANAGER" : sDescriptions.Add("M:L-LM")
                        Case "TB_WINDOWRESET" : sDescriptions.Add("M:AR-PW-R")
                        Case "TB_WINDOWVERT2" : sDescriptions.Add("M:AR-PW-V")
                        Case "TB_WINDOWHORZ2" : sDescriptions.Add("M:AR-PW-H")
                        Case "TB_WINDOWTILE4" : sDescriptions.Add("M:AR-PW-T")
                        Case "TB_ARRANGE_ROTATESELECTIONRIGHT" : sDescriptions.Add("M:AR-RS-R")
                        Case "TB_ARRANGE_ROTATESELECTIONLEFT" : sDescriptions.Add("M:AR-RS-L")
                        Case "TB_ARRANGE_ALIGN_BOTH_LEFT" : sDescriptions.Add("M:AR-A-B-L")
                        Case "TB_ARRANGE_ALIGN_BOTH_CENTER" : sDescriptions.Add("M:AR-A-B-C")
                        Case "TB_ARRANGE_ALIGN_BOTH_RIGHT" : sDescriptions.Add("M:AR-A-B-R")
                        Case "TB_ARRANGE_ALIGN_BOTH_TOP" : sDescriptions.Add("M:AR-A-B-T")
                        Case "TB_ARRANGE_ALIGN_BOTH_MIDDLE" : sDescriptions.Add("M:AR-A-B-M")
                        Case "TB_ARRANGE_ALIGN_BOTH_BOTTOM" : sDescriptions.Add("M:AR-A-B-B")
                        Case "TB_ARRANGE_ALIGN_JUNCTIONS_LEFT" : sDescriptions.Add("M:AR-A-J-L")
                        Case "TB_ARRANGE_ALIGN_JUNCTIONS_CENTER" : sDescriptions.Add("M:AR-A-J-C")
                        Case "TB_ARRANGE_ALIGN_JUNCTIONS_RIGHT" : sDescriptions.Add("M:AR-A-J-R")
                        Case "TB_ARRANGE_ALIGN_JUNCTIONS_TOP" : sDescriptions.Add("M:AR-A-J-T")
                        Case "TB_ARRANGE_ALIGN_JUNCTIONS_MIDDLE" : sDescriptions.Add("M:AR-A-J-M")
                        Case "TB_ARRANGE_ALIGN_JUNCTIONS_BOTTOM" : sDescriptions.Add("M:AR-A-J-B")
                        Case "TB_ARRANGE_ALIGN_PIPES_LEFT" : sDescriptions.Add("M:AR-A-P-L")
                        Case "TB_ARRANGE_ALIGN_PIPES_CENTER" : sDescriptions.Add("M:AR-A-P-C")
                        Case "TB_ARRANGE_ALIGN_PIPES_RIGHTS" : sDescriptions.Add("M:AR-A-P-R")
                        Case "TB_ARRANGE_ALIGN_PIPES_TOP" : sDescriptions.Add("M:AR-A-P-T")
                        Case "TB_ARRANGE_ALIGN_PIPES_MIDDLE" : sDescriptions.Add("M:AR-A-P-M")
                        Case "TB_ARRANGE_ALIGN_PIPES_BOTTOM" : sDescriptions.Add("M:AR-A-P-B")
                        Case "TB_ARRANGE_2D" : sDescriptions.Add("M:AR-PDM-F")
                        Case "TB_ARRANGE_ORTHOGONAL" : sDescriptions.Add("M:AR-PDM-O")
                        Case "TB_ARRANGE_ISOMETRIC" : sDescriptions.Add("M:AR-PDM-I")
                        Case "TB_ARRANGE_SNAPTOGRID" : sDescriptions.Add("M:AR-STG")
                        Case "TB_ARRANGE_SHOWGRID" : sDescriptions.Add("M:AR-SG")
                        Case "TB_ARRANGE_ORTHOGONALIZESELECTED" : sDescriptions.Add("M:AR-OS")
                        Case "TB_ARRANGE_FLIPVERTEX" : sDescriptions.Add("M:AR-FV")
                        Case "TB_ARRANGE_SCALEFLIPWORKSPACE" : sDescriptions.Add("M:AR-SFW")
                        Case "TB_ARRANGE_SETLOCATIONSTOPARENT" : sDescriptions.Add("M:AR-STP")
                        Case "TB_ARRANGE_RESETLABEL" : sDescriptions.Add("M:AR-RLL")
                        Case "TB_P_NOSNAP" : sDescriptions.Add("M:AR-NSIG")
                        Case "TB_ARRANGE_SEGMENTPIPE_ADD_ONE" : sDescriptions.Add("M:AR-SP-AO")
                        ' These segment entries use bare control names with no "TB_" prefix. The
                        ' number in each name carries over to the end of its code; for example,
                        ' "SEGMENT8" gives "M:AR-SP-AM-8".
                        Case "SEGMENTTOP" : sDescriptions.Add("M:AR-SP-AR-T")
                        Case "SEGMENTBOTTOM" : sDescriptions.Add("M:AR-SP-AR-B")
                        Case "SEGMENT2" : sDescriptions.Add("M:AR-SP-AM-2")
                        Case "SEGMENT4" : sDescriptions.Add("M:AR-SP-AM-4")
                        Case "SEGMENT8" : sDescriptions.Add("M:AR-SP-AM-8")
                        Case "SEGMENT10" : sDescriptions.Add("M:AR-SP-AM-10")
                        Case "TB_ARRANGE_SEGMENTPIPE_REMOVE_ONE" : sDescriptions.Add("M:AR-SP-R")
                        Case "TB_ARRANGE_SEGMENTPIPE_REMOVE_ALL" : sDescriptions.Add("M:AR-SP-RA")
                        Case "TB_ARRANGE_LOCK" : sDescriptions.Add("M:AR-L")
                        Case "TB_ARRANGE_REVERSEDIRECTION" : sDescriptions.Add("M:AR-RD")
                        Case "TB_WINDOW_WORKSPACE" : sDescriptions.Add("M:W-W")
                        Case "TB_WINDOW_SIZING" : sDescriptions.Add("M:W-S")
                        Case "TB_WINDOW_MODELDATA" : sDescriptions.Add("M:W-MD")
                        Case "TB_WINDOW_OUTPUT" : sDescriptions.Add("M:W-O")
                        Case "TB_WINDOW_GRAPHRESULTS" : sDescriptions.Add("M:W-GR")
                        Case "TB_WINDOW_VISUALREPORT" : sDescriptions.Add("M:W-VR")
                        Case "TB_HELP_CONTENTS" : sDescriptions.Add("M:H-HF")
                        Case "TB_HELP_USERGUIDES_QUICK_START_ENGLISH" : sDescriptions.Add("M:H-QS-E")
                        Case "TB_HELP_USERGUIDES_QUICK_START_SI" : sDescriptions.Add("M:H-QS-M")
                        Case "TB_HELP_QUICKSTARTVIDEOENGLISH" : sDescriptions.Add("M:H-QSV-E")
                        Case "TB_HELP_QUICKSTARTVIDEOSI" : sDescriptions.Add("M:H-QSV-M")
                        Case "TS_USERGUIDES_ANSQUICKSTART_ENGLISH" : sDescriptions.Add("M:H-ANS-QS-E")
                        Case "TS_USERGUIDES_ANSQUICKSTART_METRIC" : sDescriptions.Add("M:H-ANS-QS-M")
                        Case "TB_HELP_OPTASSISTANT" : sDescriptions.Add("M:H-OA")
                        Case "TB_HELP_WATERHAMMER_ASSISTANT" : sDescriptions.Add("M:H-WA")
                        Case "TB_HELP_EXAMPLES_ENGLISH" : sDescriptions.Add("M:H-E-E")
                        Case "TB_HELP_EXAMPLES_SI" : sDescriptions.Add("M:H-E-M")
                        Case "TB_HELP_VIDEOTUTORIAL" : sDescriptions.Add("M:H-VT")
                        Case "TB_HELP_TECHNICALSEMINARS" : sDescriptions.Add("M:H-TS")
                        Case "TB_HELP_FLOWEXPERTPACKAGE" : sDescriptions.Add("M:H-FEP")
                        Case "TB_HELP_ONLINE" : sDescriptions.Add("M:H-OLC")
                        Case "TB_HELP_WEBHOME" : sDescriptions.Add("M:H-AFT-H")
                        Case "TB_HELP_AFTBLOG" : sDescriptions.Add("M:H-AFT-B")
                        Case "TB_HELP_WEBSUPPORT" : sDescriptions.Add("M:H-AFT-S")
                        Case "TB_HELP_WEBLATEST_RELEASE" : sDescriptions.Add("M:H-LR")
                        Case "TB_HELP_WEBSUBSCRIPTIONS" : sDescriptions.Add("M:H-AFT-N")
                        Case "TB_HELP_ABOUT" : sDescriptions.Add("M:H-A")
                        Case "TB_HELP_ANSINFO" : sDescriptions.Add("M:H-ANS-I")

                        ' Global junction edit commands are matched by prefix, not by exact name,
                        ' because their names carry a variable suffix.
                        Case Else
                            ' Any name that starts with this prefix, whatever follows it, is
                            ' reported as the single code "M:E-GJ-CURRENT".
                            If sDescription.ToUpper.Trim.StartsWith("TB_EDIT_GLOBALJUNCTIONEDIT") = True Then
                                sDescriptions.Add("M:E-GJ-CURRENT")
                            ElseIf sDescription.ToUpper.Trim.StartsWith("TB_EDIT_GLOBALJCT") = True Then
                                ' The prefix is removed and whatever is left is kept as the code's
                                ' suffix. For example, "tb_edit_globaljctPUMP" becomes
                                ' "M:E-GJ-PUMP".
                                sDescriptions.Add("M:E-GJ-" & sDescription.ToUpper.Trim.Replace("TB_EDIT_GLOBALJCT", ""))
                            End If

                    End Select

                ' The Excel export manager is identified by its description. For any other form,
                ' only the form object decides whether a code is sent.
                Case "FormOpen"
                    Select Case sDescription.ToUpper.Trim
                        Case "EXCELEXPORTMANAGER_FORM"
                            sDescriptions.Add("M:F-EEO")
                        Case Else
                            ' The check tests the object's type, not the description. A Nothing or
                            ' non-junction FormOpened fails it, and no code is added.
                            If TypeOf FormOpened Is Junction_Mod.iCommonJunctionForm Then
                                ' FormOpened is declared As Object, so Name is resolved late-bound
                                ' at run time, giving codes such as "F:P-" followed by the form's
                                ' name.
                                sDescriptions.Add("F:P-" & FormOpened.Name)
                            End If
                    End Select

                Case "FormClose"
                    Select Case sDescription.ToUpper.Trim
                        ' Closing the solution progress form marks the end of a run, and this
                        ' branch builds a summary of the model that was solved.
                        Case "SOLUTIONPROGRESS_FORM"

                            ' The model-size code begins with a "0-" entry for MaxPipeIndex,
                            ' followed by one "type-count;" pair for each junction type that is
                            ' present.
                            sTXNDescription = "R:O-"
                            sTXNDescription = sTXNDescription & "0-" & MaxPipeIndex & ";"
                            ' iType is an Integer, so ToString writes the enum's numeric value,
                            ' not its name. For example, MaxPipeIndex 25 and 4 components of type
                            ' 2 give "R:O-0-25;2-4;".
                            For Each iType As Integer In [Enum].GetValues(GetType(GlobalDeclarations.JunctionTypeEnum))
                                iCount = NumberOfComponentTypes(iType)
                                ' Junction types with zero components are left out, which keeps
                                ' the code short for models that use only a few types.
                                If iCount > 0 Then sTXNDescription = (sTXNDescription & iType.ToString & "-" & NumberOfComponentTypes(iType) & ";")
                            Next
                            ' The module-usage code starts fresh after this, so the size summary
                            ' and the module list are sent as separate transactions.
                            sDescriptions.Add(sTXNDescription)

                            'Add used applications
                            sTXNDescription = "R:M-"
                            ' Each module that is active appends its tag followed by a hyphen, so
                            ' the code ends with a hyphen, as in "R:M-GSC-XTS-". With no modules
                            ' active it is just "R:M-".
                            If FORMMDI.gscAccess = GlobalDeclarations.gscAccessEnum.gscAccessUse Then sTXNDescription = sTXNDescription & "GSC-"
                            ' The sizing mode is a single enum value, so at most one of the APS
                            ' and ANS tags can be added.
                            If FORMMDI.APS_ANS_SizingMode = GlobalDeclarations.aps_ans_sizingmodeEnum.aps_ans_sizingmodePipeline Then
                                sTXNDescription = sTXNDescription & "APS-"
                            End If
                            If FORMMDI.APS_ANS_SizingMode = GlobalDeclarations.aps_ans_sizingmodeEnum.aps_ans_sizingmodeNetwork Then
                                sTXNDescription = sTXNDescription & "ANS-"
                            End If
                            ' Either of the two NFPA access modes counts as use and adds the same
                            ' tag.
                            If GeneralPref.NFPAAccessMode = GlobalDeclarations.NFPAmodeEnum.NFPAmodeExhaustive Or GeneralPref.NFPAAccessMode = GlobalDeclarations.NFPAmodeEnum.NFPAmodeQuickEasy Then
                                sTXNDescription = sTXNDescription & "NFPA-"
                            End If
                            ' Both the full-cost and the pump-energy cost modes add the same
                            ' "CST-" tag.
                            If FORMMDI.costcalcMode = GlobalDeclarations.costcalcmodeEnum.costcalcFullCost Or FORMMDI.costcalcMode = GlobalDeclarations.costcalcmodeEnum.costcalcPumpEnergy Then
                                sTXNDescription = sTXNDescription & "CST-"
                            End If
                            ' The XTS tag depends on the analysis type, not on an access setting.
                            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then sTXNDescription = sTXNDescription & "XTS-"
                            If FORMMDI.pfaAccess = GlobalDeclarations.pfaAccessEnum.pfaAccessUse Then sTXNDescription = sTXNDescription & "PFA-"
                            ' Both the settling and the non-settling slurry settings add the same
                            ' "SSL-" tag.
                            If FORMMDI.SlurryModulesAccess = GlobalDeclarations.slurrymodulesAccessEnum.slurrymodulesNonSettling Or FORMMDI.SlurryModulesAccess = GlobalDeclarations.slurrymodulesAccessEnum.slurrymodulesSettling Then
                                sTXNDescription = sTXNDescription & "SSL-"
                            End If
                            ' This code is added even when no tags were appended, so a run always
                            ' reports its module line.
                            sDescriptions.Add(sTXNDescription)

                            ' For the analysisTypeTransientWH analysis type, no execution-time
                            ' code is sent, so such runs report two codes and the others report
                            ' three.
                            If FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeTransientWH Then
                                'Add calcDuration
                                sTXNDescription = "R:Time-" & SolveMod.GetExecutionTime
                                ' The time value is whatever SolveMod.GetExecutionTime returns,
                                ' appended as-is after "R:Time-".
                                sDescriptions.Add(sTXNDescription)
                            End If

                    End Select

                ' Demo events pass their description through unchanged after the "D:" prefix.
                Case "DEMO"
                    sDescriptions.Add("D:" & sDescription)

                Case "API"
                    sTXNDescription = "A:"
                    ' Unlike the menu branch, this match is exact and case-sensitive. Any other
                    ' description still sends the bare code "A:".
                    Select Case sDescription
                        Case Is = "Get" : sTXNDescription = sTXNDescription & "C-G"
                        Case Is = "Set" : sTXNDescription = sTXNDescription & "C-S"
                        Case Is = "Run" : sTXNDescription = sTXNDescription & "C-R"
                    End Select
                    sDescriptions.Add(sTXNDescription)
            End Select

            ' Codes are built before this check so that the branches above run the same way in
            ' every case. Without a parent ID, nothing is sent.
            If transactionParent = 0 Then Exit Sub

            ' Any exception raised while sending is caught and ignored. This stops the remaining
            ' codes for this call but never passes the error back to the caller.
            Try
                For Each sDescriptionItem In sDescriptions
                    ' The ID is reset before each code, so a value left over from the previous
                    ' transaction is never carried into the next start or end call.
                    lTransactionID = 0
                    ' The feature path joins the parent ID and the code with a backslash; for
                    ' example, parent 1234 and "M:E-Undo" give "1234\M:E-Undo".
                    oShafer.FeatureStart(LicenseCodeComputerUser, transactionParent & "\" & sDescriptionItem, lTransactionID)
                    ' When the caller asks to keep the transaction open, FeatureEnd is skipped and
                    ' the caller receives the ID and path it needs to end the transaction later.
                    If KeepTransactionOpen = True Then
                        ' The ByRef outputs are overwritten on each pass. When the form-close
                        ' branch produces several codes, they end up holding the last transaction
                        ' started.
                        TransactionID = lTransactionID
                        TransactionDescription = (transactionParent & "\" & sDescriptionItem)
                    Else
                        ' The end call uses the same user code, path and ID as the matching start,
                        ' so both calls refer to the same transaction.
                        oShafer.FeatureEnd(LicenseCodeComputerUser, transactionParent & "\" & sDescriptionItem, lTransactionID)
                    End If

                Next

            Catch ex As Exception

            End Try

        End If

    End Sub

 End Module
