' Writes the output-display preferences held in the shared OutputData structure to a
' caller-supplied StreamWriter as text lines of the form "Key= value", one section after another
' in a fixed sequence. For each report table it writes an order line of parameter IDs and then a
' units line. Both lines walk the same 1-based display-order array up to that table's own used
' count, so their items pair up by position. Scalar flags, formatting settings and colors follow,
' and a blank line ends the block. The routine only appends lines; it neither flushes nor closes
' the writer, which stays with the caller.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Module Dialog_Mod

    ''' <summary>
    ''' The writer must already be open and positioned where this block belongs. The key text before
    ''' each "=" and the single space after it are written exactly as shown, so changing either one
    ''' changes the saved format.
    ''' </summary>
    Friend Sub SaveOutputPref(ByVal StreamWriter As StreamWriter)

        Dim Temp As String
        Dim I As Integer

        ' When EXE_Mode is set, an error in any later statement is skipped and execution moves on
        ' to the next one. A failing element or write then leaves a line partial or missing
        ' instead of raising. Otherwise errors propagate to the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Commas go only between items. With NumPipeParamsUsed = 3 and IDs that ToSTR turns into
        ' 4, 1 and 7, the line is "Pipe Data Order= 4,1,7". With a count of zero the loop body
        ' never runs and only the key prefix is written.
        Temp = "Pipe Data Order= "
        ' Display-order arrays are read from index 1 up to the used count, so element 0 and any
        ' slots past the count are never written.
        For I = 1 To OutputData.NumPipeParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & ToSTR(OutputData.DisplayOrderPipe(I).ParamID)
        Next I
        ' Appending an empty string leaves Temp unchanged, so the line is written exactly as the
        ' loop built it.
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        ' This walks the same array and count as the order line above, so the Nth unit belongs to
        ' the Nth parameter ID. Units are appended as stored, without ToSTR, so a unit text that
        ' itself contains a comma could not be told apart from two items.
        Temp = "Pipe Data Units= "
        For I = 1 To OutputData.NumPipeParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & OutputData.DisplayOrderPipe(I).OutputDisplayUnits
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)


        '===========================================================
        '---------------------JUNCTION PREF-------------------------
        '===========================================================
        Temp = "Junction Data Order= "
        ' Junction data repeats the order-then-units pair, bounded by its own count
        ' NumJctParamsUsed rather than the pipe count.
        For I = 1 To OutputData.NumJctParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & ToSTR(OutputData.DisplayOrderJct(I).ParamID)
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Junction Data Units= "
        For I = 1 To OutputData.NumJctParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & OutputData.DisplayOrderJct(I).OutputDisplayUnits
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        ' Each summary table from here on writes its own order and units pair, and each pair is
        ' bounded by that table's separate used count.
        Temp = "Pump Summary Order= "
        For I = 1 To OutputData.NumPumpSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & ToSTR(OutputData.DisplayOrderPumpSum(I).ParamID)
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Pump Summary Units= "
        For I = 1 To OutputData.NumPumpSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & OutputData.DisplayOrderPumpSum(I).OutputDisplayUnits
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Valve Summary Order= "
        For I = 1 To OutputData.NumValveSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & ToSTR(OutputData.DisplayOrderValveSum(I).ParamID)
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Valve Summary Units= "
        For I = 1 To OutputData.NumValveSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & OutputData.DisplayOrderValveSum(I).OutputDisplayUnits
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Hex Summary Order= "
        For I = 1 To OutputData.NumHexSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & ToSTR(OutputData.DisplayOrderHexSum(I).ParamID)
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Hex Summary Units= "
        For I = 1 To OutputData.NumHexSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & OutputData.DisplayOrderHexSum(I).OutputDisplayUnits
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Tank Summary Order= "
        For I = 1 To OutputData.NumTankSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & ToSTR(OutputData.DisplayOrderTankSum(I).ParamID)
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Tank Summary Units= "
        For I = 1 To OutputData.NumTankSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & OutputData.DisplayOrderTankSum(I).OutputDisplayUnits
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        ' Transient tables use counts separate from the summary tables (NumPumpTransSumParamsUsed
        ' versus NumPumpSumParamsUsed). A pump's transient and summary lines can therefore hold
        ' different numbers of items.
        Temp = "Pump Transient Order= "
        For I = 1 To OutputData.NumPumpTransSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & ToSTR(OutputData.DisplayOrderPumpTrans(I).ParamID)
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Pump Transient Units= "
        For I = 1 To OutputData.NumPumpTransSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & OutputData.DisplayOrderPumpTrans(I).OutputDisplayUnits
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Valve Transient Order= "
        For I = 1 To OutputData.NumValveTransSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & ToSTR(OutputData.DisplayOrderValveTrans(I).ParamID)
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Valve Transient Units= "
        For I = 1 To OutputData.NumValveTransSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & OutputData.DisplayOrderValveTrans(I).OutputDisplayUnits
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Hex Transient Order= "
        For I = 1 To OutputData.NumHexTransSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & ToSTR(OutputData.DisplayOrderHexTrans(I).ParamID)
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Hex Transient Units= "
        For I = 1 To OutputData.NumHexTransSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & OutputData.DisplayOrderHexTrans(I).OutputDisplayUnits
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Tank Transient Order= "
        For I = 1 To OutputData.NumTankTransSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & ToSTR(OutputData.DisplayOrderTankTrans(I).ParamID)
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Tank Transient Units= "
        For I = 1 To OutputData.NumTankTransSumParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & OutputData.DisplayOrderTankTrans(I).OutputDisplayUnits
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        ' The pipe sizing pair reads DisplayOrderPipeOpt with NumPipeOptParamsUsed, independent of
        ' the plain pipe table written first.
        Temp = "Pipe Sizing Order= "
        For I = 1 To OutputData.NumPipeOptParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & ToSTR(OutputData.DisplayOrderPipeOpt(I).ParamID)
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Pipe Sizing Units= "
        For I = 1 To OutputData.NumPipeOptParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & OutputData.DisplayOrderPipeOpt(I).OutputDisplayUnits
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        ' The cost report pair comes before the cost-related flags written just below it.
        Temp = "Cost Report Order= "
        For I = 1 To OutputData.NumCostReportParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & ToSTR(OutputData.DisplayOrderCostReport(I).ParamID)
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Cost Report Units= "
        For I = 1 To OutputData.NumCostReportParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & OutputData.DisplayOrderCostReport(I).OutputDisplayUnits
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        ' These values are joined with & under Option Strict Off, so each one uses the language's
        ' default string conversion rather than ToSTR or CBooleanWrite. Their text form can differ
        ' from the lines that go through those helpers.
        With OutputData
            StreamWriter.WriteLine("Show Optimized Only= " & .ShowOptOnly)
            StreamWriter.WriteLine("Highlight Sized= " & .HighlightOpt)
            StreamWriter.WriteLine("Dont Show Zero Cost= " & .DontShowZeroCost)
            StreamWriter.WriteLine("Group Pipe Costs= " & .GroupPipeCosts)
            StreamWriter.WriteLine("Show Subtotals Only= " & .ShowSubTotalsOnly)
            StreamWriter.WriteLine("Unit Style= " & .UnitStyle)
            StreamWriter.WriteLine("SubtotalNumDecimal= " & .SubtotalNumDecimal)
            StreamWriter.WriteLine("ItemsNumDecimal= " & .ItemsNumDecimal)
        End With

        ' The pipe HT pair is written after the cost-report flags, not next to the other pipe
        ' tables, so its place in the output is fixed by this sequence.
        Temp = "Pipe HT Data Order= "
        For I = 1 To OutputData.NumPipeHTParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & ToSTR(OutputData.DisplayOrderPipeHT(I).ParamID)
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)

        Temp = "Pipe HT Data Units= "
        For I = 1 To OutputData.NumPipeHTParamsUsed
            If I > 1 Then
                Temp = Temp & ","
            End If
            Temp = Temp & OutputData.DisplayOrderPipeHT(I).OutputDisplayUnits
        Next I
        Temp = Temp & ""
        StreamWriter.WriteLine(Temp)


        With OutputData
            ' This line is positional and has fifteen comma-separated fields. Seven empty fields
            ' come first, BalanceDetail is field 8, and the five flags through DetailedOptControls
            ' fill fields 9 to 13. The start reads "General Section Options= ,,,,,,," followed by
            ' the BalanceDetail text. The empty fields keep each flag at its fixed position.
            Temp = "General Section Options= "
            Temp = Temp & ","
            Temp = Temp & ","
            Temp = Temp & ","
            Temp = Temp & ","
            Temp = Temp & ","
            Temp = Temp & ","
            Temp = Temp & ","
            Temp = Temp & ToSTR(.BalanceDetail) & ","
            Temp = Temp & ToSTR(.ShowControlValves) & ","
            Temp = Temp & ToSTR(.ShowReliefValves) & ","
            Temp = Temp & ToSTR(.ShowCheckValves) & ","
            Temp = Temp & ToSTR(.ShowRegularValves) & ","
            Temp = Temp & ToSTR(.DetailedOptControls) & ","
            ' This lone comma leaves field 14 empty, so ShowThreeWayValves lands in field 15 with
            ' no trailing comma.
            Temp = Temp & ","
            Temp = Temp & ToSTR(.ShowThreeWayValves)
            StreamWriter.WriteLine(Temp)
            ' The formatting and output-target settings are written one per line using default
            ' string conversion.
            StreamWriter.WriteLine("Wrap Headers= " & .WrapHeaders)
            StreamWriter.WriteLine("Digits= " & .Digits)
            StreamWriter.WriteLine("Use Exponential= " & .Exponential)
            StreamWriter.WriteLine("Column Alignment= " & .DecAlign)
            StreamWriter.WriteLine("Magnitude Limit= " & .Limit)
            StreamWriter.WriteLine("Output To Printer= " & .OutputToPrinter)
            StreamWriter.WriteLine("Output To File= " & .OutputToFile)
            StreamWriter.WriteLine("Auto Transfer Results= " & .AutoTransfer)
            StreamWriter.WriteLine("Transfer Valve State= " & .XferValveState)
            StreamWriter.WriteLine("Save Model After Transfer= " & .SaveModel)
            ' Title is written raw. A title containing a line break would spill onto the lines
            ' after it.
            StreamWriter.WriteLine("Analysis Title= " & .Title)
            StreamWriter.WriteLine("TimeFormat= " & .TimeFormat)
            ' This flag goes through CBooleanWrite instead of default conversion, so its text
            ' takes that helper's form, unlike the flags written above.
            StreamWriter.WriteLine("DAReverseColors= " & CBooleanWrite(.DesignAlertReverseColors))
            ' Colors are written as OLE color integers from ColorTranslator.ToOle, which puts red
            ' in the low byte. For example, pure red (255, 0, 0) becomes 255 and pure blue becomes
            ' 16711680. Known system colors are written as their OLE system-color codes instead of
            ' RGB values.
            StreamWriter.WriteLine("DABackColor= " & ToSTR(ColorTranslator.ToOle(.DesignAlertBackColor)))
            StreamWriter.WriteLine("DAForeColor= " & ToSTR(ColorTranslator.ToOle(.DesignAlertForeColor)))
            StreamWriter.WriteLine("GridHeaderColor= " & ToSTR(ColorTranslator.ToOle(.HeaderColor)))
            StreamWriter.WriteLine("GridFixedColumnColor= " & ToSTR(ColorTranslator.ToOle(.FixedColColor)))
            StreamWriter.WriteLine("ShowGridsBW= " & CBooleanWrite(.ShowGridsBW))
            ' ShowResultsDiagCol goes through ToSTR, like the parameter IDs, rather than through
            ' CBooleanWrite.
            StreamWriter.WriteLine("ShowResultsDiagCol= " & ToSTR(.ShowResultsDiagCol))
            StreamWriter.WriteLine("Show Jct Connectors= " & .ShowJctConnectors)
            ' The blank line marks the end of the preference block in the stream.
            StreamWriter.WriteLine()
        End With

    End Sub

End Module
