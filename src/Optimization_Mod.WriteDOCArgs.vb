' Dumps the optimization module's shared state as one label-value line per item, for debugging:
' design variable values and bounds, constraint values, several index and bound tables, work
' arrays, parameter arrays and a set of scalar counters. WriteDOCArgs reads module-level variables
' plus its IGOTO argument and assigns none of them, so it can be called at any point to take a
' snapshot. With ToFile set, the lines go to DotArgs.txt, which is overwritten on each call;
' otherwise they go to the debug output through Debug.Print. Both branches print the same items in
' the same order.
Option Strict Off
Option Explicit On

Imports EGIS.ShapeFileLib
Imports Arrow.AddInManager
Imports Arrow.CommonPipingModule
Imports Arrow.Nodes_Collection
Imports Arrow.Joints_Collection
Imports Arrow.AthwartShips_Collection
Imports Arrow.Profiles
Imports Arrow.Global_Station_Data
Imports Arrow.LocalDatabase
Imports Arrow.DatabaseUtility
Imports Arrow.FrameConnectivity
Imports Arrow.CommonOptimizationModule
Imports Arrow.UnitsOfMeasure
Imports Arrow.Points_Collection
Imports Arrow.RisersCollections
Imports Arrow.Global_Joint_Data
Imports Arrow.AmbientPressureUtilities
Imports Arrow.Output
Imports System.Math
Imports Arrow.RingStructuresCatalogue
Imports Arrow.FinelyRibbonedUtilities
Imports Arrow.CommonFiles
Imports vb = Microsoft.VisualBasic
Imports Arrow.Utilities
Imports Arrow.DeckUtilities
Imports Arrow.CommonStrings

#Const DEBUG = 1
Partial Module Optimization_Mod

    '********************************************************************************
    '*  WriteDOCArgs
    '*
    '*  get the DOCARG calling parameters into DotArgs file for debugging
    '*
    '********************************************************************************

    Friend Sub WriteDOCArgs(ByRef IGOTO As Integer, Optional ByRef ToFile As Boolean = False)
        ' fNum holds the file number from FreeFile; it is set and used only when ToFile is True,
        ' so the Debug.Print branch never touches it.
        Dim fNum As Integer
        Dim I As Integer
        If ToFile Then
            ' FreeFile returns a file number that is not currently open, so this cannot clash with
            ' other open files; the number is handed back by FileClose at the end of the routine.
            fNum = FreeFile()
            ' OpenMode.Output creates the file or truncates an existing one, so each call replaces
            ' the previous dump rather than appending to it.
            FileOpen(fNum, BuildFilePath("DotArgs.txt", 7, 0), OpenMode.Output)
        End If

        If ToFile Then
            ' Each line is a label ending in " = ," followed by the value, so the comma splits
            ' every line into a label column and a value column when the file is read as
            ' comma-separated text, e.g. "NRWK = ,40".
            PrintLine(fNum, "IGOTO = ," & IGOTO)
            PrintLine(fNum, "IPRINT = ," & IPRINT)
            ' Each array is preceded by a Bound line holding its UBound, so a reader can tell the
            ' full size even where entries are skipped; an array whose upper bound is 0 yields
            ' only that Bound line and no element lines.
            PrintLine(fNum, "DesignVariableValue Bound = ," & UBound(DesignVariableValue))
            For I = 1 To UBound(DesignVariableValue)
                PrintLine(fNum, "DesignVariableValue (" & ToSTR(I) & ") = ," & DesignVariableValue(I))
            Next
            ' ContinuousDesignVariableValue has no Bound line of its own and is walked up to the
            ' upper bound of DesignVariableValue, so it must have at least that many elements or
            ' the indexing raises an out-of-range error.
            For I = 1 To UBound(DesignVariableValue)
                PrintLine(fNum, "ContinuousDesignVariableValue (" & ToSTR(I) & ") = ," & ContinuousDesignVariableValue(I))
            Next
            PrintLine(fNum, "DesignVariableLowerBound Bound = ," & UBound(DesignVariableLowerBound))
            For I = 1 To UBound(DesignVariableLowerBound)
                PrintLine(fNum, "DesignVariableLowerBound (" & ToSTR(I) & ") = ," & DesignVariableLowerBound(I))
            Next
            PrintLine(fNum, "DesignVariableUpperBound Bound = ," & UBound(DesignVariableUpperBound))
            For I = 1 To UBound(DesignVariableUpperBound)
                PrintLine(fNum, "DesignVariableUpperBound (" & ToSTR(I) & ") = ," & DesignVariableUpperBound(I))
            Next
            PrintLine(fNum, "NumDesignVariables = ," & NumDesignVariables)
            PrintLine(fNum, "NumConstraints = ," & NumConstraints)
            PrintLine(fNum, "ContinuousObjective = ," & ContinuousObjective)
            PrintLine(fNum, "ContinuousConstraintValue Bound = ," & UBound(ContinuousConstraintValue))
            For I = 1 To UBound(ContinuousConstraintValue)
                PrintLine(fNum, "ContinuousConstraintValue (" & ToSTR(I) & ") = ," & ContinuousConstraintValue(I))
            Next
            ' IDISCR through XBST are printed in full, zero entries included, unlike the WK, IWK
            ' and ConstraintValue loops further down.
            PrintLine(fNum, "IDISCR Bound = ," & UBound(IDISCR))
            For I = 1 To UBound(IDISCR)
                PrintLine(fNum, "IDISCR (" & ToSTR(I) & ") = ," & IDISCR(I))
            Next
            PrintLine(fNum, "DISCRT Bound = ," & UBound(DISCRT))
            For I = 1 To UBound(DISCRT)
                PrintLine(fNum, "DISCRT (" & ToSTR(I) & ") = ," & DISCRT(I))
            Next
            PrintLine(fNum, "XBND Bound = ," & UBound(XBND))
            For I = 1 To UBound(XBND)
                PrintLine(fNum, "XBND (" & ToSTR(I) & ") = ," & XBND(I))
            Next
            PrintLine(fNum, "NRXBND = ," & NRXBND)
            PrintLine(fNum, "NCXBND = ," & NCXBND)
            PrintLine(fNum, "BX Bound = ," & UBound(BX))
            For I = 1 To UBound(BX)
                PrintLine(fNum, "BX (" & ToSTR(I) & ") = ," & BX(I))
            Next
            PrintLine(fNum, "IBX Bound = ," & UBound(IBX))
            For I = 1 To UBound(IBX)
                PrintLine(fNum, "IBX (" & ToSTR(I) & ") = ," & IBX(I))
            Next
            PrintLine(fNum, "BXL Bound = ," & UBound(BXL))
            For I = 1 To UBound(BXL)
                PrintLine(fNum, "BXL (" & ToSTR(I) & ") = ," & BXL(I))
            Next
            PrintLine(fNum, "BXU Bound = ," & UBound(BXU))
            For I = 1 To UBound(BXU)
                PrintLine(fNum, "BXU (" & ToSTR(I) & ") = ," & BXU(I))
            Next
            PrintLine(fNum, "XBST Bound = ," & UBound(XBST))
            For I = 1 To UBound(XBST)
                PrintLine(fNum, "XBST (" & ToSTR(I) & ") = ," & XBST(I))
            Next
            PrintLine(fNum, "WK Bound = ," & UBound(WK))
            For I = 1 To UBound(WK)
                ' Only nonzero WK entries are printed, which keeps a large work array short, and a
                ' missing index means that entry is zero; for example, with "WK Bound = ,5" and
                ' only WK(2) and WK(4) nonzero, two lines appear and indices 1, 3 and 5 are zero.
                If (WK(I) <> 0) Then
                    PrintLine(fNum, "WK (" & ToSTR(I) & ") = ," & WK(I))
                End If
            Next
            PrintLine(fNum, "NRWK = ," & NRWK)
            PrintLine(fNum, "IWK Bound = ," & UBound(IWK))
            For I = 1 To UBound(IWK)
                ' IWK follows the same rule as WK: zero entries are omitted, and the Bound line
                ' above gives the full length.
                If (IWK(I) <> 0) Then
                    PrintLine(fNum, "IWK (" & ToSTR(I) & ") = ," & IWK(I))
                End If
            Next
            PrintLine(fNum, "NRIWK = ," & NRIWK)
            PrintLine(fNum, "ConstraintValue Bound = ," & UBound(ConstraintValue))
            For I = 1 To UBound(ConstraintValue)
                ' ConstraintValue also skips zero entries, so a constraint whose value is exactly
                ' zero does not appear; ContinuousConstraintValue above prints every entry.
                If (ConstraintValue(I) <> 0) Then
                    PrintLine(fNum, "ConstraintValue (" & ToSTR(I) & ") = ," & ConstraintValue(I))
                End If
            Next
            PrintLine(fNum, "RPRM Bound = ," & UBound(RPRM))
            For I = 1 To UBound(RPRM)
                PrintLine(fNum, "RPRM (" & ToSTR(I) & ") = ," & RPRM(I))
            Next
            PrintLine(fNum, "IPRM Bound = ," & UBound(IPRM))
            For I = 1 To UBound(IPRM)
                PrintLine(fNum, "IPRM (" & ToSTR(I) & ") = ," & IPRM(I))
            Next
            ' The scalar tail is printed in a fixed order that the Debug.Print branch repeats, so
            ' file dumps and debug-window dumps line up item for item.
            PrintLine(fNum, "objective = ," & objective)
            PrintLine(fNum, "NumDesignVariables = ," & NumDesignVariables)
            PrintLine(fNum, "IFIL = ," & IFIL)
            PrintLine(fNum, "IPRDOC = ," & IPRDOC)
            PrintLine(fNum, "II = ," & II)
            PrintLine(fNum, "JJ = ," & JJ)
            PrintLine(fNum, "j1 = ," & j1)
            ' The label is lower case while the code names K1; VB identifiers are
            ' case-insensitive, so this is the same variable and only the output text differs.
            PrintLine(fNum, "k1 = ," & K1)
            PrintLine(fNum, "FBST = ," & FBST)
            PrintLine(fNum, "CTSAV = ," & CTSAV)
            PrintLine(fNum, "ICYC = ," & ICYC)
            PrintLine(fNum, "NSEP = ," & NSEP)
            PrintLine(fNum, "NOPT = ," & NOPT)
            PrintLine(fNum, "FBST1 = ," & FBST1)
            PrintLine(fNum, "IFATHM = ," & IFATHM)
            PrintLine(fNum, "icount1 = ," & icount1)
            PrintLine(fNum, "NODES1 = ," & NODES1)
            PrintLine(fNum, "NODEST = ," & NODEST)
            PrintLine(fNum, "NODE1 = ," & NODE1)
            PrintLine(fNum, "NODE2 = ," & NODE2)
            PrintLine(fNum, "N1 = ," & N1)

        Else
            ' Debug.Print calls are compiled only when the DEBUG constant is defined, which the
            ' #Const at the top of this file sets; their output goes to the attached debug
            ' listeners and not to any file.
            Debug.Print("IGOTO = ," & IGOTO)
            Debug.Print("IPRINT = ," & IPRINT)
            Debug.Print("DesignVariableValue Bound = ," & UBound(DesignVariableValue))
            ' This branch must list the same items in the same order as the file branch; an item
            ' added to one branch but not the other makes the two kinds of dump disagree.
            For I = 1 To UBound(DesignVariableValue)
                Debug.Print("DesignVariableValue (" & ToSTR(I) & ") = ," & DesignVariableValue(I))
            Next
            For I = 1 To UBound(DesignVariableValue)
                Debug.Print("ContinuousDesignVariableValue (" & ToSTR(I) & ") = ," & ContinuousDesignVariableValue(I))
            Next
            Debug.Print("DesignVariableLowerBound Bound = ," & UBound(DesignVariableLowerBound))
            For I = 1 To UBound(DesignVariableLowerBound)
                Debug.Print("DesignVariableLowerBound (" & ToSTR(I) & ") = ," & DesignVariableLowerBound(I))
            Next
            Debug.Print("DesignVariableUpperBound Bound = ," & UBound(DesignVariableUpperBound))
            For I = 1 To UBound(DesignVariableUpperBound)
                Debug.Print("DesignVariableUpperBound (" & ToSTR(I) & ") = ," & DesignVariableUpperBound(I))
            Next
            Debug.Print("NumDesignVariables = ," & NumDesignVariables)
            Debug.Print("NumConstraints = ," & NumConstraints)
            Debug.Print("ContinuousObjective = ," & ContinuousObjective)
            Debug.Print("ContinuousConstraintValue Bound = ," & UBound(ContinuousConstraintValue))
            For I = 1 To UBound(ContinuousConstraintValue)
                Debug.Print("ContinuousConstraintValue (" & ToSTR(I) & ") = ," & ContinuousConstraintValue(I))
            Next
            Debug.Print("IDISCR Bound = ," & UBound(IDISCR))
            For I = 1 To UBound(IDISCR)
                Debug.Print("IDISCR (" & ToSTR(I) & ") = ," & IDISCR(I))
            Next
            Debug.Print("DISCRT Bound = ," & UBound(DISCRT))
            For I = 1 To UBound(DISCRT)
                Debug.Print("DISCRT (" & ToSTR(I) & ") = ," & DISCRT(I))
            Next
            Debug.Print("XBND Bound = ," & UBound(XBND))
            For I = 1 To UBound(XBND)
                Debug.Print("XBND (" & ToSTR(I) & ") = ," & XBND(I))
            Next
            Debug.Print("NRXBND = ," & NRXBND)
            Debug.Print("NCXBND = ," & NCXBND)
            Debug.Print("BX Bound = ," & UBound(BX))
            For I = 1 To UBound(BX)
                Debug.Print("BX (" & ToSTR(I) & ") = ," & BX(I))
            Next
            Debug.Print("IBX Bound = ," & UBound(IBX))
            For I = 1 To UBound(IBX)
                Debug.Print("IBX (" & ToSTR(I) & ") = ," & IBX(I))
            Next
            Debug.Print("BXL Bound = ," & UBound(BXL))
            For I = 1 To UBound(BXL)
                Debug.Print("BXL (" & ToSTR(I) & ") = ," & BXL(I))
            Next
            Debug.Print("BXU Bound = ," & UBound(BXU))
            For I = 1 To UBound(BXU)
                Debug.Print("BXU (" & ToSTR(I) & ") = ," & BXU(I))
            Next
            Debug.Print("XBST Bound = ," & UBound(XBST))
            For I = 1 To UBound(XBST)
                Debug.Print("XBST (" & ToSTR(I) & ") = ," & XBST(I))
            Next
            Debug.Print("WK Bound = ," & UBound(WK))
            For I = 1 To UBound(WK)
                ' Zero entries of WK, IWK and ConstraintValue are skipped here, as in the file
                ' branch.
                If (WK(I) <> 0) Then
                    Debug.Print("WK (" & ToSTR(I) & ") = ," & WK(I))
                End If
            Next
            Debug.Print("NRWK = ," & NRWK)
            Debug.Print("IWK Bound = ," & UBound(IWK))
            For I = 1 To UBound(IWK)
                If (IWK(I) <> 0) Then
                    Debug.Print("IWK (" & ToSTR(I) & ") = ," & IWK(I))
                End If
            Next
            Debug.Print("NRIWK = ," & NRIWK)
            Debug.Print("ConstraintValue Bound = ," & UBound(ConstraintValue))
            For I = 1 To UBound(ConstraintValue)
                If (ConstraintValue(I) <> 0) Then
                    Debug.Print("ConstraintValue (" & ToSTR(I) & ") = ," & ConstraintValue(I))
                End If
            Next
            Debug.Print("RPRM Bound = ," & UBound(RPRM))
            For I = 1 To UBound(RPRM)
                Debug.Print("RPRM (" & ToSTR(I) & ") = ," & RPRM(I))
            Next
            Debug.Print("IPRM Bound = ," & UBound(IPRM))
            For I = 1 To UBound(IPRM)
                Debug.Print("IPRM (" & ToSTR(I) & ") = ," & IPRM(I))
            Next
            Debug.Print("objective = ," & objective)
            Debug.Print("NumDesignVariables = ," & NumDesignVariables)
            Debug.Print("IFIL = ," & IFIL)
            Debug.Print("IPRDOC = ," & IPRDOC)
            Debug.Print("II = ," & II)
            Debug.Print("JJ = ," & JJ)
            Debug.Print("j1 = ," & j1)
            Debug.Print("k1 = ," & K1)
            Debug.Print("FBST = ," & FBST)
            Debug.Print("CTSAV = ," & CTSAV)
            Debug.Print("ICYC = ," & ICYC)
            Debug.Print("NSEP = ," & NSEP)
            Debug.Print("NOPT = ," & NOPT)
            Debug.Print("FBST1 = ," & FBST1)
            Debug.Print("IFATHM = ," & IFATHM)
            Debug.Print("icount1 = ," & icount1)
            Debug.Print("NODES1 = ," & NODES1)
            Debug.Print("NODEST = ," & NODEST)
            Debug.Print("NODE1 = ," & NODE1)
            Debug.Print("NODE2 = ," & NODE2)
            Debug.Print("N1 = ," & N1)

        End If
        If ToFile Then
            ' FileClose flushes the written lines and frees the file number for later FreeFile
            ' calls; it runs only when the file was opened, matching the ToFile test at the start.
            FileClose(fNum)
        End If

        Exit Sub
    End Sub

End Module
