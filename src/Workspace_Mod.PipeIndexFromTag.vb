' Handles pipe bookkeeping for the workspace, all working on the shared PipeObj array bounded by
' MaxPipeIndex. PipeChangeEffect turns each pipe's special condition into its open or closed model
' status, then asks SolveMod to refresh the model status. PipeIndexFromTag maps a pipe tag to its
' PipeObj index through the PipeTagRegister, checks the answer, and falls back to a linear scan
' when the register is stale. GetDelta computes a paste offset on the workspace diagram that steps
' around symbols already there.
Option Strict Off
Option Explicit On

Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraBars
Imports C1.Win.C1Ribbon
Imports System.Threading.Thread
Imports C1.C1Excel
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraSpreadsheet
Imports Northwoods.Go
Imports Northwoods.Go.Layout
Imports System.ServiceModel
Imports System.Drawing
Imports CodeBase.TankSymbol_Cls
Imports MatLibArrow11.MathLib
Imports CodeBase.CodeData
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils
Imports DevExpress.Data.Extensions
Imports DevExpress.XtraSpreadsheet.Services
Imports DevExpress.XtraSpreadsheet.Forms
Imports SharedCode


Partial Module Workspace_Mod

    Friend Sub PipeChangeEffect(ByRef PipeIndex As Integer, Optional ByVal doModelStatus As Boolean = True)

        If EXE_Mode Then On Error Resume Next

        RefreshQuickFind = True

        Dim nJcts, i, FirstPipeIndex, LastPipeIndex, Pindex, Jindex As Integer
        Dim IsPipeDefined As Boolean

        ' A positive PipeIndex handles only that pipe. Zero or negative walks every selected pipe,
        ' fetched by its position from 1 to NumSelectedPipes.
        If PipeIndex > 0 Then
            FirstPipeIndex = PipeIndex
            LastPipeIndex = PipeIndex
        Else
            FirstPipeIndex = 1
            LastPipeIndex = SelectedObjs.NumSelectedPipes()
        End If

        For i = FirstPipeIndex To LastPipeIndex

            If PipeIndex > 0 Then
                Pindex = PipeIndex
            Else
                Pindex = SelectedObjs.GetSelectedPipe(i)
            End If

            With PipeObj(Pindex)

                nJcts = .SetConnectedJcts(True, False, False)
                IsPipeDefined = .IsPipeDefined(True, False)

                ' Not_Closed_Node reopens the pipe and clears PipeClosedBy. AtModelBoundary leaves
                ' the status as it is. Any other condition closes the pipe, and PipeClosedBy
                ' records "P" plus its number.
                Select Case .SpecialCondition
                    Case GlobalDeclarations.enumNode_Special_Conditions.Not_Closed_Node '0  ' not a closure specification
                        .ModelStatus = GlobalDeclarations.enumModelStatus.Open
                        .PipeClosedBy = ""
                    Case GlobalDeclarations.enumNode_Special_Conditions.AtModelBoundary '-1 ' a closure specification
                        ' do nothing.
                    Case Else
                        .ModelStatus = GlobalDeclarations.enumModelStatus.Closed
                        .PipeClosedBy = "P" & CommonStrings.ToSTR(.Number)
                        ' Setting -1 makes sure the refresh below runs, even for a closed pipe
                        ' with no connected junctions.
                        nJcts = -1
                End Select

            End With

        Next i

        If doModelStatus Then
            ' nJcts keeps only the value from the last pipe processed. If no pipe is selected, the
            ' loop never runs, nJcts stays 0 and no refresh happens.
            If nJcts <> 0 Then
                Call SolveMod.SetModelStatus(False, False, True)
            End If
        End If

    End Sub

    Friend Function PipeIndexFromTag(ByVal PipeTag As Integer) As Integer

        If EXE_Mode Then On Error Resume Next

        Dim k, index As Integer
        Dim found As Boolean

        found = False

        If found Then

            k = 1

            If PipeTag = 0 Then
                PipeIndexFromTag = 0
            Else

                Do While k <= MaxPipeIndex

                    If Math.Abs(PipeTag) = PipeObj(k).Number Then
                        PipeIndexFromTag = k
                        Exit Function
                    End If
                    k = k + 1

                Loop

                If k > MaxPipeIndex Then PipeIndexFromTag = 0

            End If

        Else

            ' The tag's sign is ignored, so tag -12 and tag 12 both look for the pipe whose Number
            ' is 12. A zero tag returns 0.
            If PipeTag = 0 Then
                index = 0
            Else

                index = ComponentData.PipeTagRegister.GetObjIndexFromTag(Math.Abs(PipeTag))
                ' The register's answer is accepted only if it lies within MaxPipeIndex and that
                ' pipe's Number equals the tag. Otherwise index becomes 0.
                If index > 0 Then
                    If index > GlobalDeclarations.MaxPipeIndex Then
                        index = 0
                    Else
                        If PipeObj(index).Number <> Math.Abs(PipeTag) Then
                            index = 0
                        End If
                    End If
                End If

                ' When the register fails, a linear scan finds the first pipe with the matching
                ' Number. If one is found, the tag map is rebuilt and queried again.
                If index = 0 And GlobalDeclarations.MaxPipeIndex > 0 Then
                    ' error recovery.
                    For k = 1 To GlobalDeclarations.MaxPipeIndex
                        If Math.Abs(PipeTag) = GlobalDeclarations.PipeObj(k).Number Then
                            index = k
                            Exit For
                        End If
                    Next
                    If index > 0 Then
                        ComponentData.PipeTagRegister.ResetTagIndexMap()
                        index = ComponentData.PipeTagRegister.GetObjIndexFromTag(Math.Abs(PipeTag))
                        If index > 0 Then
                            ' If the rebuilt map still points at a pipe with a different Number,
                            ' the mismatch is logged and 0 is returned.
                            If PipeObj(index).Number <> Math.Abs(PipeTag) Then
                                Call CommonFiles.WriteLog()
                                index = 0
                            End If
                        End If
                    End If
                End If

            End If
        PipeIndexFromTag = index

        End If
    End Function

    Function PipeIndexFromTag_Backwards(ByVal PipeTag As Integer) As Integer

        If EXE_Mode Then On Error Resume Next

        Dim k As Integer

        ' Scanning down from MaxPipeIndex means the highest matching index wins when several pipes
        ' share a Number. The result is 0 when none match.
        k = MaxPipeIndex
        Do While k >= 1

            If Math.Abs(PipeTag) = PipeObj(k).Number Then
                PipeIndexFromTag_Backwards = k
                Exit Function
            End If
            k = k - 1

        Loop

        If k < 1 Then PipeIndexFromTag_Backwards = 0

    End Function

    Friend Sub PipeWindowSize(ByRef PipeForm_Width As Single, ByRef PipeForm_Height As Single)

        ' Fixed size returned through the ByRef arguments, whatever values they held before.
        PipeForm_Width = 799.0!
        PipeForm_Height = 573.0!

    End Sub

    Function GetDelta() As PointF

        Dim delX, delY, shift, shiftX As Single
        Dim doS As Boolean ' used to shift in a 'southerly' direction instead of an 'easterly' direction
        Dim deviceObj As Northwoods.Go.GoObject
        Dim objcol As Northwoods.Go.GoCollection

        ' With a grid cell of 10, the offset starts at (10, 10): one cell right and one cell down.
        shift = FORMWorkspace.DiagramWS.GridCellSize.Width
        shiftX = shift
        doS = False
        delX = shiftX
        delY = shift

        objcol = FORMWorkspace.DiagramWS.Selection
        'bug 296, only seelct device/pipe/junction symbols for paste
        For Each deviceObj In objcol
            If TypeOf deviceObj Is AFTDiagramImage Then
                ' For each selected AFTDiagramImage, the point at its centre plus the current
                ' offset is checked for objects. The first hit grows delY by one cell, giving (10,
                ' 20). Every later hit grows delX instead, so a second hit gives (20, 20).
                If FORMWorkspace.DiagramWS.PickObjects(True, True, New System.Drawing.PointF(deviceObj.Center.X + delX, deviceObj.Center.Y + delY), False, Nothing, 100).Count > 0 Then
                    If doS Then
                        delX = delX + shift
                        doS = True
                    Else
                        delY = delY + shift
                        doS = True
                    End If
                End If
            End If
        Next

        ' The offset is built only from the symbols checked above; other selected objects do not
        ' change it.
        Return New System.Drawing.PointF(delX, delY)

    End Function

End Module
