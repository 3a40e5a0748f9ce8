' Resolves a row of junction, pump-summary or tank-summary output into either an object index for
' the caller or a value read from a transient output file at one time step. An Index of -1 means
' the row comes from the multi-scenario output lists. Any other Index means OutputRow or the row
' array entry is used directly. When transient data is wanted, a scenario file from
' MSOutputTransFile is read, or TransOutFile, or the GetSpecialOutputFlags(3, False) value, and
' the returned index is then zeroed so the caller uses TransValue. GetPipeInLeg reads a pipe's leg
' and falls back to 0 on error.
Option Strict Off
Option Explicit On

Imports C1.C1Excel
Imports System.Reflection
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports C1.Win.C1FlexGrid
Imports C1.Win
Imports System.IO
Imports DevExpress.XtraDiagram
Imports SD = System.Drawing
Imports SDDesign = System.Drawing.Design
Imports System.ComponentModel.Design
Imports System.Math
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.TextEdit
Imports DevExpress.XtraReports.UI
Imports FastColoredTextBoxNS
Imports DevExpress.XtraReports.Design
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.Utils.DirectXPaint.Svg
Imports Newtonsoft.Json.Linq
Imports System.Web
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.Diagram.Core.Commands
Imports DevExpress.XtraLayout.Filtering
Imports DevExpress.Diagram.Core.Layout
Imports DevExpress.XtraDiagram.Runtime
Imports DevExpress.XtraDiagram.Commands
Imports DevExpress.XtraSpreadsheet.DocumentFormats.Xlsx.Binary.Implementation
Imports DevExpress.XtraSpreadsheet.DocumentModel.Internal
Imports DevExpress.Data.Mask

Partial Module SolveMod

#Region "Calculation  Drawing"

#End Region

#Region "Calculation  Drawing"

  ''' <summary>
  ''' JctIndex and TransValue are outputs: a positive or -1 JctIndex goes back to the caller, and a
  ''' JctIndex of 0 means TransValue holds the result.
  ''' </summary>
  Private Sub GetJctIndexOrValueFromOutFile(ByRef Index As Integer, ByRef OutputRow As Integer, ByRef OutType As Integer, ByRef TimeStep As Integer, ByRef GetDataFromTransientFile As Boolean, ByRef JctIndex As Integer, ByRef TransValue As Double)
    ' Stays 0 when Index is neither -1 nor non-negative, so such calls read from TransOutFile.
    Dim TransFileIndex As Integer
    ' get index from old variable data
    If Index = -1 Then
      ' The row's stored junction index, and the transient file that belongs to the row's own
      ' scenario.
      JctIndex = MSJctOutput(OutputRow)
      ' With Index = -1 this file is read without checking FileIsOpen, unlike the direct-row path
      ' below.
      TransFileIndex = MSOutputTransFileIndex(MSJctOutput.MSOutScenIndex(OutputRow))
      '       much faster to not get data from the transient file each time
      If TransFileIndex > 0 And GetDataFromTransientFile And OutputData.MultiScenDisplay = 0 Then JctIndex = GetTransFileIndexFromTag(TransFileIndex, TransObjTypeEnum.TransObjTypeJct, JctObj(JctIndex).Number, JctIndex)
    Else
      ' For direct rows the row number is itself the junction index.
      JctIndex = OutputRow
    End If
    ' get data from output file
    If JctIndex > 0 Then
      ' A non-positive junction index skips this block and yields the special flag value below.
      If GetDataFromTransientFile Then
        If Index >= 0 Then
          ' For example, if the current scenario's file 2 is closed, TransFileIndex becomes 0 and
          ' TransOutFile is tried. If that is closed too, it becomes -1 and the special flag value
          ' is returned.
          TransFileIndex = GetCurrentScenarioTransOutFileIndex()
          If TransFileIndex > 0 Then
            If MSOutputTransFile(TransFileIndex).FileIsOpen Then
              ' The junction is found in the file by its Number, so the file's own ordering is
              ' used, with the model index passed as the fallback.
              JctIndex = GetTransFileIndexFromTag(TransFileIndex, TransObjTypeEnum.TransObjTypeJct, JctObj(JctIndex).Number, JctIndex)
            Else
              TransFileIndex = 0
            End If
          End If
          If TransFileIndex = 0 Then
            If TransOutFile.FileIsOpen Then
              JctIndex = GetTransFileIndexFromTag(0, TransObjTypeEnum.TransObjTypeJct, JctObj(JctIndex).Number, JctIndex)
            Else
              ' -1 marks that no transient file is available.
              TransFileIndex = -1
            End If
          End If
        End If
        If TransFileIndex = 0 Then
          TransValue = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypeJct, JctIndex, OutType, 0, TimeStep, "None", True, 0)
        ElseIf TransFileIndex > 0 Then
          TransValue = MSOutputTransFile(TransFileIndex).GetSingleValue(TransObjTypeEnum.TransObjTypeJct, JctIndex, OutType, 0, TimeStep, "None", True, 0)
        Else
          TransValue = GetSpecialOutputFlags(3, False)
        End If
        ' Zeroed so the caller takes TransValue instead of reading stored results by index.
        JctIndex = 0
      Else
        ' Without transient data the value is left at 0 and only the index is returned.
        TransValue = 0.0#
        'Text output
        If Index = -1 Then
          ' Maps the row to the junction's index in the current scenario.
          JctIndex = MSJctOutput.CurrentScenarioObjIndex(OutputRow)
          If JctOutputParams(OutType).TextOnlyOutput Then
            ' A text-only output type from another scenario has no data here, so -1 marks the row
            ' as unavailable.
            If MSJctOutput.ScenIndex(OutputRow) <> ScenarioMgr.CurrentNumber Then JctIndex = -1
          End If
        End If
      End If
    Else
      ' A missing junction yields the special flag value rather than 0.
      TransValue = GetSpecialOutputFlags(3, False)
      JctIndex = 0
    End If
  End Sub

  ''' <summary>
  ''' Follows the same path as the junction routine but reads pump-type records, keyed by the
  ''' junction in the row.
  ''' </summary>
  Private Sub GetPumpSumJctIndexOrValueFromOutFile(ByRef Index As Integer, ByRef OutputRow As Integer, ByRef RowPumpIndex() As Integer, ByRef OutType As Integer, ByRef TimeStep As Integer, ByRef GetDataFromTransientFile As Boolean, ByRef JctIndex As Integer, ByRef TransValue As Double)
    Dim TransFileIndex As Integer, PumpIndex As Integer
    ' get index from old variable data
    If Index = -1 Then
      JctIndex = MSPumpSumOutput(OutputRow)
      ' With Index = -1 and transient data, this stored pump index is passed straight to
      ' GetSingleValue without a tag lookup.
      PumpIndex = MSPumpSumOutput.ObjTypeIndex(OutputRow) ' get the pump index from row to use with store index if text output is on
      TransFileIndex = MSOutputTransFileIndex(MSPumpSumOutput.MSOutScenIndex(OutputRow))
    Else
      JctIndex = RowPumpIndex(OutputRow)
    End If
    ' get data from output file
    If JctIndex > 0 Then
      If GetDataFromTransientFile Then
        If Index >= 0 Then
          TransFileIndex = GetCurrentScenarioTransOutFileIndex()
          If TransFileIndex > 0 Then
            If MSOutputTransFile(TransFileIndex).FileIsOpen Then
              ' The pump is found by the junction's Number, with 0 as the fallback when no match
              ' is found.
              PumpIndex = GetTransFileIndexFromTag(TransFileIndex, TransObjTypeEnum.TransObjTypePump, JctObj(JctIndex).Number, 0)
            Else
              TransFileIndex = 0
            End If
          End If
          If TransFileIndex = 0 Then
            If TransOutFile.FileIsOpen Then
              PumpIndex = GetTransFileIndexFromTag(0, TransObjTypeEnum.TransObjTypePump, JctObj(JctIndex).Number, 0)
            Else
              TransFileIndex = -1
            End If
          End If
        End If
        If TransFileIndex = 0 Then
          TransValue = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePump, PumpIndex, OutType, 0, TimeStep, "None", True, 0)
        ElseIf TransFileIndex > 0 Then
          TransValue = MSOutputTransFile(TransFileIndex).GetSingleValue(TransObjTypeEnum.TransObjTypePump, PumpIndex, OutType, 0, TimeStep, "None", True, 0)
        Else
          TransValue = GetSpecialOutputFlags(3, False)
        End If
        ' Zeroed so the caller uses TransValue.
        JctIndex = 0
      Else
        TransValue = 0.0#
        'Text output
        If Index = -1 Then
          ' Text output works on the junction index for the current scenario, not the pump index.
          JctIndex = MSPumpSumOutput.CurrentScenarioObjIndex(OutputRow)
          If PumpSumOutputParams(OutType).TextOnlyOutput Then
            If MSPumpSumOutput.ScenIndex(OutputRow) <> ScenarioMgr.CurrentNumber Then JctIndex = -1
          End If
        End If
      End If
    Else
      TransValue = GetSpecialOutputFlags(3, False)
      JctIndex = 0
    End If
  End Sub

  ''' <summary>
  ''' Follows the same path as the pump routine, with tank-type records in the transient files and
  ''' TankSumOutputParams for the text-only check.
  ''' </summary>
  Private Sub GetTankSumJctIndexOrValueFromOutFile(ByRef Index As Integer, ByRef OutputRow As Integer, ByRef RowTankIndex() As Integer, ByRef OutType As Integer, ByRef TimeStep As Integer, ByRef GetDataFromTransientFile As Boolean, ByRef JctIndex As Integer, ByRef TransValue As Double)
    Dim TransFileIndex As Integer, TankIndex As Integer
    ' get index from old variable data
    If Index = -1 Then
      JctIndex = MSTankSumOutput(OutputRow)
      ' With Index = -1 and transient data, this stored tank index is passed straight to
      ' GetSingleValue without a tag lookup.
      TankIndex = MSTankSumOutput.ObjTypeIndex(OutputRow) ' get the tank index from row to use with store index if text output is on
      TransFileIndex = MSOutputTransFileIndex(MSTankSumOutput.MSOutScenIndex(OutputRow))
    Else
      JctIndex = RowTankIndex(OutputRow)
    End If
    ' get data from output file
    If JctIndex > 0 Then
      If GetDataFromTransientFile Then
        If Index >= 0 Then
          TransFileIndex = GetCurrentScenarioTransOutFileIndex()
          If TransFileIndex > 0 Then
            If MSOutputTransFile(TransFileIndex).FileIsOpen Then
              ' The tank is found by its junction's Number, with 0 as the fallback.
              TankIndex = GetTransFileIndexFromTag(TransFileIndex, TransObjTypeEnum.TransObjTypeTank, JctObj(JctIndex).Number, 0)
            Else
              TransFileIndex = 0
            End If
          End If
          If TransFileIndex = 0 Then
            If TransOutFile.FileIsOpen Then
              TankIndex = GetTransFileIndexFromTag(0, TransObjTypeEnum.TransObjTypeTank, JctObj(JctIndex).Number, 0)
            Else
              TransFileIndex = -1
            End If
          End If
        End If
        If TransFileIndex = 0 Then
          TransValue = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypeTank, TankIndex, OutType, 0, TimeStep, "None", True, 0)
        ElseIf TransFileIndex > 0 Then
          TransValue = MSOutputTransFile(TransFileIndex).GetSingleValue(TransObjTypeEnum.TransObjTypeTank, TankIndex, OutType, 0, TimeStep, "None", True, 0)
        Else
          TransValue = GetSpecialOutputFlags(3, False)
        End If
        ' Zeroed so the caller uses TransValue.
        JctIndex = 0
      Else
        TransValue = 0.0#
        'Text output
        If Index = -1 Then
          JctIndex = MSTankSumOutput.CurrentScenarioObjIndex(OutputRow)
          If TankSumOutputParams(OutType).TextOnlyOutput Then
            If MSTankSumOutput.ScenIndex(OutputRow) <> ScenarioMgr.CurrentNumber Then JctIndex = -1
          End If
        End If
      End If
    Else
      TransValue = GetSpecialOutputFlags(3, False)
      JctIndex = 0
    End If
  End Sub

  Friend Function GetJctRestrictedArea(ByRef jct As Integer) As Double

  End Function

#End Region

#Region "Calculation  Drawing"

  ''' <summary>
  ''' Returns the leg number stored on the pipe, or 0 when reading it raises an error while
  ''' ErrorTrap is set.
  ''' </summary>
  Friend Function GetPipeInLeg(ByVal PipeIndex As Integer) As Integer

    ' When ErrorTrap is off, errors such as an out-of-range PipeIndex go up to the caller instead.
    If ErrorTrap Then On Error Resume Next

    ' Clears any earlier error so the check below reflects only this read.
    Err.Clear()

    GetPipeInLeg = PipeObj(PipeIndex).PipeInWhichLeg
    If Err.Number <> 0 Then GetPipeInLeg = 0
  End Function

#End Region

End Module
