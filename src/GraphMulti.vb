' Holds the chart selections for multi-curve graphs. GraphMultiParms keeps one Y1/Y2 axis pair
' with units and overlay flags, GraphMultiPump keeps the plotting flags for one pump, and
' GraphMultiPumps is a list of pumps searchable by index or Tag. Both settings classes round-trip
' through a tilde-delimited string: the string constructor reads fields by position and
' GetProperties writes them in the same order, so the two must be changed together. Each field is
' parsed in its own Try, so a missing or unconvertible field keeps its default and parsing goes on
' with the next field.
Imports System.Text
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraSpreadsheet.Model
Imports System.Math
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors.Filtering.Templates
Imports ParametricDataDotNetStandard
Imports System.Drawing
Imports System.ServiceModel.Security
Imports DevExpress.Utils
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraPrinting.Native
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar

Friend Class GraphMultiParms
    Friend Property Number As Integer
    ''' <summary>
    ''' -1 means no axis is chosen; GetProperties writes the Y2 fields only when Y2 is above -1.
    ''' </summary>
    Friend Property Y1 As Integer = -1
    Friend Property Y2 As Integer = -1

    Friend Property Y1Units As String = ""
    Friend Property Y2Units As String = ""

    Friend Property Y1Maximum As Boolean = False
    Friend Property Y1Minimum As Boolean = False
    Friend Property Y1SteadyState As Boolean = False
    Friend Property Y1DesignAlerts As Boolean = False

    Friend Property Y2Maximum As Boolean = False
    Friend Property Y2Minimum As Boolean = False
    Friend Property Y2SteadyState As Boolean = False
    Friend Property Y2DesignAlerts As Boolean = False

    Friend Property Y1Show As Boolean = True
    Friend Property Y2Show As Boolean = True
    ''' <summary>
    ''' Number, FormatIndex and the two UnitsDisplay properties are not in the serialized string, so
    ''' they are lost across GetProperties and New(String).
    ''' </summary>
    Friend Property FormatIndex As Integer
    Friend Property Y1UnitsDisplay As String = ""
    Friend Property Y2UnitsDisplay As String = ""
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Field order is Y1, Y1Show, Y1Units, Y1Maximum, Y1Minimum, Y1SteadyState, Y1DesignAlerts,
    ''' then the same seven for Y2; the Length checks let shorter strings load, leaving later fields
    ''' at their defaults.
    ''' </summary>
    Public Sub New(ByVal str As String)
        Dim vals = str.Split("~")  'use tilda because comma is a string
        Try
            If vals.Length < 1 Then Exit Try
            ' Relies on VB's implicit string conversion; Boolean fields expect the "True"/"False"
            ' text that GetProperties produces.
            Y1 = vals(0)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 2 Then Exit Try
            Y1Show = vals(1)
        Catch ex As Exception
        End Try


        Try
            If vals.Length < 3 Then Exit Try
            ' Any character with code 21 in the stored units text is turned back into a semicolon.
            Y1Units = vals(2).Replace(Convert.ToChar(21), ";")
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 4 Then Exit Try
            Y1Maximum = vals(3)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 5 Then Exit Try
            Y1Minimum = vals(4)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 6 Then Exit Try
            Y1SteadyState = vals(5)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 7 Then Exit Try
            Y1DesignAlerts = vals(6)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 8 Then Exit Try
            ' A string written with Y2 = -1 has only seven fields, so this and every later Y2
            ' field keep their defaults.
            Y2 = vals(7)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 9 Then Exit Try
            Y2Show = vals(8)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 10 Then Exit Try
            Y2Units = vals(9).Replace(Convert.ToChar(21), ";")
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 11 Then Exit Try
            Y2Maximum = vals(10)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 12 Then Exit Try
            Y2Minimum = vals(11)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 13 Then Exit Try
            Y2SteadyState = vals(12)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 14 Then Exit Try
            Y2DesignAlerts = vals(13)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Has no As clause, so it returns Object, holding the built string. Example: Y1=3,
    ''' Y1Show=True, Y1Units="psi", all flags False, Y2=-1 gives
    ''' "3~True~psi~False~False~False~False".
    ''' </summary>
    Public Function GetProperties()


        Dim BuildStr = New StringBuilder
        BuildStr.Append(Y1 & "~")
        BuildStr.Append(Y1Show & "~")
        BuildStr.Append(Y1Units & "~")
        BuildStr.Append(Y1Maximum & "~")
        BuildStr.Append(Y1Minimum & "~")
        BuildStr.Append(Y1SteadyState & "~")
        BuildStr.Append(Y1DesignAlerts)
        If Y2 > -1 Then
            ' The leading tilde separates Y2 from Y1DesignAlerts, which was appended without a
            ' trailing separator.
            BuildStr.Append("~" & Y2 & "~")
            BuildStr.Append(Y2Show & "~")
            BuildStr.Append(Y2Units & "~")
            BuildStr.Append(Y2Maximum & "~")
            BuildStr.Append(Y2Minimum & "~")
            BuildStr.Append(Y2SteadyState & "~")
            BuildStr.Append(Y2DesignAlerts)

        End If

        Return BuildStr.ToString
    End Function

End Class
''' <summary>
''' Each lookup is a linear scan that stops at the first match, so duplicate index or Tag values
''' hide the later entries.
''' </summary>
Friend Class GraphMultiPumps
    Inherits List(Of GraphMultiPump)

    Public Sub New()


    End Sub


    Public Function GetByIndex(ByVal index As Integer) As GraphMultiPump
        For Each it In Me
            If it.index = index Then
                Return it
            End If
        Next
        ' When nothing matches, returns a new default pump that is not added to the list, not
        ' Nothing. Because that default has index 0 and Tag 0, use ContainsIndex or ContainsTag to
        ' tell a real match from a miss.
        Return New GraphMultiPump
    End Function
    Public Function GetByTag(ByVal tag As Integer) As GraphMultiPump
        For Each it In Me
            If it.Tag = tag Then
                Return it
            End If
        Next
        Return New GraphMultiPump
    End Function
    Public Function ContainsIndex(ByVal index As Integer) As Boolean
        For Each it In Me
            If it.index = index Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function ContainsTag(ByVal tag As Integer) As Boolean
        For Each it In Me
            If it.Tag = tag Then
                Return True
            End If
        Next
        Return False
    End Function

End Class
''' <summary>
''' Holds one pump's plotting choices, keyed by Tag and index, and is saved and restored through the
''' same tilde format.
''' </summary>
Friend Class GraphMultiPump
    Friend Property Tag As Integer = 0
    Friend Property index As Integer = 0

    Friend Property show As Boolean = False
    'true if plot specific cuve
    Friend Property showCatalog As Boolean = False
    'true if plot pump cuve
    Friend Property showCorrected As Boolean = False
    'true if plot corrected cuve
    Friend Property showCorrection As Boolean = False
    'true if plot Pump Correction cuve
    Friend Property showAOR As Boolean = False
    'true if plot Allowable Operating Region
    Friend Property showPOR As Boolean = False
    'true if plot Preferred Operating Region
    Friend Property showFull As Boolean = False
    'Draw the entire curve, even if it goes outside chart limits
    Friend Property ShowMin As Boolean = False
    'true if show minimum flow

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Reads up to ten fields in the order Tag, index, show, showCatalog, showCorrected,
    ''' showCorrection, showAOR, showPOR, showFull, ShowMin. A short string leaves the remaining
    ''' flags False.
    ''' </summary>
    Public Sub New(ByVal str As String)
        Dim vals = str.Split("~")  'use tilda because comma is a string
        Try
            If vals.Length < 1 Then Exit Try
            Tag = vals(0)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 2 Then Exit Try
            index = vals(1)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 3 Then Exit Try
            show = vals(2)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 4 Then Exit Try
            showCatalog = vals(3)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 5 Then Exit Try
            showCorrected = vals(4)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 6 Then Exit Try
            showCorrection = vals(5)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 7 Then Exit Try
            showAOR = vals(6)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 8 Then Exit Try
            showPOR = vals(7)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 9 Then Exit Try
            showFull = vals(8)
        Catch ex As Exception
        End Try
        Try
            If vals.Length < 10 Then Exit Try
            ShowMin = vals(9)
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Always writes all ten fields, with no trailing tilde. Example: Tag=5, index=2, show=True and
    ''' all other flags False give "5~2~True~False~False~False~False~False~False~False".
    ''' </summary>
    Public Function GetProperties()

        Dim BuildStr = New StringBuilder
        BuildStr.Append(Tag & "~")
        BuildStr.Append(index & "~")
        BuildStr.Append(show & "~")
        BuildStr.Append(showCatalog & "~")
        BuildStr.Append(showCorrected & "~")
        BuildStr.Append(showCorrection & "~")
        BuildStr.Append(showAOR & "~")
        BuildStr.Append(showPOR & "~")
        BuildStr.Append(showFull & "~")
        BuildStr.Append(ShowMin)

        Return BuildStr.ToString
    End Function


End Class
