' Snaps each listed pipe to the nearest discrete size of its named pipe size range, then shows the
' user what changed. For each pipe key, the original material, size and material type are saved
' before PipeObj is overwritten. The material comes from the range, and the size and type come
' from the discrete size whose true diameter is closest to the pipe's IDFeet. A modal dialog then
' lists old and new values side by side.
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Threading.Thread
Imports System.Math
Imports System.Data.SqlClient

Partial Module Optimization_Mod



    Private Sub SetPipeMSTsToClosestEquivalentCandSetMST(ByVal PipesToFix As SortedList(Of Integer, Integer))

        ' The snapshot must be taken before PipeObj is changed, because the report compares it
        ' with the new values.
        Dim OrigMaterialAndSize As New SortedList(Of Integer, Tuple(Of String, String, String))
        Dim pp As Integer
        Dim p As KeyValuePair(Of Integer, Integer)

        For Each p In PipesToFix
            OrigMaterialAndSize.Add(p.Key, Tuple.Create(PipeObj(p.Key).Material, PipeObj(p.Key).Size, PipeObj(p.Key).MaterialType))

            pp = GetPipeSizeRangeNumber(PipeObj(p.Key).PipeSizeRangeName)
            ' Zero means no range was found, so the pipe stays unchanged but is still reported
            ' with identical old and new values.
            If pp > 0 Then
                PipeObj(p.Key).Material = PipeSizeRange(pp).Material
                Dim DiaDiff As Double
                Dim MinDiaDiff As Double = Double.MaxValue
                Dim IndexOfMin As Integer = -1
                ' This takes the smallest absolute difference, and the strict comparison keeps the
                ' earliest size on ties. For example, IDFeet 0.5 against diameters 0.4, 0.55 and
                ' 0.7 gives differences 0.1, 0.05 and 0.2, so d=2 is chosen.
                For d As Integer = 1 To PipeSizeRange(pp).NumDiscreteSizes

                    DiaDiff = PipeObj(p.Key).IDFeet - PipeSizeRange(pp).DiscreteSizeList(d).TrueDiameter
                    If Abs(DiaDiff) < MinDiaDiff Then
                        MinDiaDiff = Abs(DiaDiff)
                        IndexOfMin = d
                    End If

                Next
                ' With no discrete sizes, IndexOfMin stays -1, so the material has changed but the
                ' size and type are kept.
                If IndexOfMin > 0 Then
                    PipeObj(p.Key).Size = PipeSizeRange(pp).DiscreteSizeList(IndexOfMin).MSize
                    PipeObj(p.Key).MaterialType = PipeSizeRange(pp).DiscreteSizeList(IndexOfMin).MType
                End If
            End If
        Next

        Dim Frm As New General_Info_Form
        With Frm

            .HelpTopic = HelpSource.HelpEnum.Common_Size_Group

            For Each m In OrigMaterialAndSize

                .LST_Info.RENVEVIAListAdd(PipeObj(m.Key).NumberAndName + ":")
                .LST_Info.RENVEVIAListAdd("    Old Material - " + m.Value.Item1 + ", " + m.Value.Item2 + ", " + m.Value.Item3 + ".")
                .LST_Info.RENVEVIAListAdd("    New Material - " + PipeObj(m.Key).Material + ", " + PipeObj(m.Key).Size + ", " + PipeObj(m.Key).MaterialType + ".")
                .LST_Info.RENVEVIAListAdd("")

            Next

            .LST_Info.RENVEVIAListAdd("")
            .LST_Info.RENVEVIAListAdd("Sizing will now continue.")

            .Text = "Pipe Material Changes"
            .LBL_Header.Text = "The following changes were made to pipe materials:"
            ' ShowDialog blocks until the user closes the form.
            .ShowData(0, 0, True)
            .ShowDialog()
        End With


    End Sub

End Module
