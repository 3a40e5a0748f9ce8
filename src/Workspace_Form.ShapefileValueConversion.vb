' Converts raw shapefile attribute values into typed model fields and records each failed
' conversion as a readable message in the growing DataConversionErrorString array. It also maps
' flow-unit codes to an imperial or metric unit system. Option Compare Text makes every string
' comparison here case-insensitive, both the type-name Select Case and the unit checks.
Option Compare Text
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.KeyboardHandler
Imports DevExpress.XtraPrinting
Imports Microsoft.VisualBasic.FileIO
Imports Northwoods.Go
Imports System.Windows.Forms.DataVisualization.Charting
Imports ZedGraph
Imports ZedGraph.Web
Imports EpanetDll
Imports System.ServiceModel
Imports Northwoods.Go.Draw
Imports DevExpress.XtraVerticalGrid
Imports System.Text.Json
Imports System.Data.SqlClient
Imports DevExpress.XtraNavBar



Partial Class Workspace_Form
    Inherits System.Windows.Forms.Form

    Private Sub ConvertDataFromShapefile(DataVariableName As String, ByRef DataVariable As Object, DataToConvert As Object, DataTypeOfVariable As String, ShapeIndex As Integer, ShapeType As ComponentData.objtypesEnum, Optional JunctionType As GlobalDeclarations.JunctionTypeEnum = 0)
        Try
            ' The type name is matched without regard to case, so "double" also works; an
            ' unrecognised name leaves DataVariable unchanged.
            Select Case DataTypeOfVariable
                Case "String"
                    DataVariable = CStr(DataToConvert)
                Case "Integer"
                    DataVariable = CInt(DataToConvert)
                Case "Single"
                    ' The text is passed through CommonNumbers.CDecimalRead before being narrowed
                    ' to Single; a failure anywhere in this chain jumps to the Catch block.
                    DataVariable = CSng(CommonNumbers.CDecimalRead(CStr(DataToConvert)))
                Case "Double"
                    DataVariable = CDbl(CommonNumbers.CDecimalRead(CStr(DataToConvert)))
            End Select
        Catch e As Exception
            'error converting data
            If DataConversionErrorString Is Nothing Then
                ' The first failure creates two slots (0 and 1); the message goes into index 1,
                ' the last slot, so index 0 stays Nothing.
                ReDim DataConversionErrorString(0 To 1)
            Else
                ' This grows the array by exactly one element; for example, Length 2 becomes 0 To
                ' 2, and the new message lands at index 2.
                ReDim Preserve DataConversionErrorString(0 To DataConversionErrorString.Length)
            End If
            ' Only pipes and the four listed junction types write a message; other shapes still
            ' grow the array but leave the new slot as Nothing.
            Select Case ShapeType
                Case ComponentData.objtypesEnum.objtypePipe
                    ' Example message: Diameter error on pipe 3. Could not convert "abc" to a
                    ' Double.
                    DataConversionErrorString(DataConversionErrorString.Length - 1) = DataVariableName & " error on pipe " & ShapeIndex & ". Could not convert """ & DataToConvert & """ to a " & DataTypeOfVariable & "."
                Case ComponentData.objtypesEnum.objtypeJct
                    Select Case JunctionType
                        Case GlobalDeclarations.JunctionTypeEnum.BRANCH
                            DataConversionErrorString(DataConversionErrorString.Length - 1) = DataVariableName & " error on branch " & ShapeIndex & ". Could not convert """ & DataToConvert & """ to a " & DataTypeOfVariable & "."
                        Case GlobalDeclarations.JunctionTypeEnum.PUMP
                            DataConversionErrorString(DataConversionErrorString.Length - 1) = DataVariableName & " error on pump " & ShapeIndex & ". Could not convert """ & DataToConvert & """ to a " & DataTypeOfVariable & "."
                        Case GlobalDeclarations.JunctionTypeEnum.TANK
                            DataConversionErrorString(DataConversionErrorString.Length - 1) = DataVariableName & " error on reservoir " & ShapeIndex & ". Could not convert """ & DataToConvert & """ to a " & DataTypeOfVariable & "."
                        Case GlobalDeclarations.JunctionTypeEnum.VALVE
                            DataConversionErrorString(DataConversionErrorString.Length - 1) = DataVariableName & " error on valve " & ShapeIndex & ". Could not convert """ & DataToConvert & """ to a " & DataTypeOfVariable & "."
                    End Select
            End Select
            ' After a failure the caller receives Nothing rather than a partly converted value.
            DataVariable = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Because comparison is case-insensitive, "gpm" also returns Imperial; any other code,
    ''' including an empty string, falls through to Metric.
    ''' </summary>
    Public Function EPA_GetUnitType(units As String) As EPA_UnitType
        If units = "CFS" Or
              units = "GPM" Or
              units = "MGD" Or units = "IMGD" Or
              units = "AFD" Then Return EPA_UnitType.Imperial 'US
        Return EPA_UnitType.Metric 'metric
    End Function
End Class
