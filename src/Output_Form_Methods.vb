' Colours the rows of a warnings tree by severity and fills that tree with messages.
' WarningCellStyle picks a colour by comparing a node's first-column text with localized severity
' labels, trying the node first, then its parent, then its grandparent. TREE_Warnings_ShownEditor
' repeats the same lookup for the in-place editor of the focused node. loadWarningMessages appends
' either a "No Warnings" row or a help line, then passes TREE_Warnings to
' MessageManager.displayMsgs. Severity is matched by display text alone, so the labels here must
' equal the text the rows actually show.
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports System.Math
Imports DevExpress.XtraSplashScreen
Imports DevExpress.Utils.Filtering

Partial Friend Class Output_Form
    Inherits System.Windows.Forms.Form

#Region "Warnings Tree Methods"
    ''' <summary>
    ''' Handles node cell styling for the tree. The colour is resolved in up to three passes: the
    ''' node's own text, then its parent's, then its grandparent's. Severity header rows get bold
    ''' plus a colour, and rows below them get the colour only. For example, a row under a "CAUTION"
    ''' header is drawn orange but not bold.
    ''' </summary>
    Private Sub WarningCellStyle(sender As Object, e As GetCustomNodeCellStyleEventArgs)
        ' Set once a pass matches, so the next pass up the tree is skipped.
        Dim successfulStyle As Boolean = False
        ' Reads column 0 whichever column is being drawn, so every cell in a row gets the same
        ' style.
        Select Case e.Node.GetDisplayText(0)
            ' Labels are fetched through LanguageObj on each call, so the comparison matches the
            ' translated text shown in the tree.
            Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "ERROR", "", "", "", "", "", "")
                e.Appearance.FontStyleDelta = Drawing.FontStyle.Bold
                e.Appearance.ForeColor = Color.MediumVioletRed
                successfulStyle = True
            Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CRITICAL WARNING", "", "", "", "", "", ""), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "WARNING", "", "", "", "", "", "")
                e.Appearance.FontStyleDelta = Drawing.FontStyle.Bold
                e.Appearance.ForeColor = Color.Red
                successfulStyle = True
            Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION", "", "", "", "", "", "")
                e.Appearance.FontStyleDelta = Drawing.FontStyle.Bold
                ' RGB 255,126,0 is an orange, used for cautions at every level.
                e.Appearance.ForeColor = Color.FromArgb(255, 126, 0)
                successfulStyle = True
            Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "RECOMMENDATION", "", "", "", "", "", ""), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "INFORMATION", "", "", "", "", "", "")
                e.Appearance.FontStyleDelta = Drawing.FontStyle.Bold
                e.Appearance.ForeColor = Color.Blue
                successfulStyle = True
            ' The empty-string case catches the blank separator row that loadWarningMessages can
            ' add. It also keeps that root row out of the parent lookup below.
            Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "No Warnings", "", "", "", "", "", ""), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "For an explanation of Warnings, click an item in this list and press F1 or search for 'Warnings' in the Help system.", "", "", "", "", "", ""), ""
                e.Appearance.FontStyleDelta = Drawing.FontStyle.Bold
                e.Appearance.ForeColor = Color.Black
                successfulStyle = True
            Case Else
                ' A row whose text contains "====" is drawn as a bold black banner.
                If e.Node.GetDisplayText(0).Contains("====") Then
                    e.Appearance.FontStyleDelta = Drawing.FontStyle.Bold
                    e.Appearance.ForeColor = Color.Black
                    successfulStyle = True
                ElseIf e.Node.ParentNode Is Nothing Then
                    successfulStyle = True
                    e.Appearance.ForeColor = Color.Red
                End If
        End Select
        ' Reached only for a child row whose own text is neither a label nor a banner.
        If Not successfulStyle Then
            successfulStyle = False
            ' A message directly under a severity header takes that header's colour, e.g. a row
            ' under "WARNING" becomes red.
            Select Case e.Node.ParentNode.GetDisplayText(0)
                Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "ERROR", "", "", "", "", "", "")
                    e.Appearance.ForeColor = Color.MediumVioletRed
                    successfulStyle = True
                Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CRITICAL WARNING", "", "", "", "", "", ""), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "WARNING", "", "", "", "", "", "")
                    e.Appearance.ForeColor = Color.Red
                    successfulStyle = True
                Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION", "", "", "", "", "", "")
                    e.Appearance.ForeColor = Color.FromArgb(255, 126, 0)
                    successfulStyle = True
                Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "RECOMMENDATION", "", "", "", "", "", ""), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "INFORMATION", "", "", "", "", "", "")
                    e.Appearance.ForeColor = Color.Blue
                    successfulStyle = True
            End Select
            ' If the parent is not a header, the row is taken to be a detail line two levels down,
            ' and the grandparent's label decides the colour. If nothing matches, the default
            ' appearance stays.
            If Not successfulStyle Then
                Select Case e.Node.ParentNode.ParentNode.GetDisplayText(0)
                    Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "ERROR", "", "", "", "", "", "")
                        e.Appearance.ForeColor = Color.MediumVioletRed
                    Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CRITICAL WARNING", "", "", "", "", "", ""), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "WARNING", "", "", "", "", "", "")
                        e.Appearance.ForeColor = Color.Red
                    Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION", "", "", "", "", "", "")
                        e.Appearance.ForeColor = Color.FromArgb(255, 126, 0)
                    Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "RECOMMENDATION", "", "", "", "", "", ""), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "INFORMATION", "", "", "", "", "", "")
                        e.Appearance.ForeColor = Color.Blue
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the same colour rules to the active in-place editor. The editor paints its own text,
    ''' so without this the focused row would lose its severity colour while it is being edited.
    ''' Only ForeColor is set, so bold is not carried over. The focused node is used as the node
    ''' being edited.
    ''' </summary>
    Private Sub TREE_Warnings_ShownEditor(sender As Object, e As EventArgs)
        ' sender is the tree that raised the event, converted implicitly from Object.
        Dim thisTreelist As TreeList = sender
        Dim successfulStyle As Boolean = False
        Select Case thisTreelist.FocusedNode.GetDisplayText(0)
            Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "ERROR", "", "", "", "", "", "")
                thisTreelist.ActiveEditor.ForeColor = Color.MediumVioletRed
                successfulStyle = True
            Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CRITICAL WARNING", "", "", "", "", "", ""), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "WARNING", "", "", "", "", "", "")
                thisTreelist.ActiveEditor.ForeColor = Color.Red
                successfulStyle = True
            Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION", "", "", "", "", "", "")
                thisTreelist.ActiveEditor.ForeColor = Color.FromArgb(255, 126, 0)
                successfulStyle = True
            Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "RECOMMENDATION", "", "", "", "", "", ""), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "INFORMATION", "", "", "", "", "", "")
                thisTreelist.ActiveEditor.ForeColor = Color.Blue
                successfulStyle = True
            Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "No Warnings", "", "", "", "", "", ""), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "For an explanation of Warnings, click an item in this list and press F1 or search for 'Warnings' in the Help system.", "", "", "", "", "", ""), ""
                thisTreelist.ActiveEditor.ForeColor = Color.Black
                successfulStyle = True
            Case Else
                If thisTreelist.FocusedNode.GetDisplayText(0).Contains("====") Then
                    thisTreelist.ActiveEditor.ForeColor = Color.Black
                    successfulStyle = True
                ElseIf thisTreelist.FocusedNode.ParentNode Is Nothing Then
                    successfulStyle = True
                    thisTreelist.ActiveEditor.ForeColor = Color.Red
                End If
        End Select
        ' Same fallback order as WarningCellStyle: the parent first, then the grandparent.
        If Not successfulStyle Then
            successfulStyle = False
            Select Case thisTreelist.FocusedNode.ParentNode.GetDisplayText(0)
                Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "ERROR", "", "", "", "", "", "")
                    thisTreelist.ActiveEditor.ForeColor = Color.MediumVioletRed
                    successfulStyle = True
                Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CRITICAL WARNING", "", "", "", "", "", ""), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "WARNING", "", "", "", "", "", "")
                    thisTreelist.ActiveEditor.ForeColor = Color.Red
                    successfulStyle = True
                Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION", "", "", "", "", "", "")
                    thisTreelist.ActiveEditor.ForeColor = Color.FromArgb(255, 126, 0)
                    successfulStyle = True
                Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "RECOMMENDATION", "", "", "", "", "", ""), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "INFORMATION", "", "", "", "", "", "")
                    thisTreelist.ActiveEditor.ForeColor = Color.Blue
                    successfulStyle = True
            End Select
            If Not successfulStyle Then
                Select Case thisTreelist.FocusedNode.ParentNode.ParentNode.GetDisplayText(0)
                    Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "ERROR", "", "", "", "", "", "")
                        thisTreelist.ActiveEditor.ForeColor = Color.MediumVioletRed
                    Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CRITICAL WARNING", "", "", "", "", "", ""), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "WARNING", "", "", "", "", "", "")
                        thisTreelist.ActiveEditor.ForeColor = Color.Red
                    Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION", "", "", "", "", "", "")
                        thisTreelist.ActiveEditor.ForeColor = Color.FromArgb(255, 126, 0)
                    Case LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "RECOMMENDATION", "", "", "", "", "", ""), LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "INFORMATION", "", "", "", "", "", "")
                        thisTreelist.ActiveEditor.ForeColor = Color.Blue
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds warning rows to TREE_Warnings without clearing it, so new rows come after any nodes
    ''' already present.
    ''' </summary>
    Friend Sub loadWarningMessages()
        ' Kept as Nothing, so every AppendNode call below adds a root-level node. This means the
        ' header-colour rules in the style handlers do not apply to these rows.
        Dim focusednode As TreeListNode = Nothing
        ' With no messages, a single "No Warnings" row is added. WarningCellStyle draws that row
        ' bold black.
        If MessageManager.NumMessages = 0 Then
            ' The three-element array fills three columns, with text only in the first.
            TREE_Warnings.AppendNode(New Object() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "No Warnings", "", "", "", "", "", ""), "", ""}, focusednode)
        Else
            ' When the tree already holds more than one node, a blank row separates the earlier
            ' rows from this block. The "" case keeps that blank row black.
            If TREE_Warnings.Nodes.Count > 1 Then
                TREE_Warnings.AppendNode(New Object() {""}, focusednode)
            End If
            ' The help line is appended before displayMsgs runs, so it sits above the rows that
            ' call adds.
            TREE_Warnings.AppendNode(New Object() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "For an explanation of Warnings, click an item in this list and press F1 or search for 'Warnings' in the Help system.", "", "", "", "", "", ""), "", ""}, focusednode)
            ' Passes the tree itself, so the message rows are added to the same control that the
            ' style handlers colour.
            MessageManager.displayMsgs(TREE_Warnings, Nothing, "", False)
        End If
    End Sub
#End Region

End Class
