' Holds archive and warning level codes and renders a tree list node with its descendants as
' indented text.
Partial Module Output_Mod


    Friend Enum archivelevelEnum
        archivelevelStaticArea = -1
        archivelevelNever = 0
        archivelevelAlways = 1
        archivelevelVarProps = 2
        archivelevelHeatTransfer = 3
        archivelevelXTS = 4
    End Enum


    Friend Enum warninglevelEnum
        warninglevelNone = 0
        warninglevelInfo = 1
        warninglevelCaution = 2
        warninglevelRecommendation = 3
        warninglevelWarning = 4
        warninglevelCritical = 5
        warninglevelError = 6
        warninglevelDesignAlert = 7
        warninglevelSonicChoking = 8
        warninglevelPulsation = 9
    End Enum


    ''' <summary>
    ''' Each depth level adds four spaces, so children of a Level 0 node start at column 4; only
    ''' column 0's display text is shown.
    ''' </summary>
    Friend Function GetNodeText(Node As DevExpress.XtraTreeList.Nodes.TreeListNode, Level As Integer) As String
        GetNodeText = Space(Level * 4) & Node.GetDisplayText(0)
        For Each SubNode As DevExpress.XtraTreeList.Nodes.TreeListNode In Node.Nodes
            ' Subtrees join with newlines in Node.Nodes order, leaving no trailing newline.
            GetNodeText = GetNodeText + vbNewLine + GetNodeText(SubNode, Level + 1)
        Next
    End Function


End Module
