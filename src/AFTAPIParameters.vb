' Keeps a parameter info table, filled once by APIGenerateInfos, and checks whether an id names a
' member of a parameter's enum.
Imports System.Reflection
Imports DevExpress.XtraSpreadsheet.Services.Implementation

Public Module AFTAPIParameters

    Public Const DYNAMIC_UNITS As Integer = -2
    Friend Property APIParamObjInfos As Dictionary(Of APIParamObj, APIParamObjInfo) = APIGenerateInfos()

    Friend Function CheckParameterInRange(paramObjInfo As APIParamObjInfo, targetId As Integer) As Boolean
        ' IsDefined matches only named values, so an unnamed integer or combined flags returns
        ' False.
        Return [Enum].IsDefined(paramObjInfo.APIParamListEnum, targetId)
    End Function

End Module
