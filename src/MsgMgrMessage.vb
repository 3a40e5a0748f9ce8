''' <summary>
''' Holds one diagnostic message as an ordered list of text fragments and renders it into a tree
''' view, a list box, or plain text. Each renderer walks msgFragments in order and resolves every
''' fragment the same way. Constraint-group fragments are used literally, with their own
''' placeholders filled in, while fragments of other groups are looked up through
''' GlobalDeclarations.LanguageObj.GetLangString. The tree renderer also uses the addNewline and
''' newObj flags to split the text into a parent node and child nodes, pairing those nodes with
''' entries of objID. Equality is defined by the rendered ToString text.
''' </summary>
Friend Class MsgMgrMessage
    ''' <summary>
    ''' One piece of a message: its text or lookup key, the language group it belongs to, its
    ''' placeholder values, and the flags that shape layout.
    ''' </summary>
    Friend Class messageFragment
        Friend FragmentString As String
        ''' <summary>
        ''' All six placeholder keys exist from construction, so the renderers' direct lookups such
        ''' as params("xxxx") always find a key even when no value was set. An empty value means the
        ''' placeholder is unset, and an empty "xxxx" makes every renderer ignore the other five.
        ''' </summary>
        Friend params As Dictionary(Of String, String) = New Dictionary(Of String, String) From {{"xxxx", ""}, {"yyyy", ""}, {"zzzz", ""}, {"aaaa", ""}, {"bbbb", ""}, {"cccc", ""}}
        Friend langGroup As LangGroupEnum
        Friend addNewline As Boolean
        Friend addTab As Boolean
        Friend addSpace As Boolean
        ''' <summary>
        ''' Marks a newline fragment whose flushed node takes the next objID entry. This means
        ''' display needs one objID entry per such fragment, plus one more for the final node.
        ''' </summary>
        Friend newObj As Boolean
    End Class

    Enum messageOutputTypeEnum
        Normal
        SingleUse
        MultiObj
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        mtBadForm = 3
        mtSmoothForm = 4
        mtSmoothFormFixed = 5
    End Enum

    ''' <summary>
    ''' Rendered in list order, and that order decides how the text is split into nodes or lines.
    ''' </summary>
    Friend msgFragments As List(Of messageFragment) = New List(Of messageFragment)
    Friend warningLevel As Output_Mod.warninglevelEnum
    Friend msgType As MessageMgr.messageTypeEnum
    Friend outputType As messageOutputTypeEnum
    Friend objtype As ComponentData.objtypesEnum
    ''' <summary>
    ''' Object IDs shown beside tree nodes. display consumes them from index 0 for newObj fragments
    ''' and always uses the last one for the final node, so the list must not be empty when display
    ''' runs.
    ''' </summary>
    Friend objID As List(Of Integer) = New List(Of Integer)
    Friend multiObjFgmntSkip As Integer = 0
    Friend paramList As List(Of String)
    Friend isTransient As Boolean

    ''' <summary>
    ''' Text collects in messageString until a fragment with addNewline arrives. That fragment first
    ''' flushes the pending text as a node and then starts the next buffer. The first flush becomes
    ''' a node under wrnlvl, later flushes become children of it, and the text left after the loop
    ''' becomes one more node. Example with fragments A, B (newline, newObj) and C (newline): node
    ''' "A" under wrnlvl with objID(0), then child "B" with empty object columns, then child "C"
    ''' with the last objID.
    ''' </summary>
    Friend Sub display(tree As DevExpress.XtraTreeList.TreeList, wrnlvl As DevExpress.XtraTreeList.Nodes.TreeListNode, scenPath As String, Optional FirstDA As Boolean = False)
        Dim messageString As Text.StringBuilder = New System.Text.StringBuilder
        Dim FirstLine As New DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim msgnode As New DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim firstnode As Boolean = False
        Dim fragmentNum As Integer = -1
        Dim nodeobjNum As Integer = 0
        Dim lastFragment As Integer = Me.multiObjFgmntSkip
        For Each fragment In msgFragments
            fragmentNum += 1
            With fragment
                ' FirstDA suppresses the newline handling of only the first fragment, keeping its
                ' text in the buffer. The parameter is ByVal, so clearing it affects only this
                ' call.
                If FirstDA Then
                    FirstDA = False
                Else
                    If .addNewline And Not firstnode Then
                        If fragment.newObj = True Then
                            FirstLine = tree.AppendNode(New Object() {messageString.ToString, objtype, objID(nodeobjNum), scenPath}, wrnlvl)
                            nodeobjNum += 1
                        Else
                            FirstLine = tree.AppendNode(New Object() {messageString.ToString, "", "", ""}, wrnlvl)
                        End If
                        firstnode = True
                        messageString.Clear()
                    ' Once the parent node exists, each further break adds another child under
                    ' FirstLine rather than a node under wrnlvl.
                    ElseIf .addNewline Then
                        If fragment.newObj = True Then
                            msgnode = tree.AppendNode(New Object() {messageString.ToString, objtype, objID(nodeobjNum), scenPath}, FirstLine)
                            nodeobjNum += 1
                        Else
                            msgnode = tree.AppendNode(New Object() {messageString.ToString, "", "", ""}, FirstLine)
                        End If
                        messageString.Clear()
                    End If

                End If
                ' Constraint fragments bypass the language lookup; when "xxxx" is not set, the
                ' text is appended exactly as stored.
                If .langGroup = LangGroupEnum.langgroupCONSTRAINTS And String.IsNullOrEmpty(fragment.params("xxxx")) Then
                    messageString.Append(.FragmentString)
                ElseIf .langGroup = LangGroupEnum.langgroupCONSTRAINTS And Not String.IsNullOrEmpty(fragment.params("xxxx")) Then
                    Dim fstring As String = .FragmentString
                    ' Each key that has a value is replaced literally in the text. For example,
                    ' "xxxx > yyyy" with xxxx "3" and yyyy "5" becomes "3 > 5". Keys left empty
                    ' stay in the text as written.
                    For Each keystr In fragment.params.Keys
                        If Not String.IsNullOrEmpty(fragment.params(keystr)) Then
                            fstring = fstring.Replace(keystr, fragment.params(keystr))
                        End If
                    Next
                    messageString.Append(fstring)
                Else

                    ' For other groups the fragment string is passed as a lookup key, and the six
                    ' values are passed only when "xxxx" is set.
                    If .langGroup <> LangGroupEnum.langgroupCONSTRAINTS And String.IsNullOrEmpty(fragment.params("xxxx")) Then
                        messageString.Append(GlobalDeclarations.LanguageObj.GetLangString(.langGroup, .FragmentString))
                    Else
                        messageString.Append(GlobalDeclarations.LanguageObj.GetLangString(.langGroup, .FragmentString, fragment.params("xxxx"), fragment.params("yyyy"), fragment.params("zzzz"), fragment.params("aaaa"), fragment.params("bbbb"), fragment.params("cccc")))
                    End If
                End If
                ' Only display and displayListBox honor addSpace; ToString and dbgDisplay ignore
                ' it.
                If fragment.addSpace Then messageString.Append(" ")
            End With

        Next
        ' The text after the last break is always flushed here, carrying objtype and the last
        ' objID. If there was no break at all, it becomes the single top-level node.
        If firstnode = False Then
            FirstLine = tree.AppendNode(New Object() {messageString.ToString, Me.objtype, objID(objID.Count - 1), scenPath}, wrnlvl)
        Else
            msgnode = tree.AppendNode(New Object() {messageString.ToString, Me.objtype, objID(objID.Count - 1), scenPath}, FirstLine)
        End If
    End Sub

    ''' <summary>
    ''' Resolves fragments the same way as display but ignores addNewline, addTab and newObj, so the
    ''' whole message becomes one list item. scenPath is not used.
    ''' </summary>
    Friend Sub displayListBox(LocalListBox As ListBox, scenPath As String)
        Dim messageString As Text.StringBuilder = New System.Text.StringBuilder
        Dim fragmentNum As Integer = -1
        Dim nodeobjNum As Integer = 0
        Dim lastFragment As Integer = Me.multiObjFgmntSkip
        For Each fragment In msgFragments
            fragmentNum += 1
            With fragment

                If .langGroup = LangGroupEnum.langgroupCONSTRAINTS And String.IsNullOrEmpty(fragment.params("xxxx")) Then
                    messageString.Append(.FragmentString)
                ElseIf .langGroup = LangGroupEnum.langgroupCONSTRAINTS And Not String.IsNullOrEmpty(fragment.params("xxxx")) Then
                    Dim fstring As String = .FragmentString
                    For Each keystr In fragment.params.Keys
                        If Not String.IsNullOrEmpty(fragment.params(keystr)) Then
                            fstring = fstring.Replace(keystr, fragment.params(keystr))
                        End If
                    Next
                    messageString.Append(fstring)
                Else

                    If .langGroup <> LangGroupEnum.langgroupCONSTRAINTS And String.IsNullOrEmpty(fragment.params("xxxx")) Then
                        messageString.Append(GlobalDeclarations.LanguageObj.GetLangString(.langGroup, .FragmentString))
                    Else
                        messageString.Append(GlobalDeclarations.LanguageObj.GetLangString(.langGroup, .FragmentString, fragment.params("xxxx"), fragment.params("yyyy"), fragment.params("zzzz"), fragment.params("aaaa"), fragment.params("bbbb"), fragment.params("cccc")))
                    End If
                End If
                If fragment.addSpace Then messageString.Append(" ")
            End With
        Next

        LocalListBox.Items.Add(messageString.ToString)

    End Sub

    ''' <summary>
    ''' Works like ToString but prefixes a localized banner such as "***ERROR*** " chosen by
    ''' warningLevel. A level not matched by any Case gets no banner.
    ''' </summary>
    Friend Function dbgDisplay() As String
        Dim dbgoutput As System.Text.StringBuilder = New System.Text.StringBuilder
        Select Case warningLevel
            Case warninglevelEnum.warninglevelError
                dbgoutput.Append("***" & GlobalDeclarations.LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "ERROR") & "*** ")
            Case warninglevelEnum.warninglevelCritical
                dbgoutput.Append("***" & GlobalDeclarations.LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CRITICAL WARNING") & "*** ")
            Case warninglevelEnum.warninglevelWarning
                dbgoutput.Append("***" & GlobalDeclarations.LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "WARNING") & "*** ")
            Case warninglevelEnum.warninglevelRecommendation
                dbgoutput.Append("***" & GlobalDeclarations.LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "RECOMMENDATION") & "*** ")
            Case warninglevelEnum.warninglevelCaution
                dbgoutput.Append("***" & GlobalDeclarations.LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION") & "*** ")
            Case warninglevelEnum.warninglevelInfo
                dbgoutput.Append("***" & GlobalDeclarations.LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "INFORMATION") & "*** ")
        End Select

        For Each fragment In msgFragments
            With fragment
                If .addNewline Then dbgoutput.Append(vbNewLine)
                ' numTabs is 2, so each tabbed fragment is indented by 10 spaces.
                If .addTab Then dbgoutput.Append(" "c, numTabs * 5)
                If .langGroup = LangGroupEnum.langgroupCONSTRAINTS And String.IsNullOrEmpty(fragment.params("xxxx")) Then
                    dbgoutput.Append(.FragmentString)
                ElseIf .langGroup = LangGroupEnum.langgroupCONSTRAINTS And Not String.IsNullOrEmpty(fragment.params("xxxx")) Then
                    Dim fstring As String = .FragmentString
                    For Each keystr In fragment.params.Keys
                        If Not String.IsNullOrEmpty(fragment.params(keystr)) Then
                            fstring = fstring.Replace(keystr, fragment.params(keystr))
                        End If
                    Next
                    dbgoutput.Append(fstring)
                Else
                    If .langGroup <> LangGroupEnum.langgroupCONSTRAINTS And String.IsNullOrEmpty(fragment.params("xxxx")) Then
                        dbgoutput.Append(GlobalDeclarations.LanguageObj.GetLangString(.langGroup, .FragmentString))
                    Else
                        dbgoutput.Append(GlobalDeclarations.LanguageObj.GetLangString(.langGroup, .FragmentString, fragment.params("xxxx"), fragment.params("yyyy"), fragment.params("zzzz"), fragment.params("aaaa"), fragment.params("bbbb"), fragment.params("cccc")))
                    End If
                End If
            End With
        Next

        Return dbgoutput.ToString

    End Function

    ''' <summary>
    ''' Plain rendering with no warning banner and no spaces from addSpace. The line break comes
    ''' before a flagged fragment, not after it, so a first fragment with addNewline starts the text
    ''' with a line break.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim messageString As Text.StringBuilder = New System.Text.StringBuilder
        For Each fragment In msgFragments
            With fragment
                If .addNewline Then messageString.Append(vbNewLine)
                If .addTab Then messageString.Append(" "c, numTabs * 5)
                If .langGroup = LangGroupEnum.langgroupCONSTRAINTS And String.IsNullOrEmpty(fragment.params("xxxx")) Then
                    messageString.Append(.FragmentString)
                ElseIf .langGroup = LangGroupEnum.langgroupCONSTRAINTS And Not String.IsNullOrEmpty(fragment.params("xxxx")) Then
                    Dim fstring As String = .FragmentString
                    For Each keystr In fragment.params.Keys
                        If Not String.IsNullOrEmpty(fragment.params(keystr)) Then
                            fstring = fstring.Replace(keystr, fragment.params(keystr))
                        End If
                    Next
                    messageString.Append(fstring)
                Else
                    If .langGroup <> LangGroupEnum.langgroupCONSTRAINTS And String.IsNullOrEmpty(fragment.params("xxxx")) Then
                        messageString.Append(GlobalDeclarations.LanguageObj.GetLangString(.langGroup, .FragmentString))
                    Else
                        messageString.Append(GlobalDeclarations.LanguageObj.GetLangString(.langGroup, .FragmentString, fragment.params("xxxx"), fragment.params("yyyy"), fragment.params("zzzz"), fragment.params("aaaa"), fragment.params("bbbb"), fragment.params("cccc")))
                    End If
                End If
            End With
        Next

        Return messageString.ToString
    End Function

    Public Sub GetMessageString()

    End Sub


    ''' <summary>
    ''' Shared by all messages and multiplied by 5 to give the indent width in spaces.
    ''' </summary>
    Private Shared numTabs As Integer = 2

    ''' <summary>
    ''' Two messages of exactly the same type are equal when their ToString output matches,
    ''' regardless of warningLevel, msgType, objID or addSpace.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing OrElse Not Me.GetType().Equals(obj.GetType()) Then
            Return False
        Else
            Dim message As MsgMgrMessage = CType(obj, MsgMgrMessage)
            If Me.ToString() = message.ToString() Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

End Class
