' Decides which junction transient output parameters a junction's graph may offer, maps junction
' types to graph option codes, finds a parameter's position in a sorted output list, and works out
' whether toolbar items are enabled. The filter reads ComponentData.JctTransGraphOutputParams, and
' the enable checks compare items against FORMMDI. The BarItemLink overload of CheckToolEnable
' answers for two fixed items itself and passes every other item to the AFTBarItem overload, which
' follows CheckToolVisible. No shared state is written here.
Option Explicit On
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Windows.Forms.VisualStyles
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTreeList.Nodes
Imports RENVEVIASyncheDataNet
Imports System.Text.Json
Imports CodeBase.GlobalDeclarations

Partial Module PrimaryWindowTools

    ''' <summary>
    ''' Starts as True and returns False at the first rule that fails. A negative JctType bars only
    ''' the junction whose number equals its magnitude. A positive JctType allows only that one
    ''' junction. A negative DisplayStatus bars the parameter everywhere. For example, JctType -21
    ''' gives False for Jct 21 but goes on to the later checks for Jct 5.
    ''' </summary>
    Private Function IsJctTransWHParamOKForJunction(Jct As Integer, JctTransParam As transJctOutEnum) As Boolean
        IsJctTransWHParamOKForJunction = True
        If ComponentData.JctTransGraphOutputParams(JctTransParam).JctType < 0 And -ComponentData.JctTransGraphOutputParams(JctTransParam).JctType = Jct Then
            IsJctTransWHParamOKForJunction = False
            Exit Function
        End If
        If ComponentData.JctTransGraphOutputParams(JctTransParam).JctType > 0 And ComponentData.JctTransGraphOutputParams(JctTransParam).JctType <> Jct Then
            IsJctTransWHParamOKForJunction = False
            Exit Function
        End If
        If ComponentData.JctTransGraphOutputParams(JctTransParam).DisplayStatus < 0 Then
            IsJctTransWHParamOKForJunction = False
            Exit Function
        End If
        ' Reached only when JctType is zero or negative and the parameter was not already barred.
        ' The listed junction numbers reject the parameter. Junction 21 keeps only
        ' transJctOutAllPStaticIn and transJctOutAllPStagIn. The empty cases and any unlisted
        ' number leave the result True.
        If Not (ComponentData.JctTransGraphOutputParams(JctTransParam).JctType > 0) Then
            Select Case Jct
                Case 25
                    IsJctTransWHParamOKForJunction = False
                Case 1
                    IsJctTransWHParamOKForJunction = False
                Case 11
                    IsJctTransWHParamOKForJunction = False
                Case 3
                    IsJctTransWHParamOKForJunction = False
                Case 22
                    IsJctTransWHParamOKForJunction = False
                Case 23
                    IsJctTransWHParamOKForJunction = False
                Case 4
                    IsJctTransWHParamOKForJunction = False
                Case 21
                    Select Case JctTransParam
                        Case transJctOutEnum.transJctOutAllPStaticIn, transJctOutEnum.transJctOutAllPStagIn
                            IsJctTransWHParamOKForJunction = True
                        Case Else
                            IsJctTransWHParamOKForJunction = False
                    End Select
                Case 16
                    IsJctTransWHParamOKForJunction = False
                Case 24
                    IsJctTransWHParamOKForJunction = False
                Case 2
                    IsJctTransWHParamOKForJunction = False
                Case 7
                    IsJctTransWHParamOKForJunction = False
                Case 27
                    IsJctTransWHParamOKForJunction = False
                Case 28
                    IsJctTransWHParamOKForJunction = False
                Case 5
                Case 6
                Case 8
                Case 9
                Case 10
                Case 17
                Case 18
                Case 19
                Case 20
                Case 26
            End Select
        End If
    End Function

    ''' <summary>
    ''' Zero, negative and every unlisted type fall to the Case Else result of 10. For example, type
    ''' 17 gives 4 and type 3 gives 10.
    ''' </summary>
    Private Function JctTypeToGraphOptions(JType As Integer) As Integer
        'Take a JctType and return the associated GraphOptions representative of the junction type enum
        Select Case JType
            Case 10
                Return 3
            Case 9
                Return 5
            Case 15
                Return 6
            Case 17
                Return 4
            Case 21
                Return 7
            Case 2
                Return 8
            Case 8
                Return 9
            Case Else
                Return 10
        End Select
    End Function

    ''' <summary>
    ''' Index counts values in the SortedList's key order, so the result is the position among the
    ''' sorted values, not the ID. For duplicate IDs the first in key order wins. An empty list or
    ''' an absent ID gives -1.
    ''' </summary>
    Private Function JctIDToIndex(SortedParams As SortedList(Of String, OutputParameter), ID As Integer) As Integer
        'Take a ComponentData.(component)OutputParams SortedList and convert the ID to a 0 based index.  Returns a -1 on fail
        Dim Index As Integer = 0
        For Each param As OutputParameter In SortedParams.Values
            If param.ID = ID Then
                Return Index
            End If
            Index += 1
        Next param
        Return -1
    End Function

    ''' <summary>
    ''' The two FORMMDI items return 1 without a visibility check. Other items get -1 or 0 from the
    ''' AFTBarItem overload. The CType cast throws InvalidCastException for any other item type.
    ''' </summary>
    Private Function CheckToolEnable(ByRef PrimaryWindowIndex As Integer, ByRef ToolIndex As BarItemLink) As Integer
        'This function takes the ToolIndex ID of a particular form and determines if the barItem is Enabled.
        If ToolIndex.Item Is FORMMDI.TGL_SimpleLayersView Then Return 1
        If ToolIndex.Item Is FORMMDI.txt_LayersON Then Return 1
        ' Any other item must be an AFTBarItem.
        Return CheckToolEnable(PrimaryWindowIndex, CType(ToolIndex.Item, AFTBarItem))
    End Function

    ''' <summary>
    ''' An item is enabled in the windows it shows in (CheckToolVisible, from the per-window
    ''' toolbars that stand for the missing toolbar table). Returns -1 to enable, 0 to disable.
    ''' </summary>
    Private Function CheckToolEnable(ByRef PrimaryWindowIndex As Integer, ByRef ToolIndex As AFTBarItem) As Integer
        ' Any nonzero CheckToolVisible result, whether positive or negative, gives -1. Only zero
        ' gives 0.
        Return If(CheckToolVisible(PrimaryWindowIndex, ToolIndex) <> 0, -1, 0)
    End Function

End Module
