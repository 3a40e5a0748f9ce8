Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports System.Text
Imports System.Reflection
Imports Arrow.SafetyHandler
Imports Model_File_Read_Model

''' <summary>
''' Holds the phrase tables for the current output language and writes translated names, header
''' texts and descriptions into the shared ComponentData output-parameter arrays. While StartupFlag
''' is True, every lookup returns the English text.
''' </summary>
Friend Class Language

    ''' <summary>
    ''' Use this to indicate that some other class or module is calling this object
    ''' </summary>
    Private StartupFlag As Boolean

    ''' <summary>
    ''' Name of the phrase for the user file. Note that this is name only, not the full path.
    ''' </summary>
    Friend UserFileName As String

    ''' <summary>
    ''' Used to indicate that the previous output language for the project file (or output language for Excel data export) 
    ''' should be set here when someone tries to set the new output language
    ''' </summary>
    ''' <remarks>
    ''' This will always be True except:
    ''' a) When we just want to check whether the language file exists in which case we can set False
    ''' b) When we restore the language setting back to the previous language, in which case we can set True 
    ''' </remarks>
    Friend SetPreviousLanguage As Boolean = True

    ''' <summary>
    ''' The previous output language
    ''' </summary>
    ''' <remarks>private so can't be set outside of object</remarks>
    Private mvarPrevOutputLanguage As LanguageNames = LanguageNames.English

    ''' <summary>
    ''' All of the strings will be returned with translation going to this output language
    ''' </summary>
    ''' <remarks>private so can't be set outside of object</remarks>
    Private mvarOutputLanguage As LanguageNames = LanguageNames.English

    ''' <summary>
    ''' Sets new language, keeping the previous language if required
    ''' </summary>
    ''' <remarks>Really property could be setup as Integer, but easier to enforce values if define Enum and apply on LHS and RHS</remarks>
    Friend Property OutputLanguage() As Integer
        Set(ByVal Value As Integer)

            ' The old value is recorded before it is overwritten. TranslateLanguageStrings uses it
            ' to tell a switch back to English from staying in English. With SetPreviousLanguage
            ' False, the earlier previous language is kept.
            If SetPreviousLanguage Then mvarPrevOutputLanguage = mvarOutputLanguage

            mvarOutputLanguage = Value

        End Set
        Get
            'mvarOutputLanguage will be LanguageNames.English (=0) if all else fails.

            Return mvarOutputLanguage
        End Get
    End Property

    ''' <summary>
    ''' The full contents of the language file
    ''' </summary>
    Private LanguageFileFullContents As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Errors encountered while reading the language file
    ''' </summary>
    Private Errors As List(Of String) = New List(Of String)

    ''' <summary>
    ''' The Language Data Set for generating the XML for storage comprising 2 data tables
    ''' </summary>
    Private LanguageData As DataSet = New DataSet()

    ''' <summary>
    ''' The Data Table Phrases excluding Output Parameters
    ''' </summary>
    Private LanguageTranslationTable As DataTable = New DataTable()

    ''' <summary>
    ''' The Data Table for Output Parameters
    ''' </summary>
    Private OutputParameterTranslationTable As DataTable = New DataTable()

    ''' <summary>
    ''' Enumeration for the heading sections in the output parameter language file
    ''' </summary>
    Friend Enum OutputParamHeadingEnum
        ''' <summary>
        ''' The load loops run HeadingJct To HeadingJctTransient, so HeadingInternalPipes must stay
        ''' last. It is read separately, with three phrases per line.
        ''' </summary>
        HeadingJct
        HeadingPmpSmry
        HeadingHexSmry
        HeadingValveSmry
        HeadingTankSmry
        HeadingCostReport
        HeadingPipe
        HeadingSlurry
        HeadingPipeSizing
        HeadingHTOutput
        HeadingPipeTransient
        HeadingForceSmry
        HeadingJctTransient
        HeadingInternalPipes
    End Enum

    ''' <summary>
    ''' Columns in the OutputParameterTranslationTable
    ''' </summary>
    Private Enum OutputParamTranslationTableColEnum
        ''' <summary>
        ''' Members are used as column ordinals (Columns(x), dr(x)), so their order must match the
        ''' order the columns are added in InitializeTranslationTables.
        ''' </summary>
        colGroupHeading
        colEnglishPhrase
        colTranslatedOutputCtrlPhrase
        colTranslatedHeaderTextPhrase
        colTranslatedVisualReportPhrase
        colTranslatedDescriptionPhrase
    End Enum

    ''' <summary>
    ''' Used as column ordinals, so the order must match the Columns.Add calls.
    ''' </summary>
    Private Enum TranslationTableColEnum
        colLanguageGroup
        colEnglishPhrase
        colTranslatedPhrase
    End Enum

    Friend Sub New(ByVal OutputLanguageIn As LanguageNames, Optional ByVal StartupFlagIn As Boolean = False,
                   Optional ByVal UserFileNameIn As String = "")

        ' The property setter runs here, so the previous language is set to the field's English
        ' default.
        OutputLanguage = OutputLanguageIn
        UserFileName = UserFileNameIn
        StartupFlag = StartupFlagIn

        ' UserFileName and StartupFlag must be assigned before this call. BeginTranslation reads
        ' both, and a user-specified language is loaded from UserFileName.
        Class_Initialize_Renamed()

    End Sub

    Private Sub Class_Initialize_Renamed()
        If Not StartupFlag Then BeginTranslation()
    End Sub

    ''' <summary>
    ''' Called after mvarOutputLanguage has been set in case we need to translate phrases. Creates language table if
    ''' it doesn't already exist and reads translations if not already translated
    ''' </summary>
    Private Sub BeginTranslation()

        If OutputLanguage = LanguageNames.UserSpecified Then
            ' The table name is set from the Integer property, so it holds the language number as
            ' text, e.g. "3". A differing name means the tables belong to another language or were
            ' never set up, so they are rebuilt and reloaded.
            If LanguageTranslationTable.TableName <> OutputLanguage.ToString Then
                'If the table name is not equal then this is either the first pass or the table was set up
                'for another language, need to reset the tables and primary keys
                InitializeTranslationTables()
                TranslateLanguageStrings(True)
            Else
                TranslateLanguageStrings(False)
            End If
        Else
            'The English language will not have the tables set up so need to reset table names
            If LanguageData.Tables.Count = 0 Then
                TranslateLanguageStrings(True)
            Else
                ' Built-in languages get their tables from the XML in LoadTranslationTables, not
                ' from InitializeTranslationTables. They are reloaded only when table 0 was loaded
                ' for a different language.
                TranslateLanguageStrings(LanguageData.Tables(0).TableName <> OutputLanguage.ToString)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Sets up the language translation tables on first instance when translating new language, for each new translation, 
    ''' or when language is set back to English
    ''' </summary>
    Private Sub InitializeTranslationTables()

        'Clear things out in preparation to run through the language translation file
        '=========================================================================================================================
        Errors.Clear()
        LanguageData.Tables.Clear()

        LanguageTranslationTable.Clear()
        ' Drops the key from the previous pass before the columns are cleared.
        LanguageTranslationTable.PrimaryKey = New DataColumn(0) {}
        LanguageTranslationTable.Columns.Clear()
        LanguageTranslationTable.Columns.Add(TranslationTableColEnum.colLanguageGroup)
        LanguageTranslationTable.Columns.Add(TranslationTableColEnum.colEnglishPhrase)
        LanguageTranslationTable.Columns.Add(TranslationTableColEnum.colTranslatedPhrase)
        'Name the table so that we can see which one we are working from when the output language is changed. 
        LanguageTranslationTable.TableName = OutputLanguage.ToString
        ' Lookups match case exactly, so "Up" and "up" are separate keys and both can be added.
        LanguageTranslationTable.CaseSensitive = True

        OutputParameterTranslationTable.Clear()
        OutputParameterTranslationTable.PrimaryKey = New DataColumn(0) {}
        OutputParameterTranslationTable.Columns.Clear()
        OutputParameterTranslationTable.Columns.Add(OutputParamTranslationTableColEnum.colGroupHeading)
        OutputParameterTranslationTable.Columns.Add(OutputParamTranslationTableColEnum.colEnglishPhrase)
        OutputParameterTranslationTable.Columns.Add(OutputParamTranslationTableColEnum.colTranslatedOutputCtrlPhrase)
        OutputParameterTranslationTable.Columns.Add(OutputParamTranslationTableColEnum.colTranslatedHeaderTextPhrase)
        OutputParameterTranslationTable.Columns.Add(OutputParamTranslationTableColEnum.colTranslatedVisualReportPhrase)
        OutputParameterTranslationTable.Columns.Add(OutputParamTranslationTableColEnum.colTranslatedDescriptionPhrase)

        OutputParameterTranslationTable.TableName = "OutParams"
        OutputParameterTranslationTable.CaseSensitive = True

        'Have to set the Primary Key to be an array of all 2 columns involved in the primary key
        SetTranslationTablePrimaryKeys()

    End Sub

    ''' <summary>
    ''' The primary key for both tables consists of the first 2 columns only
    ''' </summary>
    Private Sub SetTranslationTablePrimaryKeys()

        ' Rows.Find needs this key. Group heading plus English phrase lets one English phrase have
        ' a different translation in each group. A repeat of the same pair raises a
        ' ConstraintException on Rows.Add.
        LanguageTranslationTable.PrimaryKey = New DataColumn() {LanguageTranslationTable.Columns(TranslationTableColEnum.colLanguageGroup),
            LanguageTranslationTable.Columns(TranslationTableColEnum.colEnglishPhrase)}

        OutputParameterTranslationTable.PrimaryKey = New DataColumn() {OutputParameterTranslationTable.Columns(OutputParamTranslationTableColEnum.colGroupHeading),
            OutputParameterTranslationTable.Columns(OutputParamTranslationTableColEnum.colEnglishPhrase)}

    End Sub

    Friend Sub GiveUpdateMessage()
        ' The application name is concatenated before lookup, so the translation file must hold
        ' the phrase with the name already filled in.
        Dim s As String = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "To have all language options implemented, you will need to restart " & AFTAppName & ".")
        ShowMessage(s, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub

    ''' <summary>
    ''' Given an English phrase in the specified Language Group (heading), find the corresponding phrase present in 
    ''' the dictionary converted to the chosen language.
    ''' </summary>
    Private Function GetTranslatedPhrase(ByVal LanguageGroup As LangGroupEnum, ByVal EnglishPhrase As String) As String
        'The Language Group is specified so that the same English phrase may be translated differently in different groups.
        Dim dr As DataRow
        ' Rows are keyed by the group's heading text (e.g. "[General]"), not by the enum value.
        dr = LanguageTranslationTable.Rows.Find(New Object() {GetLanguageGroupHeaderString(LanguageGroup), EnglishPhrase})


        If dr Is Nothing Then
            Return EnglishPhrase.Trim
        End If

        ' "NULL" in the translated column marks a phrase that has no translation, so the English
        ' text is used.
        If dr(TranslationTableColEnum.colTranslatedPhrase) = "NULL" Then Return EnglishPhrase.Trim

        Return dr(TranslationTableColEnum.colTranslatedPhrase)

    End Function

    ''' <summary>
    ''' Given an English phrase, find the phrase present in the dictionary converted to the chosen language, not contextually restricted to 
    ''' its specific Language Group.
    ''' </summary>
    ''' <param name="EnglishPhrase"></param>
    Private Function GetTranslatedPhrase(ByVal EnglishPhrase As String) As String
        Dim dr As DataRow
        ' Groups are tried in enum declaration order. If the phrase exists in several groups, the
        ' first group's translation wins.
        For Each LanguageGroup As LangGroupEnum In [Enum].GetValues(GetType(LangGroupEnum))

            dr = LanguageTranslationTable.Rows.Find(New Object() {GetLanguageGroupHeaderString(LanguageGroup), EnglishPhrase})

            If dr Is Nothing Then
                'Found nothing, go to next LanguageGroup
            Else
                'Found a translation
                If dr(TranslationTableColEnum.colTranslatedPhrase) = "NULL" Then Return EnglishPhrase.Trim

                Return dr(TranslationTableColEnum.colTranslatedPhrase)
            End If

        Next

        Return EnglishPhrase.Trim

    End Function

    ''' <summary>
    ''' Return the specified string in the appropriate language (or English if language file could not be found). The XXReplace 
    ''' etc. parameters are inserted into the string - therefore this function can be used to construct messages on the fly. 
    ''' </summary>
    ''' <remarks>
    ''' The underlines between the words need to stay intact
    ''' </remarks>
    Friend Function GetLangString(ByRef LangGroup As LangGroupEnum, ByRef EnglishPhrase As String, Optional ByRef XXReplace As String = "", Optional ByRef YYReplace As String = "",
                                  Optional ByRef ZZReplace As String = "", Optional ByRef AAReplace As String = "", Optional ByRef BBReplace As String = "", Optional ByRef CCReplace As String = "") As String
        Dim sReturnString As String

        ' A Nothing phrase gives "", not an exception.
        If Not EnglishPhrase Is Nothing Then

            ' During startup the tables may not be loaded, so English is returned without a
            ' lookup.
            If StartupFlag OrElse OutputLanguage = LanguageNames.English Then
                'Use the English Phrase unaltered
                sReturnString = EnglishPhrase.Trim
            Else
                'Find an identical match only in the specified language group to get the correctly translated phrase
                sReturnString = GetTranslatedPhrase(LangGroup, EnglishPhrase.Trim)
            End If

            'Replace any quoted parts of the phrase with the appropriate parameters
            If Not String.IsNullOrEmpty(XXReplace) Then sReturnString = sReturnString.Replace("xxxx", XXReplace)
            ' Markers are replaced in order xxxx, yyyy, zzzz, aaaa, bbbb, cccc. An empty or
            ' omitted value leaves its marker in the text. Example: "Pipe xxxx joins yyyy" with
            ' "5" and "J2" gives "Pipe 5 joins J2".
            If Not String.IsNullOrEmpty(YYReplace) Then sReturnString = sReturnString.Replace("yyyy", YYReplace)
            If Not String.IsNullOrEmpty(ZZReplace) Then sReturnString = sReturnString.Replace("zzzz", ZZReplace)
            If Not String.IsNullOrEmpty(AAReplace) Then sReturnString = sReturnString.Replace("aaaa", AAReplace)
            If Not String.IsNullOrEmpty(BBReplace) Then sReturnString = sReturnString.Replace("bbbb", BBReplace)
            If Not String.IsNullOrEmpty(CCReplace) Then sReturnString = sReturnString.Replace("cccc", CCReplace)

            GetLangString = sReturnString

        Else
            GetLangString = ""
        End If

    End Function

    ''' <summary>
    ''' Return the specified string in the appropriate language (or English if language file could not be found). 
    ''' It should only be used for special cases, and exclusively in the User Language module.
    ''' </summary>
    ''' <remarks>
    ''' The underlines between the words need to stay intact.
    ''' </remarks>
    Friend Function GetLangStringNoLangGroup(EnglishPhrase As String) As String
        Dim sReturnString As String

        If Not EnglishPhrase Is Nothing Then

            If StartupFlag OrElse OutputLanguage = LanguageNames.English Then
                'Use the English Phrase unaltered
                sReturnString = EnglishPhrase.Trim
            Else
                'Find an identical match only to get the correctly translated phrase
                sReturnString = GetTranslatedPhrase(EnglishPhrase.Trim)
            End If

            GetLangStringNoLangGroup = sReturnString

        Else
            GetLangStringNoLangGroup = ""
        End If

    End Function

    ''' <summary>
    ''' Given an English phrase find the phrase present in the dictionary converted to the chosen language, and 
    ''' sets the translated fields correctly in the output parameter array
    ''' </summary>
    Private Sub SetOutputParameterGroupPhrases(ByVal GroupHeading As String, ByVal NumParamsInGroup As Integer,
                                              ByRef OutputParamGroup() As OutputParameter, Optional ByVal JctReplaceString As String = "",
                                              Optional ByVal PipeHeaderText As Boolean = False)

        ' Declare local variables.
        Dim JctReplaceWith As String

        ' Grab the proper translation for the variables that are going to be replaced for the JctOutputParams.
        If Not String.IsNullOrEmpty(JctReplaceString) Then
            'Get the translation for the replacement string
            JctReplaceWith = GetLangString(LangGroupEnum.langgroupJCT_TYPE, JctReplaceString)
        End If

        Dim icParamLongName As String
        ' The arrays are 1-based, and NumParamsInGroup must not exceed the array's upper bound.
        For i As Integer = 1 To NumParamsInGroup

            ' Each element has its own Try, so one bad element or row is logged and the rest of
            ' the group is still translated.
            Try
                With OutputParamGroup(i)

                    'get the English phrase to look up in the translation table
                    icParamLongName = .OutputCtrlNameENGLISH

                    ' The key is the group heading text plus the English control name, as stored
                    ' by ReadAndAddOutputPhraseTranslationsForGroup.
                    Dim dr As DataRow = OutputParameterTranslationTable.Rows.Find(New Object() {GroupHeading, icParamLongName})

                    ' With no row, all texts go back to English, so nothing from a previously
                    ' loaded language is left on the element.
                    If dr Is Nothing Then
                        'Set the translations back to English
                        .OutputCtrlName = .OutputCtrlNameENGLISH
                        .SetHeaderText(.HeaderTextENGLISH)
                        .VRText = .VRTextENGLISH
                        .Description = .DescriptionTextENGLISH
                    Else

                        .OutputCtrlName = dr(OutputParamTranslationTableColEnum.colTranslatedOutputCtrlPhrase)

                        ' Element 39 gets a second header line naming the sign or direction
                        ' convention. Example (English terms): "<header>" & vbCrLf & "(+ = In, - =
                        ' Out)", or "(Up, Down)" when PipeHeaderText is True (pipe group only).
                        If i = 39 Then
                            If PipeHeaderText Then
                                .SetHeaderText(dr(OutputParamTranslationTableColEnum.colTranslatedHeaderTextPhrase) & vbCrLf & "(" &
                                    GetLangString(LangGroupEnum.langgroupGENERAL, "Up") & ", " &
                                    GetLangString(LangGroupEnum.langgroupGENERAL, "Down") & ")")
                            Else
                                .SetHeaderText(dr(OutputParamTranslationTableColEnum.colTranslatedHeaderTextPhrase) & vbCrLf & "(+ = " &
                                    GetLangString(LangGroupEnum.langgroupGENERAL, "In") & ", - = " &
                                    GetLangString(LangGroupEnum.langgroupGENERAL, "Out") & ")")
                            End If
                        Else

                            ' Retrieve the translation from the array.
                            .SetHeaderText(dr(OutputParamTranslationTableColEnum.colTranslatedHeaderTextPhrase))

                        End If

                        .VRText = dr(OutputParamTranslationTableColEnum.colTranslatedVisualReportPhrase)

                        .Description = dr(OutputParamTranslationTableColEnum.colTranslatedDescriptionPhrase)
                        'Put the translated Jct replace phrase in
                        If Not String.IsNullOrEmpty(JctReplaceString) Then
                            ' "jjjj" in a description is replaced with the translated
                            ' JctReplaceString, which was looked up once before the loop in the
                            ' "[Junction Type]" group.
                            .Description = .Description.Replace("jjjj", JctReplaceWith)
                        End If


                    End If
                End With
            Catch ex As Exception
                ' Errors are only collected here. They are printed only in language debug mode.
                Errors.Add(ex.ToString)
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Given an English phrase, find the phrase present in the dictionary converted to the chosen language, and 
    ''' sets the translated fields correctly in the internal pipe parameter array
    ''' </summary>
    Private Sub SetOutputParameterInternalPipePhrases()

        Dim icParamLongName As String
        ' There are 33 internal pipe parameters, keyed under "[Internal Pipes]". They have no
        ' visual report text, so VRText is left untouched.
        For i As Integer = 1 To 33

            Try
                'Temporarily hold pt in English, look up in the language file
                With ComponentData.PipeInternalParams(i)

                    'get the English phrase
                    icParamLongName = .OutputCtrlNameENGLISH

                    'use the English phrase as key to find the translation and put in correct column
                    Dim dr As DataRow = OutputParameterTranslationTable.Rows.Find(New Object() {"[Internal Pipes]", icParamLongName})

                    If dr Is Nothing Then
                        'Name isn't in the output params language file set
                        .OutputCtrlName = .OutputCtrlNameENGLISH
                        .SetHeaderText(.HeaderTextENGLISH)
                        .Description = .DescriptionTextENGLISH
                    Else
                        .OutputCtrlName = dr(OutputParamTranslationTableColEnum.colTranslatedOutputCtrlPhrase)

                        If i = 39 Then
                            .SetHeaderText(dr(OutputParamTranslationTableColEnum.colTranslatedHeaderTextPhrase) & vbCrLf & "(" &
                                GetLangString(LangGroupEnum.langgroupGENERAL, "Up") & ", " &
                                GetLangString(LangGroupEnum.langgroupGENERAL, "Down") & ")")
                        Else
                            .SetHeaderText(dr(OutputParamTranslationTableColEnum.colTranslatedHeaderTextPhrase))
                        End If

                        'This is an internal parameter, not a visual report parameter
                        .Description = dr(OutputParamTranslationTableColEnum.colTranslatedDescriptionPhrase)
                    End If
                End With

            Catch ex As Exception
                Errors.Add(ex.ToString)
            End Try

        Next

    End Sub

    ''' <summary>
    ''' Given an English phrase find the phrase present in the dictionary converted to the chosen language, and 
    ''' sets the translated fields correctly in the output parameter array
    ''' </summary>
    ''' <param name="GroupHeadingNumber"></param>
    ''' <param name="ParamName"></param>
    ''' <param name="PARAM_CONST"></param>
    ''' <param name="OutputParamGroup"></param>
    ''' <returns>True if the parameter was found and updated</returns>
    Friend Function SetOutputParameterGroupPhrasesForSingleParameter(ByVal GroupHeadingNumber As OutputParamHeadingEnum,
                                                                     ByVal ParamName As String, ByVal PARAM_CONST As Integer,
                                                                     ByRef OutputParamGroup() As OutputParameter,
                                                                     Optional ByVal JctReplaceString As String = "",
                                                                     Optional ByVal PipeHeaderText As Boolean = False) As Boolean
        'Used when adding output parameters and updating their language
        'Only English and when offsetting from the master output parameter using a pump or valve shouldn't call this function

        If OutputLanguage = LanguageNames.English Then Return False

        ' An enum value with no heading gives "", which returns False.
        Dim GroupHeading As String = GetOutputParamGroupHeaderString(GroupHeadingNumber)

        If String.IsNullOrEmpty(GroupHeading) Then Return False

        ' Declare local variables.
        Dim JctReplaceWith As String

        ' Grab the proper translation for the variables that are going to be replaced for the JctOutputParams.
        If Not String.IsNullOrEmpty(JctReplaceString) Then
            'Get the translation for the replacement string
            JctReplaceWith = GetLangString(LangGroupEnum.langgroupJCT_TYPE, JctReplaceString)
        End If

        ' PARAM_CONST is the element's index in OutputParamGroup and must be within the array
        ' bounds.
        With OutputParamGroup(PARAM_CONST)
            Try
                'Get the English phrase to look up in the translation table
                ParamName = .OutputCtrlNameENGLISH

                ' The lookup uses the element's own English control name. The ParamName argument
                ' has been overwritten just before this line.
                Dim dr As DataRow = OutputParameterTranslationTable.Rows.Find(New Object() {GroupHeading, ParamName})

                ' False here means the parameter keeps whatever text it already had.
                If dr Is Nothing Then
                    'We don't have the param in the datatable
                    Return False

                Else
                    .OutputCtrlName = dr(OutputParamTranslationTableColEnum.colTranslatedOutputCtrlPhrase)

                    If PARAM_CONST = 39 Then
                        If PipeHeaderText Then
                            .SetHeaderText(dr(OutputParamTranslationTableColEnum.colTranslatedHeaderTextPhrase) & vbCrLf & "(" &
                                GetLangString(LangGroupEnum.langgroupGENERAL, "Up") & ", " &
                                GetLangString(LangGroupEnum.langgroupGENERAL, "Down") & ")")
                        Else
                            .SetHeaderText(dr(OutputParamTranslationTableColEnum.colTranslatedHeaderTextPhrase) & vbCrLf & "(+ = " &
                                GetLangString(LangGroupEnum.langgroupGENERAL, "In") & ", - = " &
                                GetLangString(LangGroupEnum.langgroupGENERAL, "Out") & ")")
                        End If
                    Else

                        ' Retrieve the translation from the array.
                        .SetHeaderText(dr(OutputParamTranslationTableColEnum.colTranslatedHeaderTextPhrase))

                    End If

                    .VRText = dr(OutputParamTranslationTableColEnum.colTranslatedVisualReportPhrase)

                    .Description = dr(OutputParamTranslationTableColEnum.colTranslatedDescriptionPhrase)
                    'Put the translated Jct replace phrase in
                    If Not String.IsNullOrEmpty(JctReplaceString) Then
                        .Description = .Description.Replace("jjjj", JctReplaceWith)
                    End If
                    'found the parameter and update
                    Return True
                End If
            Catch ex As Exception
                ' After a logged exception the function ends without a Return, so it returns
                ' False.
                Errors.Add(ex.ToString)
            End Try
        End With

    End Function

    ''' <summary>
    ''' Calls the function to load the translation tables into memory and then sets the Output Parameter long names
    ''' and header texts
    ''' </summary>
    ''' <param name="CallLoadTranslationTables"></param>
    Private Sub TranslateLanguageStrings(ByVal CallLoadTranslationTables As Boolean)

        'Use mvarPrevOutputLanguage to determine whether the language has been changed back to English
        If mvarOutputLanguage = LanguageNames.English And
                    CBool(mvarPrevOutputLanguage) Then

            'mvarOutputLanguage has been changed from another language to English
            RestoreOutputParametersToEnglish()
        ElseIf mvarOutputLanguage = LanguageNames.English Then
            ' Staying in English needs no work. The first branch above runs only when the previous
            ' language value is non-zero, and it restores the English texts.
            Return
        Else

            ' First read the translation tables
            '===================================================================

            If CallLoadTranslationTables Then
                ' On a failed load the language falls back to English, and the texts are restored
                ' in case an earlier language had already written into the arrays.
                Dim Loaded As Boolean = LoadTranslationTables()
                If Not Loaded Then
                    OutputLanguage = LanguageNames.English
                    RestoreOutputParametersToEnglish()
                    Return
                End If
            End If

            ' Each count must equal the number of parameters in the matching ComponentData array
            ' and the count used in RestoreOutputParametersToEnglish. Slurry, pipe transient,
            ' force summary and junction transient rows are loaded into the table but are not
            ' applied here.
            SetOutputParameterGroupPhrases(GetOutputParamGroupHeaderString(OutputParamHeadingEnum.HeadingJct),
                                           70, ComponentData.JctOutputParams, "")

            ' "Compressor/Fan" and "Tank" fill the "jjjj" marker in the descriptions of their
            ' groups.
            SetOutputParameterGroupPhrases(GetOutputParamGroupHeaderString(OutputParamHeadingEnum.HeadingPmpSmry),
                                          55, ComponentData.PumpSumOutputParams, "Compressor/Fan")
            SetOutputParameterGroupPhrases(GetOutputParamGroupHeaderString(OutputParamHeadingEnum.HeadingHexSmry),
                                           25, ComponentData.HexSumOutputParams)
            SetOutputParameterGroupPhrases(GetOutputParamGroupHeaderString(OutputParamHeadingEnum.HeadingValveSmry),
                                           31, ComponentData.ValveSumOutputParams)
            SetOutputParameterGroupPhrases(GetOutputParamGroupHeaderString(OutputParamHeadingEnum.HeadingTankSmry),
                                           16, ComponentData.TankSumOutputParams, "Tank")
            SetOutputParameterGroupPhrases(GetOutputParamGroupHeaderString(OutputParamHeadingEnum.HeadingCostReport),
                                           23, ComponentData.CostReportOutputParams)
            SetOutputParameterGroupPhrases(GetOutputParamGroupHeaderString(OutputParamHeadingEnum.HeadingPipe),
                                           198, ComponentData.PipeOutputParams, "", True)
            SetOutputParameterGroupPhrases(GetOutputParamGroupHeaderString(OutputParamHeadingEnum.HeadingPipeSizing),
                                           19, ComponentData.PipeOptOutputParams)
            SetOutputParameterGroupPhrases(GetOutputParamGroupHeaderString(OutputParamHeadingEnum.HeadingHTOutput),
                                           30, ComponentData.PipeHTOutputParams)

            'Internal Pipes get their language dealt with here
            SetOutputParameterInternalPipePhrases()
        End If

    End Sub

    ''' <summary>
    ''' Since tables are in different order, and also tables could well change, it's easier to go through piecemeal
    ''' Also, can't assume that English Output Params equal the output parameters loaded into memory since they could have had their 
    ''' language changed by a user
    ''' </summary>
    Private Sub RestoreOutputParametersToEnglish()
        ' Copies each parameter's stored English fields back into the live fields. The loop counts
        ' mirror those in TranslateLanguageStrings.
        Dim i As Integer
        'put the strings back into pipe output parameters templates
        '=========================================================================================================================
        For i = 1 To 198
            With ComponentData.PipeOutputParams(i)
                .OutputCtrlName = .OutputCtrlNameENGLISH
                .SetHeaderText(.HeaderTextENGLISH)
                .VRText = .VRTextENGLISH
                .Description = .DescriptionTextENGLISH
            End With
        Next

        'Do the following for the other output params
        For i = 1 To 70
            With ComponentData.JctOutputParams(i)
                .OutputCtrlName = .OutputCtrlNameENGLISH
                .SetHeaderText(.HeaderTextENGLISH)
                .VRText = .VRTextENGLISH
                .Description = .DescriptionTextENGLISH
            End With
        Next

        For i = 1 To 55
            With ComponentData.PumpSumOutputParams(i)
                .OutputCtrlName = .OutputCtrlNameENGLISH
                .SetHeaderText(.HeaderTextENGLISH)
                .VRText = .VRTextENGLISH
                .Description = .DescriptionTextENGLISH
            End With
        Next

        For i = 1 To 25
            With ComponentData.HexSumOutputParams(i)
                .OutputCtrlName = .OutputCtrlNameENGLISH
                .SetHeaderText(.HeaderTextENGLISH)
                .VRText = .VRTextENGLISH
                .Description = .DescriptionTextENGLISH
            End With
        Next

        For i = 1 To 31
            With ComponentData.ValveSumOutputParams(i)
                .OutputCtrlName = .OutputCtrlNameENGLISH
                .SetHeaderText(.HeaderTextENGLISH)
                .VRText = .VRTextENGLISH
                .Description = .DescriptionTextENGLISH
            End With
        Next

        For i = 1 To 16
            With ComponentData.TankSumOutputParams(i)
                .OutputCtrlName = .OutputCtrlNameENGLISH
                .SetHeaderText(.HeaderTextENGLISH)
                .VRText = .VRTextENGLISH
                .Description = .DescriptionTextENGLISH
            End With
        Next

        For i = 1 To 19
            With ComponentData.PipeOptOutputParams(i)
                .OutputCtrlName = .OutputCtrlNameENGLISH
                .SetHeaderText(.HeaderTextENGLISH)
                .VRText = .VRTextENGLISH
                .Description = .DescriptionTextENGLISH
            End With
        Next

        For i = 1 To 23
            With ComponentData.CostReportOutputParams(i)
                .OutputCtrlName = .OutputCtrlNameENGLISH
                .SetHeaderText(.HeaderTextENGLISH)
                .VRText = .VRTextENGLISH
                .Description = .DescriptionTextENGLISH
            End With
        Next

        For i = 1 To 30
            With ComponentData.PipeHTOutputParams(i)
                .OutputCtrlName = .OutputCtrlNameENGLISH
                .SetHeaderText(.HeaderTextENGLISH)
                .VRText = .VRTextENGLISH
                .Description = .DescriptionTextENGLISH
            End With
        Next

        For i = 1 To 33
            With ComponentData.PipeInternalParams(i)
                .OutputCtrlName = .OutputCtrlNameENGLISH
                .SetHeaderText(.HeaderTextENGLISH)
                .Description = .DescriptionTextENGLISH
            End With
        Next

    End Sub

    ''' <summary>
    ''' Reads the Language XML files (or the user language DAT file)
    ''' </summary>
    ''' <returns>A boolean indicating whether the file was successfully read</returns>
    Private Function LoadTranslationTables() As Boolean
        Dim DatFileError As String
        Dim sGroupHeading As String
        Dim i As LangGroupEnum
        Dim OutputParam As OutputParamHeadingEnum
        Dim OutputParamGroupHeader As String

        ' Only the user-specified language is read from the text DAT file. The tables must already
        ' have been set up by InitializeTranslationTables, which BeginTranslation does for this
        ' language.
        If OutputLanguage = LanguageNames.UserSpecified Then
            'first open the Dat file to read the user language table
            OpenLangFile(DatFileError)
            ' OpenLangFile leaves DatFileError non-empty unless it read at least one line.
            If Not String.IsNullOrEmpty(DatFileError) Then
                'that's it out of luck then, use English
                Return False
            End If

            ' The loop relies on the enum values running from langgroupCONSTRAINTS to
            ' langgroupUNDO. Any value in that range with no heading string is skipped.
            For i = LangGroupEnum.langgroupCONSTRAINTS To LangGroupEnum.langgroupUNDO

                sGroupHeading = GetLanguageGroupHeaderString(i)
                If String.IsNullOrEmpty(sGroupHeading) Then
                    'Just make sure a condition resulting in a zero length string is detected
                Else
                    'read each of the translated strings from the data file into the memory table
                    'This will not include the OutPut Params table
                    ReadAndAddPhraseTranslationsForGroup(sGroupHeading, i)
                    ' A missing heading switches the language to English, so the load stops there.
                    If OutputLanguage <> LanguageNames.UserSpecified Then Return False
                End If
            Next i

            'Now read in the Output parameters translation strings from the language data file
            '=========================================================================================================================
            For OutputParam = OutputParamHeadingEnum.HeadingJct To OutputParamHeadingEnum.HeadingJctTransient

                OutputParamGroupHeader = GetOutputParamGroupHeaderString(OutputParam)
                If String.IsNullOrEmpty(OutputParamGroupHeader) Then
                    'Just make sure a condition resulting in a zero length string is detected
                Else
                    ReadAndAddOutputPhraseTranslationsForGroup(OutputParamGroupHeader)
                    If OutputLanguage <> LanguageNames.UserSpecified Then Return False
                End If
            Next OutputParam

            'Internal pipes output params get special treatment
            ReadAndAddOutputPhraseTranslationsForGroup("[Internal Pipes]", 3)
            If OutputLanguage <> LanguageNames.UserSpecified Then Return False

            'Add the completed phrase tables to the language data set
            LanguageData.Tables.Add(LanguageTranslationTable)
            ' The phrase table is added first, matching the Tables(0)/Tables(1) order used for the
            ' XML files.
            LanguageData.Tables.Add(OutputParameterTranslationTable)

            'Print the Errors in Debug Mode
            If GeneralDebugFlag = gendebugEnum.gendebugLanguage Then
                For Each edxErr As String In Errors
                    Console.WriteLine(edxErr)
                Next
            End If
            Return True

        Else


            Dim sProcName As String = "Reading" & GetLanguageFileName(OutputLanguage, ".xml")
            ' A new DataSet discards tables loaded for any earlier language.
            LanguageData = New DataSet()
            'Read the archived XML file
            If FileExists(BuildFilePath(GetLanguageFileName(OutputLanguage, ".xml"), 1, 0)) Then
                'translated language file has been found
                LanguageData.ReadXml(BuildFilePath(GetLanguageFileName(OutputLanguage, ".xml"), 1, 0))

                'Move these over for ease of working with
                LanguageTranslationTable = LanguageData.Tables(0)
                ' ReadXml returns plain tables. Case sensitivity, the table name compared in
                ' BeginTranslation, and the primary keys needed by Rows.Find are all set again
                ' here. Table 0 is the phrase table and table 1 the output parameters, in the
                ' order they were added before WriteXml.
                LanguageTranslationTable.CaseSensitive = True
                LanguageTranslationTable.TableName = OutputLanguage.ToString
                OutputParameterTranslationTable = LanguageData.Tables(1)
                OutputParameterTranslationTable.CaseSensitive = True
                'Primary keys need to be restored
                SetTranslationTablePrimaryKeys()
                Return True
            Else
                ' Shows a message and switches the language to English. The caller then restores
                ' the English parameter texts.
                FileReadErrorEncountered("Loading " & BuildFilePath(GetLanguageFileName(OutputLanguage, ".xml"), 1, 0), True)
                Return False
            End If

        End If

    End Function

    ''' <summary>
    ''' Update the language menus and set the correct language
    ''' </summary>
    Friend Sub UpdateLanguage(Optional ByVal ResetMenus As Boolean = True, Optional ByVal SuppressSetPreviousLanguage As Boolean = False)

        Dim XMLExists As Boolean
        Dim FileName As String
        Dim sStatus As String

        ' The current status text is saved so it can be put back at the end.
        sStatus = FORMMDI.GetCurrentStatusBarText

        FORMMDI.displayStatus("Updating Language Information")

        'Re-set the language menu (enable/disable as files exist or don't exist)
        FORMMenus.tb_Options_language_English.Enabled = True
        FORMMenus.tb_Options_language_English.Checked = False

        ' Indexes 1 to 7 must match the Select Case below. The file names are the same ones
        ' GetLanguageFileName builds with ".XML".
        For i = 1 To 7
            'The extension will be .XML provided that the file exists
            '====================================================================================

            Select Case i
                Case 1
                    FileName = "FRENCH.XML"
                Case 2
                    FileName = "SPANISH LATIN.XML"
                Case 3
                    FileName = "GERMAN.XML"
                Case 4
                    FileName = "ITALIAN.XML"
                Case 5
                    FileName = "PORTUGUESE.XML"
                Case 6
                    FileName = "CHINESE.XML"
                Case 7
                    FileName = "SPANISH IBERIAN.XML"
            End Select

            ' This is the same folder LoadTranslationTables reads from, so a menu item is enabled
            ' only when its XML can be loaded.
            FileName = BuildFilePath(FileName, 1, 0)
            XMLExists = FileExists(FileName)

            Select Case i
                Case 1
                    FORMMenus.tb_Options_language_French.Enabled = XMLExists
                    FORMMenus.tb_Options_language_French.Checked = False
                Case 2
                    FORMMenus.tb_Options_language_Spanish.Enabled = XMLExists
                    FORMMenus.tb_Options_language_Spanish.Checked = False
                Case 3
                    FORMMenus.tb_Options_language_German.Enabled = XMLExists
                    FORMMenus.tb_Options_language_German.Checked = False
                Case 4
                    FORMMenus.tb_Options_language_Italian.Enabled = XMLExists
                    FORMMenus.tb_Options_language_Italian.Checked = False
                Case 5
                    FORMMenus.tb_Options_language_Portuguese.Enabled = XMLExists
                    FORMMenus.tb_Options_language_Portuguese.Checked = False
                Case 6
                    FORMMenus.tb_Options_language_Chinese.Enabled = XMLExists
                    FORMMenus.tb_Options_language_Chinese.Checked = False
                Case 7
                    FORMMenus.tb_options_language_SpanishIberian.Enabled = XMLExists
                    FORMMenus.tb_options_language_SpanishIberian.Checked = False
            End Select
        Next

        FORMMenus.tb_Options_language_UserSpecified.Checked = False
        FORMMenus.tb_Options_language_UserSpecified.Enabled = False

        ' The user-specified item is enabled only when a user file name is set and the file
        ' exists. Its text is the language name read from that file.
        If Not String.IsNullOrEmpty(UserFileName) Then
            If FileExists(BuildFilePath(UserFileName, 1, 0)) Then
                FORMMenus.tb_Options_language_UserSpecified.Enabled = True
                FORMMenus.tb_Options_language_UserSpecified.Text = GetUserLanguage()

                FORMMenus.tb_Options_language_UserSpecified.Checked = False

            Else
                'if user file doesn't exist and the user language is selected, reset language
                If mvarOutputLanguage = LanguageNames.UserSpecified Then OutputLanguage = LanguageNames.English
            End If
        ElseIf mvarOutputLanguage = LanguageNames.UserSpecified Then

            'no user file, so use English
            OutputLanguage = LanguageNames.English

        ElseIf OutputLanguage = LanguageNames.UserSpecified Then
            OutputLanguage = LanguageNames.English
        Else
            ' With SuppressSetPreviousLanguage, reassigning the current language leaves the
            ' previous language as it was. Otherwise the previous language becomes the current
            ' one, and a later switch to English would not restore the English texts.
            If SuppressSetPreviousLanguage Then SetPreviousLanguage = False
            'This sets mvarOutputLanguage property
            OutputLanguage = mvarOutputLanguage
            If SuppressSetPreviousLanguage Then SetPreviousLanguage = True
        End If


        If mvarOutputLanguage = LanguageNames.UserSpecified Then
            'Now set the check
            FORMMenus.tb_Options_language_UserSpecified.Checked = True
        Else
            Select Case mvarOutputLanguage
                Case LanguageNames.English : FORMMenus.tb_Options_language_English.Checked = True
                Case LanguageNames.French : FORMMenus.tb_Options_language_French.Checked = True
                Case LanguageNames.Spanish : FORMMenus.tb_Options_language_Spanish.Checked = True
                Case LanguageNames.German : FORMMenus.tb_Options_language_German.Checked = True
                Case LanguageNames.Italian : FORMMenus.tb_Options_language_Italian.Checked = True
                Case LanguageNames.Portuguese : FORMMenus.tb_Options_language_Portuguese.Checked = True
                Case LanguageNames.Chinese : FORMMenus.tb_Options_language_Chinese.Checked = True
                Case LanguageNames.SpanishIberian : FORMMenus.tb_options_language_SpanishIberian.Checked = True
            End Select
        End If

        ' Loads and applies the translations for the language chosen above before the menu texts
        ' are refreshed.
        BeginTranslation()
        'set the appropriate indicators (no change)
        If ResetMenus Then FORMMDI.UpdateMenuTextAndLanguage(False)
        FORMMDI.displayStatus(sStatus)

    End Sub

    ''' <summary>
    ''' Opens the user language DAT file and returns the name of the language it holds
    ''' </summary>
    Friend Function GetUserLanguage() As String
        Dim LangTxt As String
        Dim FileOpenText As String
        Dim ErrLocation As String = "Opening user language file"


        Dim iLine As Integer
        Dim iErr As Integer
        Dim sLineIn As String
        Dim FileNum As Integer

        ' UserFileName is opened from the application folder through BuildFilePath.
        FileNum = newFreeFile()
        FileOpenText = NewFileOpen(FileNum, BuildFilePath(UserFileName, 1, 0), OpenMode.Input, OpenAccess.Default, OpenShare.Shared, Nothing)


        Dim iPhraseLen As Integer
        NEWLoadHeadingData(FileNum, "[Language Info]", iLine, False, False, True)

        ' iLine stays 0 when the "[Language Info]" heading is missing. The name then defaults to
        ' "User".
        If iLine = 0 Then
            ErrLocation = "Can't find [Language Info] language heading"
        Else
            iErr = 0
            LangTxt = "User"
            GetInputLine("Language", iPhraseLen, sLineIn, ErrLocation)

            ' An empty "Language" entry keeps the default name "User". Surrounding quotes are
            ' stripped from the name.
            If iPhraseLen > 0 Then
                LangTxt = sLineIn.Trim
            End If

            GetUserLanguage = StripQuotes(LangTxt)

            NewFileClose(FileNum, Nothing, Nothing, Nothing, Nothing)
            Exit Function
        End If

        GetUserLanguage = "User"
        FileClose(FileNum)
    End Function

    ''' <summary>
    ''' Opens the user language DAT file and gets the array of full language strings
    ''' </summary>
    ''' <param name="ErrLocation">The location string in case of error</param>
    Private Sub OpenLangFile(ByRef ErrLocation As String)

        ' The lines of a previously read language are cleared first.
        LanguageFileFullContents.Clear()
        ' A non-empty ErrLocation tells the caller the file was not read. It is cleared only once
        ' at least one line has been read.
        ErrLocation = "Opening user language file"
        'Buffer contains the file name, then the full path
        Dim Buffer As String

        Dim DataFileNum As Integer
        DataFileNum = newFreeFile()
        ' For English there is no DAT file, so this returns with ErrLocation still set.
        If mvarOutputLanguage = LanguageNames.English Then Return

        Buffer = GetLanguageFileName(mvarOutputLanguage, ".DAT")
        Buffer = BuildFilePath(Buffer, 1, 0)
        If FileExists(Buffer) Then
            Try
                ' The list was cleared on entry, so it holds only this file's lines.
                ' ReadAllLines detects the encoding from a byte order mark and otherwise reads
                ' UTF-8.
                Dim ListFileText() As String = System.IO.File.ReadAllLines(Buffer)
                If (ListFileText.Length > 0) Then
                    ErrLocation = ""
                    For x As Integer = 0 To ListFileText.Length - 1
                        LanguageFileFullContents.Add(ListFileText(x))
                    Next
                End If
            Catch ex As Exception
                FileReadErrorEncountered(ErrLocation)
                ' The language falls back to English both here and when the file is missing.
                OutputLanguage = LanguageNames.English
            End Try
        Else
            FileReadErrorEncountered(ErrLocation)
            OutputLanguage = LanguageNames.English
        End If

    End Sub

    ''' <summary>
    ''' Reads phrases for the passed in Language Group, constructs Languages Phrase Table
    ''' </summary>
    ''' <param name="Heading">The heading within the file</param>
    Private Sub ReadAndAddPhraseTranslationsForGroup(ByRef Heading As String, ByVal LangGroup As LangGroupEnum)

        Dim ErrLocation As String
        Dim HeadingLoc As Integer
        Dim EqualsLoc As Integer

        ' The heading must match a whole line exactly, including brackets, case and spacing. Only
        ' the first occurrence is used.
        If Not (LanguageFileFullContents.Contains(Heading)) Then
            ErrLocation = "Can't find " & Heading & " language file heading"
            FileReadErrorEncountered(ErrLocation)
            Return
        End If

        HeadingLoc = LanguageFileFullContents.IndexOf(Heading) + 1
        ' Reading stops at the next line that starts with "[" (the next heading) or at the end
        ' of the file.
        While Not (HeadingLoc >= LanguageFileFullContents.Count OrElse LanguageFileFullContents(HeadingLoc).StartsWith("["))
            If (String.IsNullOrWhiteSpace(LanguageFileFullContents(HeadingLoc))) Then
                'ignore blank lines
                HeadingLoc += 1
                Continue While
            End If
            ' Splits at the first "=". The English side cannot contain "=", but the translated
            ' side can. Example: "Flow = Débit" gives key "Flow" and translation "Débit". Lines
            ' with no "=" are skipped.
            EqualsLoc = LanguageFileFullContents(HeadingLoc).IndexOf("=")
            If Not (EqualsLoc < 0) Then

                Try
                    Me.LanguageTranslationTable.Rows.Add(New Object() {GetLanguageGroupHeaderString(LangGroup),
                            LanguageFileFullContents(HeadingLoc).Substring(0, EqualsLoc).Trim(),
                            LanguageFileFullContents(HeadingLoc).Substring(EqualsLoc + 1).Trim})
                Catch ex As Exception
                    ' A ConstraintException means the group and phrase pair is already in the
                    ' table. The first entry is kept and the later one is skipped.
                    If (TypeOf ex Is ConstraintException) Then
                        Errors.Add("Language Translation Error - '" & LanguageFileFullContents(HeadingLoc).Substring(0, EqualsLoc).Trim & "' (" & Heading & "): Phrase already translated" & ". Please delete the duplicate from " & GetLanguageFileName(mvarOutputLanguage, ".DAT") & ". Phrase will be skipped and translation will resume...")
                    Else
                        Errors.Add(ex.Message)
                    End If
                End Try
            End If

            HeadingLoc += 1
        End While

    End Sub

    ''' <summary>
    ''' Reads the output parameter translations for the passed in Language Group (Heading) and adds them to Languages Table
    ''' </summary>
    ''' <param name="Heading">The heading within the file</param>
    Private Sub ReadAndAddOutputPhraseTranslationsForGroup(ByVal Heading As String, Optional ByVal NumExpectedTranlsatedPhrases As Integer = 4)

        Dim ErrLocation As String = ""
        Dim EqualsLoc As Integer = -1


        If Not (LanguageFileFullContents.Contains(Heading)) Then
            ErrLocation = "Can't find " & Heading & " language file heading"
            FileReadErrorEncountered(ErrLocation)
            Return
        End If

        Dim HeadingLoc As Integer = LanguageFileFullContents.IndexOf(Heading) + 1
        While Not (HeadingLoc >= LanguageFileFullContents.Count OrElse LanguageFileFullContents(HeadingLoc).StartsWith("["))
            If (String.IsNullOrWhiteSpace(LanguageFileFullContents(HeadingLoc))) Then
                'ignore blank lines
                HeadingLoc += 1
                Continue While
            End If

            EqualsLoc = LanguageFileFullContents(HeadingLoc).IndexOf("=")
            If Not (EqualsLoc < 0) Then

                Try
                    Dim EnglishPhrase As String = LanguageFileFullContents(HeadingLoc).Substring(0, EqualsLoc).Trim()
                    ' Translations are comma separated. For 4 they are output control name, header
                    ' text, visual report text and description, in that order.
                    Dim translatedPhrases() As String = LanguageFileFullContents(HeadingLoc).Substring(EqualsLoc + 1).Split(",")

                    ' A line with too few parts is not added. The exception is caught below and
                    ' logged.
                    If (translatedPhrases.Length < NumExpectedTranlsatedPhrases) Then Throw New System.Exception("Language Translation Error - '" & EnglishPhrase & "' (" & Heading & "): Invalid number of phrases on translated (right) side. There should be exactly " & NumExpectedTranlsatedPhrases & " comma(s) to the right of the '='. Phrase will be skipped and translation will resume...")
                    ' Extra parts are joined onto the last phrase, so only the last phrase can
                    ' contain commas. Example: with 4 expected, "A=a,b,c,d1,d2" gives a, b, c and
                    ' "d1, d2".
                    If (translatedPhrases.Length > NumExpectedTranlsatedPhrases) Then
                        'phrases contain commas, so join the extra parts onto the last phrase
                        For i As Integer = NumExpectedTranlsatedPhrases To translatedPhrases.Length - 1
                            translatedPhrases(NumExpectedTranlsatedPhrases - 1) &= ", " & translatedPhrases(i)
                        Next
                    End If

                    'Add the translated strings to the output parameter table
                    If NumExpectedTranlsatedPhrases = 4 Then
                        ' Values go in the column order of OutputParamTranslationTableColEnum.
                        Me.OutputParameterTranslationTable.Rows.Add(New Object() {Heading, EnglishPhrase, translatedPhrases(0).Trim(), translatedPhrases(1).Trim(), translatedPhrases(2).Trim(), translatedPhrases(3).Trim})
                    ElseIf NumExpectedTranlsatedPhrases = 3 Then
                        'This is for Internal Pipes NOTE: Vis Report is not used
                        Me.OutputParameterTranslationTable.Rows.Add(New Object() {Heading, EnglishPhrase, translatedPhrases(0).Trim(), translatedPhrases(1).Trim(), "Dummy", translatedPhrases(2).Trim})
                    ElseIf NumExpectedTranlsatedPhrases = 2 Then

                        ' With two phrases, the visual report and description columns are filled
                        ' with "Dummy" so the row still has every column.
                        Me.OutputParameterTranslationTable.Rows.Add(New Object() {Heading, EnglishPhrase, translatedPhrases(0).Trim(), translatedPhrases(1).Trim(), "Dummy", "Dummy"})
                    End If

                Catch ex As System.Exception
                    If (TypeOf ex Is ConstraintException) Then
                        Errors.Add("Language Translation Error - '" & LanguageFileFullContents(HeadingLoc).Substring(0, EqualsLoc).Trim & "' (" & Heading & "): Phrase already translated" & ". Please delete the duplicate from " & GetLanguageFileName(mvarOutputLanguage, ".DAT") & ". Phrase will be skipped and translation will resume...")
                    ElseIf (ex.Message.StartsWith("Language Translation Error - '" & LanguageFileFullContents(HeadingLoc).Substring(0, EqualsLoc).Trim & "' (" & Heading & "): Invalid number")) Then
                        'error thrown above for the wrong number of phrases
                        Errors.Add(ex.Message)
                    Else
                        Errors.Add(ex.Message)
                    End If
                End Try
            End If

            HeadingLoc += 1
        End While
    End Sub


    ''' <summary>
    ''' Displays the needed errormessage if the file isn't there
    ''' </summary>
    ''' <param name="ErrLocation">The location where the error was encountered</param>
    ''' <param name="FileNotFound">A boolean value indicating whether the error was a FileNotFound type</param>
    Private Sub FileReadErrorEncountered(ByVal ErrLocation As String, Optional ByVal FileNotFound As Boolean = False)

        Dim ErrMessage As New StringBuilder
        ' Every call shows a message box and sets the language to English. This includes the
        ' per-heading calls made while a DAT file is being read; LoadTranslationTables then stops.
        If FileNotFound Then
            ErrMessage.Append("The following file was not found in the application directory: '").Append(GetLanguageFileName(mvarOutputLanguage, ".XML")).AppendLine("'")
            ErrMessage.Append("While ").AppendLine(ErrLocation)
            ErrMessage.AppendLine("English will be used.")
        Else
            ErrMessage.Append("The following error occurred reading the file '").Append(GetLanguageFileName(mvarOutputLanguage, ".DAT")).AppendLine("'")
            ErrMessage.Append("While ").AppendLine(ErrLocation)
            ErrMessage.AppendLine("English will be used.")
        End If

        ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)

        'Prevent access violation later if error is encountered
        OutputLanguage = LanguageNames.English

    End Sub

    ''' <summary>
    ''' From the given LangGroupEnum Value, Returns the string in the Language File identifying the beginning of the language group 
    ''' </summary>
    ''' <param name="LanguageGroup">The LangGroupEnum enumeration member</param>
    Private Function GetLanguageGroupHeaderString(ByVal LanguageGroup As LangGroupEnum) As String
        'The characters returned as the value of this enum member are taken from the Language file section heading 
        Select Case LanguageGroup
            ' The strings must match the heading lines in the language files exactly. They are
            ' also the group values stored in the phrase table. Unlisted values return "".
            Case LangGroupEnum.langgroupCONSTRAINTS : Return "[Constraints]"
            Case LangGroupEnum.langgroupCOST_INFO : Return "[Cost Info]"
            Case LangGroupEnum.langgroupGENERAL : Return "[General]"
            Case LangGroupEnum.langgroupGRAPH_INFO : Return "[Graph Info]"
            Case LangGroupEnum.langgroupHEX_INFO : Return "[Hex Info]"
            Case LangGroupEnum.langgroupJCT_STATUS : Return "[Junction Status]"
            Case LangGroupEnum.langgroupJCT_TYPE : Return "[Junction Type]"
            Case LangGroupEnum.langgroupOPTIMIZATION : Return "[Sizing]"
            Case LangGroupEnum.langgroupOVERALL_VALUES : Return "[Overall Values]"
            Case LangGroupEnum.langgroupPIPE_SPECS : Return "[Pipe Specs]"
            Case LangGroupEnum.langgroupPUMP_INFO : Return "[Pump Info]"
            Case LangGroupEnum.langgroupSOLUTION_INFO : Return "[Solution Info]"
            Case LangGroupEnum.langgroupSPECIAL_VALVE_INFO : Return "[Special Valve Info]"
            Case LangGroupEnum.langgroupSYSTEM_CHECKS : Return "[System Checks]"
            Case LangGroupEnum.langgroupSYSTEM_PROPERTIES : Return "[System Properties]"
            Case LangGroupEnum.langgroupVALVE_INFO : Return "[Valve Info]"
            Case LangGroupEnum.langgroupTANK_INFO : Return "[Tank Info]"
            Case LangGroupEnum.langgroupEVENT_MESSAGES : Return "[Event Messages]"
            Case LangGroupEnum.langgroupSTARTUP_CONTROL : Return "[Startup Control]"
            Case LangGroupEnum.langgroupMENUS : Return "[Menus]"
            Case LangGroupEnum.langgroupRESULTS_DIAGRAM : Return "[Results Diagram]"
            Case LangGroupEnum.langgroupRIGHTS_MANAGEMENT : Return "[Rights Management]"
            Case LangGroupEnum.langgroupEXCEL_INFO : Return "[Excel Info]"
            Case LangGroupEnum.langgroupUNDO : Return "[Undo]"
            Case Else : Return ""
        End Select

    End Function

    ''' <summary>
    ''' From the given Output parameter Group Enum Value, Returns the string in the Language File identifying the beginning of the language group 
    ''' </summary>
    ''' <param name="OutputParamGroup">The OutputParamHeadingEnum enumeration member</param>
    Private Function GetOutputParamGroupHeaderString(ByVal OutputParamGroup As OutputParamHeadingEnum) As String
        'The characters returned as the value of this enum member are taken from the Language file section heading 
        Select Case OutputParamGroup
            ' These must match the file headings exactly and are stored as the group column of the
            ' output parameter table. "[Internal Pipes]" is also used as a literal elsewhere in
            ' this class.
            Case OutputParamHeadingEnum.HeadingJct : Return "[Junction Output]"
            Case OutputParamHeadingEnum.HeadingPmpSmry : Return "[Pump Summary]"
            Case OutputParamHeadingEnum.HeadingHexSmry : Return "[HEX Summary]"
            Case OutputParamHeadingEnum.HeadingValveSmry : Return "[Valve Summary]"
            Case OutputParamHeadingEnum.HeadingTankSmry : Return "[Tank Summary]"
            Case OutputParamHeadingEnum.HeadingCostReport : Return "[Cost Report]"
            Case OutputParamHeadingEnum.HeadingPipe : Return "[Pipe Output]"
            Case OutputParamHeadingEnum.HeadingSlurry : Return "[Slurry Output]"
            Case OutputParamHeadingEnum.HeadingPipeSizing : Return "[Pipe Sizing]"
            Case OutputParamHeadingEnum.HeadingHTOutput : Return "[HT Output]"
            Case OutputParamHeadingEnum.HeadingPipeTransient : Return "[Pipe Transient Output]"
            Case OutputParamHeadingEnum.HeadingForceSmry : Return "[Force Summary]"
            Case OutputParamHeadingEnum.HeadingJctTransient : Return "[Junction Transient Output]"
            Case OutputParamHeadingEnum.HeadingInternalPipes : Return "[Internal Pipes]"
            Case Else : Return ""
        End Select

    End Function

    ''' <summary>
    ''' Returns the language file name based on the language number.
    ''' The extension must include the leading period.
    ''' </summary>
    ''' <param name="LanguageFileNum"></param>
    ''' <param name="Extension"></param>
    Private Function GetLanguageFileName(ByVal LanguageFileNum As Integer, ByVal Extension As String) As String
        Dim FileName As String

        ' The user-specified language returns UserFileName whatever Extension is given. English
        ' and unlisted values return Nothing.
        Select Case LanguageFileNum
            Case LanguageNames.French : FileName = "FRENCH" & Extension
            Case LanguageNames.Spanish : FileName = "SPANISH LATIN" & Extension
            Case LanguageNames.German : FileName = "GERMAN" & Extension
            Case LanguageNames.Italian : FileName = "ITALIAN" & Extension
            Case LanguageNames.Portuguese : FileName = "PORTUGUESE" & Extension
            Case LanguageNames.Chinese : FileName = "CHINESE" & Extension
            Case LanguageNames.SpanishIberian : FileName = "SPANISH IBERIAN" & Extension
            Case LanguageNames.UserSpecified : FileName = UserFileName
        End Select

        Return FileName

    End Function

    ''' <summary>
    ''' Prints the Language Translation Table if in Debug Mode
    ''' </summary>
    Private Sub dbgPrintTranslationTable()
        ' Returns early only when EXE_Mode is set and language debugging is off. Otherwise it
        ' prints each row as comma-separated values.
        If EXE_Mode And GeneralDebugFlag <> gendebugEnum.gendebugLanguage Then Return

        For Each row As DataRow In Me.LanguageTranslationTable.Rows
            Dim RowText As String = ""
            Dim First As Boolean = True
            For Each col As DataColumn In LanguageTranslationTable.Columns
                RowText += If(First, row(col), " , " & row(col))
                First = False
            Next
            Console.WriteLine(RowText)
        Next
    End Sub

    ''' <summary>
    ''' This is only run from a menu item in the Excel C++ solution.
    ''' It is not to be used in the shipping DLL
    ''' </summary>
    Friend Sub ReadAllLanguageDATFilesAndGenerateXML()
        'for languages 1 through 7 excluding 4
        For i = 1 To 7
            ' Skips language 4. Each of 1, 2, 3, 5, 6 and 7 is processed once, because the loop's
            ' Next moves on from 5 to 6.
            If i = 4 Then i += 1
            ReadLanguageDATFileAndGenerateXML(i)
        Next
        ShowMessage("Language XMLs generated. Check \bin to retrieve.", MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub

    ''' <summary>
    ''' Reads the Language DAT files and writes to XML
    ''' </summary>
    Private Sub ReadLanguageDATFileAndGenerateXML(ByVal Language As Integer)


        ' The setter also records the previous language, as SetPreviousLanguage is normally True.
        OutputLanguage = Language
        Dim DatFileError As String = ""

        'first open the Dat file to read the language table
        OpenLangFile(DatFileError)
        If Not String.IsNullOrEmpty(DatFileError) Then
            Return
        End If

        ' Clears the errors, removes the tables from the DataSet and rebuilds both tables with
        ' their keys, so each language starts empty.
        InitializeTranslationTables()


        Dim sGroupHeading As String
        For Me_As_LangGroupInt As LangGroupEnum = LangGroupEnum.langgroupCONSTRAINTS To LangGroupEnum.langgroupUNDO

            sGroupHeading = GetLanguageGroupHeaderString(Me_As_LangGroupInt)
            If String.IsNullOrEmpty(sGroupHeading) Then
                'Just make sure a condition resulting in a zero length string is detected
            Else
                'read each of the translated strings from the data file into the memory table
                'This will not include the OutPut Params table
                ReadAndAddPhraseTranslationsForGroup(sGroupHeading, Me_As_LangGroupInt)
            End If
        Next Me_As_LangGroupInt
        ' Besides the groups in the loop, "[Pipe Transient Graph Info]" is read below with two
        ' phrases per line. "[Internal Pipes]" is not read here.
        Dim OutputParamGroupHeader As String
        For Me_As_LangOutputParam As OutputParamHeadingEnum = OutputParamHeadingEnum.HeadingJct To OutputParamHeadingEnum.HeadingJctTransient

            OutputParamGroupHeader = GetOutputParamGroupHeaderString(Me_As_LangOutputParam)
            If String.IsNullOrEmpty(OutputParamGroupHeader) Then
                'Just make sure a condition resulting in a zero length string is detected
            Else
                ReadAndAddOutputPhraseTranslationsForGroup(OutputParamGroupHeader)
            End If
        Next Me_As_LangOutputParam

        'READ PipeTransient output params
        ReadAndAddOutputPhraseTranslationsForGroup("[Pipe Transient Graph Info]", 2)

        'Add the completed phrase tables to the language data set, then write to XML
        LanguageData.Tables.Add(LanguageTranslationTable)
        ' Adding the phrase table first makes it Tables(0) and the output parameter table
        ' Tables(1) in the written XML. LoadTranslationTables depends on that order.
        LanguageData.Tables.Add(OutputParameterTranslationTable)
        ' Writes to the same folder and file name that UpdateLanguage checks and
        ' LoadTranslationTables reads.
        LanguageData.WriteXml(BuildFilePath(GetLanguageFileName(Language, ".xml"), 1, 0))


        'Print the Errors in Debug 
        If GeneralDebugFlag = gendebugEnum.gendebugLanguage Then
            For Each edxErr As String In Errors
                Console.WriteLine(edxErr)
            Next
        End If

    End Sub

End Class
