' Partial form code that loads the output button icons into an image list, disposes controls when
' the form closes, and works out the output object type from the selected tab. It also adds a
' single output parameter to the parameter list, and for pipes and junctions to the grouped tree,
' after filtering. Option Compare Text makes string comparisons such as the filter placeholder
' check case-insensitive.
Option Compare Text

Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Math
Imports DevExpress.Utils.Text
Imports DevExpress.Utils.Extensions
Imports System.Windows

Partial Class OutputControl_Form
    Inherits System.Windows.Forms.Form

#Region "Pipe Output"
    ''' <summary>
    ''' Each Add appends, so an icon's index is its position in this sequence; inserting or
    ''' reordering shifts every later index, and a second call appends duplicates.
    ''' </summary>
    Private Sub SetOutputButtonIconImages()
        OCButtonIcons.Images.Add(My.Resources.ocPipeOutput)
        OCButtonIcons.Images.Add(My.Resources.ocJctOutput)
        OCButtonIcons.Images.Add(My.Resources.ocPumps)
        OCButtonIcons.Images.Add(My.Resources.ocValves)
        OCButtonIcons.Images.Add(My.Resources.ocHEX)
        OCButtonIcons.Images.Add(My.Resources.ocReservoirs)
        OCButtonIcons.Images.Add(My.Resources.ocTankOutput)
        OCButtonIcons.Images.Add(My.Resources.ocCostReport)
        OCButtonIcons.Images.Add(My.Resources.ocPipeHT)
        OCButtonIcons.Images.Add(My.Resources.ocPipeTrans)
        OCButtonIcons.Images.Add(My.Resources.ocJctTrans)
        OCButtonIcons.Images.Add(My.Resources.ocPumpTrans)
        OCButtonIcons.Images.Add(My.Resources.ocValveTrans)
        OCButtonIcons.Images.Add(My.Resources.ocHEXTrans)
        OCButtonIcons.Images.Add(My.Resources.ocReservoirTrans)
        OCButtonIcons.Images.Add(My.Resources.ocTankTrans)
        OCButtonIcons.Images.Add(My.Resources.ocSlurryOutput)
        OCButtonIcons.Images.Add(My.Resources.ocSlurryTrans)
        OCButtonIcons.Images.Add(My.Resources.ocPipeOpt)
        OCButtonIcons.Images.Add(My.Resources.ocForces16)
    End Sub

#End Region

    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Any exception from DisposeControls is swallowed so the form still closes.
            DisposeControls(Me)
        Catch ex As Exception
        End Try
    End Sub

#Region " Functions/Subs "
    Private Function GetOutputType() As objtypesEnum
        ' The result depends only on the selected tab's Name, so renaming a tab changes the type
        ' returned.
        Dim tabName As String = TBS_OutputType.SelectedTab.Name
        tabName = RightX(tabName, 2)
        Return CInteger(tabName, False)
    End Function

    Private Sub LoadAvailParamsForType(ByRef LocalObjType As objtypesEnum, ByRef LocalOutputObj As OutputParameter, ByRef totalpossible As Integer)
        ' In EXE mode a runtime error skips to the next statement instead of raising.
        If EXE_Mode Then On Error Resume Next

        Dim addOK As Boolean
        Dim keylocal As String
        Dim OutputTypeGroup As System.Windows.Forms.TreeNode
        With LocalOutputObj
            If .DisplayStatus >= 0 And .OutputGroup >= 0 Then
                ' Counts every eligible parameter before filtering, so with 10 eligible and 3
                ' filtered out, totalpossible rises by 10 while 7 are shown.
                totalpossible += 1
                ' FilterAccept applies only to pipes and junctions; other types pass straight to
                ' the text filter.
                If LocalObjType = objtypesEnum.objtypePipe Or LocalObjType = objtypesEnum.objtypeJct Then
                    If FilterAccept(.OutputCtrlName) Then
                        addOK = True
                    Else
                        addOK = False
                    End If
                Else
                    addOK = True
                End If

                ' The text filter is skipped when the box is empty or holds the localized
                ' "<Filter>" placeholder.
                If Not String.IsNullOrEmpty(txtFilter.Text) AndAlso txtFilter.Text <> "<" & LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "Filter") & ">" Then
                    ' Both strings pass through ToUpperAFT before the substring search.
                    If ToUpperAFT(.OutputCtrlName).IndexOf(ToUpperAFT(txtFilter.Text)) = -1 Then
                        addOK = False
                    End If
                End If

                If addOK Then
                    LST_OutputTypeParameters.RENVEVIAListAdd(.OutputCtrlName, .ID)
                    If LocalObjType = objtypesEnum.objtypePipe Or LocalObjType = objtypesEnum.objtypeJct Then
                        ' The same "P"-prefixed ID is used as both the node key and its Tag, under
                        ' the group node named by GetOutputGroupName.
                        keylocal = "P" & ToSTR(.ID)
                        OutputTypeGroup = TVW_OutputTypeParameters.Nodes(GetOutputGroupName(.OutputGroup))
                        Dim newNode As System.Windows.Forms.TreeNode = OutputTypeGroup.Nodes.Add(keylocal, .OutputCtrlName)
                        newNode.Tag = keylocal
                    End If
                End If
            End If
        End With
    End Sub
#End Region

End Class
