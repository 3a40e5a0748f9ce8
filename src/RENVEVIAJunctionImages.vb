' Loads the program's built-in icon bitmaps from embedded resources into lookup tables, adds user
' PNG images from a "Custom Junction Images" folder beside the executable, and hands out
' ready-to-draw copies. Keys are a type number, a two-digit image index and a trailing rotation
' digit. The constructor must run before anything else, because it fills both image tables, the
' per-type first-image fallbacks, the ImageProps table and IconAutoRotations. GetImage splits a
' key with SplitKey and fetches a clone. It then corrects the rotation through GetValidRotation,
' which asks GetRotations which rotations the image refuses, recolours white with ReplaceColor and
' stamps overlay text through DrawText and DrawString. The rotation helpers pick the "z" or "x"
' key set from the workspace icon-style preference, and GetOldImage serves the icon-based set
' without recolouring or text.
Option Strict Off
Option Explicit On 
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Public Class RENVEVIAJunctionImages

    ''' <summary>
    ''' Bitmaps from the "z" resources plus custom PNGs, keyed without the prefix, for example
    ''' "3010" or "20040"; built-in keys end in rotation digit 0. GetImage reads it and
    ''' AddCustomImage, AddSavedCustomImages and DeleteCustomImage change it.
    ''' </summary>
    Private hImageTable As Hashtable = New Hashtable()
    ''' <summary>
    ''' Bitmaps converted from the "x" icon resources, keyed the same way; nothing after the
    ''' constructor adds to it, and only GetOldImage and GetAllImages read it.
    ''' </summary>
    Private hOldImageTable As Hashtable = New Hashtable()
    ''' <summary>
    ''' Maps an Integer type number to the key of the lowest-indexed image loaded for that type.
    ''' GetImage, GetRotations and GetText use it as the fallback when a requested index is missing,
    ''' looking it up with CInt of the key's type part.
    ''' </summary>
    Private listFirstImages As Hashtable = New Hashtable()
    ''' <summary>
    ''' The same first-image fallback map for the icon table, read by GetOldImage and by the "x"
    ''' branches of GetRotations and GetText.
    ''' </summary>
    Private listOldFirstImages As Hashtable = New Hashtable()
    ''' <summary>
    ''' Per-image settings keyed by "z" plus a rotation-0 key; they supply the refused rotations to
    ''' GetRotations and the overlay text, point and font to GetImage and GetText.
    ''' </summary>
    Private ImageProps As New Dictionary(Of String, ImageProp)
    ''' <summary>
    ''' Keys of the custom images held in hImageTable, in load order. AddSavedCustomImages rebuilds
    ''' this list, while AddCustomImage and DeleteCustomImage keep it in step with the table.
    ''' </summary>
    Friend CustomKeys As New List(Of String)
    ''' <summary>
    ''' Filled only by the constructor in this class. Each key is a colon-joined list of numbers,
    ''' and each value pairs an index with an Orientation. Keys that differ only in number order,
    ''' such as "5:27:207" and "5:207:27", are separate entries.
    ''' </summary>
    Friend Property IconAutoRotations As New SortedList(Of String, IconAutoRotation)


    ''' <summary>
    ''' Loads both resource sets, then registers the fixed ImageProps and IconAutoRotations entries.
    ''' Missing resources and failed image adds are skipped silently, so the image tables hold
    ''' whatever subset the resource file and the program-number filters allow.
    ''' </summary>
    Public Sub New()
        Dim curjcttype As Integer
        Dim typectr As Integer
        Dim imgctr As Integer

        ' Only the number of enum values is used, to bound the type loops; with Option Strict Off
        ' the returned Array converts to Integer() implicitly.
        Dim jctTypes As Integer() = [Enum].GetValues(GetType(GlobalDeclarations.JunctionTypeEnum))
        ' Types run from 1 to one past the enum count and indexes from 1 to 99, so every candidate
        ' resource name in that grid is probed, most of them absent.
        For typectr = 1 To jctTypes.Length + 1
            For imgctr = 1 To 99
                Try
                    ' The key is type, two-digit index and rotation digit 0: type 3 with index 1
                    ' gives "3010", and type 20 with index 4 gives "20040". Types below 10 make
                    ' four-character keys and the others five, which SplitKey depends on.
                    Dim immageKey As String = typectr & Format(imgctr, "00") & "0"
                    ' ResourceManager.GetObject returns Nothing for a name with no resource, and
                    ' the next test skips that name.
                    Dim image As Bitmap = CType(My.Resources.ResourceManager.GetObject("z" & immageKey), Bitmap)

                    If image Is Nothing Then
                        Continue For
                    End If

                    Dim ProgramEnumStr As String = ""
                    ' The program number decides which type-2 and type-17 images are kept; it is
                    ' fetched inside the loop, once for each resource found.
                    Dim ProgramEnum As Integer = GetAppNumber(ProgramEnumStr)

                    ' Type-17 images with index 25 or above are loaded only when the program
                    ' number is 6 or 20; for program 16, for example, "z17250" is skipped while
                    ' "z17240" is kept.
                    If ProgramEnum <> 6 And ProgramEnum <> 20 And typectr = 17 And imgctr > 24 Then
                        Continue For
                    End If


                    ' Every type other than 2 is accepted. Type 2 is split at index 50: indexes 1
                    ' to 49 are kept when the program number is not 6, 16 or 20, and indexes 50 to
                    ' 99 only when it is one of them, so a given program sees one half of the
                    ' type-2 set.
                    If typectr <> 2 Or _
                        (typectr = 2 And ((imgctr < 50 And (ProgramEnum <> 6) And (ProgramEnum <> 16) And (ProgramEnum <> 20)) Or (imgctr >= 50 And (ProgramEnum = 6 Or ProgramEnum = 16 Or ProgramEnum = 20)))) Then


                        ' Hashtable.Add throws on a repeated key, and the outer Catch turns that
                        ' into a skip of this resource.
                        hImageTable.Add(immageKey, image)
                        Try
                            ' Indexes are probed in ascending order, so the first key recorded for
                            ' a type is its lowest accepted index. For type 2 that is "2010" in a
                            ' program keeping the low half, or "2500" in one keeping the high
                            ' half, if those resources exist.
                            If listFirstImages.ContainsKey(typectr) Then
                            Else
                                listFirstImages.Add(typectr, immageKey)
                            End If
                        Catch e As Exception
                            Continue For
                        End Try
                    End If


                Catch ex As Exception

                    ' A failure on one resource, such as a resource that cannot be cast to Bitmap,
                    ' skips only that resource.
                    Continue For

                End Try
            Next
        Next

        ' Second pass over the "x" icon resources, using the same grid and the same type-2 filter;
        ' unlike the first pass, it has no type-17 limit.
        For curjcttype = 1 To jctTypes.Length + 1
            For imgctr = 1 To 99
                Try
                    Dim immageKey As String = curjcttype & Format(imgctr, "00") & "0"
                    Dim icon As Icon = CType(My.Resources.ResourceManager.GetObject("x" & immageKey), Icon)

                    If icon Is Nothing Then
                        Continue For
                    End If
                    Dim ProgramEnumStr As String = ""
                    Dim ProgramEnum As Integer = GetAppNumber(ProgramEnumStr)
                    If curjcttype <> 2 Or
                        (curjcttype = 2 And ((imgctr < 50 And (ProgramEnum <> 6) And (ProgramEnum <> 16) And (ProgramEnum <> 20)) Or (imgctr >= 50 And (ProgramEnum = 6 Or ProgramEnum = 16 Or ProgramEnum = 20)))) Then

                        ' Icons are converted to Bitmap so that both tables hold the same type and
                        ' GetAllImages can merge them.
                        Dim image As Bitmap = icon.ToBitmap
                        hOldImageTable.Add(immageKey, image)
                        Try
                            ' Records the first accepted icon key for each type, mirroring
                            ' listFirstImages.
                            If listOldFirstImages.ContainsKey(curjcttype) Then
                            Else
                                listOldFirstImages.Add(curjcttype, immageKey)
                            End If
                        Catch e As Exception
                            Continue For
                        End Try
                    End If

                Catch ex As Exception

                    Continue For

                End Try
            Next
        Next


        ' Keys here carry the "z" prefix and rotation digit 0, so "z10010" is type 10 index 01
        ' while "z1010" is type 1 index 01. The first argument is a comma-separated list of
        ' numbers in the RotateFlipType range 0 to 7, and GetRotations hands back each entry's
        ' BadRotations. The second argument is empty for images that get no overlay text.
        ' Dictionary.Add throws on a repeated key, and these calls sit outside any Try, so a
        ' duplicate here makes the constructor fail.
        ImageProps.Add("z10010", New ImageProp("2,6", ""))
        ImageProps.Add("z10050", New ImageProp("", ""))
        ImageProps.Add("z10070", New ImageProp("", ""))
        ImageProps.Add("z10080", New ImageProp("", ""))
        ImageProps.Add("z10090", New ImageProp("", ""))
        ImageProps.Add("z1010", New ImageProp("", ""))
        ImageProps.Add("z1060", New ImageProp("", ""))
        ImageProps.Add("z1070", New ImageProp("", ""))
        ImageProps.Add("z1080", New ImageProp("", ""))
        ImageProps.Add("z1090", New ImageProp("", ""))
        ImageProps.Add("z11010", New ImageProp("", ""))
        ImageProps.Add("z11040", New ImageProp("", ""))
        ImageProps.Add("z11120", New ImageProp("2,6", ""))
        ImageProps.Add("z11180", New ImageProp("2,6", ""))
        ImageProps.Add("z11190", New ImageProp("", ""))
        ImageProps.Add("z1120", New ImageProp("2,6", ""))
        ImageProps.Add("z11200", New ImageProp("", ""))
        ImageProps.Add("z12010", New ImageProp("", ""))
        ImageProps.Add("z12040", New ImageProp("", ""))
        ImageProps.Add("z12050", New ImageProp("", ""))
        ImageProps.Add("z12060", New ImageProp("", ""))
        ImageProps.Add("z12070", New ImageProp("", ""))
        ImageProps.Add("z12080", New ImageProp("", ""))
        ImageProps.Add("z13010", New ImageProp("", ""))
        ImageProps.Add("z13040", New ImageProp("", ""))
        ImageProps.Add("z13050", New ImageProp("", ""))
        ImageProps.Add("z13060", New ImageProp("", ""))
        ImageProps.Add("z13070", New ImageProp("", ""))
        ImageProps.Add("z13080", New ImageProp("", ""))
        ImageProps.Add("z14010", New ImageProp("", ""))
        ImageProps.Add("z14040", New ImageProp("", ""))
        ImageProps.Add("z14060", New ImageProp("", ""))
        ImageProps.Add("z14070", New ImageProp("", ""))
        ImageProps.Add("z14080", New ImageProp("", ""))
        ImageProps.Add("z15010", New ImageProp("", ""))
        ImageProps.Add("z15020", New ImageProp("", ""))
        ImageProps.Add("z15030", New ImageProp("", ""))
        ImageProps.Add("z15040", New ImageProp("", ""))
        ImageProps.Add("z15050", New ImageProp("", ""))
        ImageProps.Add("z15060", New ImageProp("", ""))
        ImageProps.Add("z15070", New ImageProp("", ""))
        ImageProps.Add("z15080", New ImageProp("", ""))
        ImageProps.Add("z15090", New ImageProp("", ""))
        ImageProps.Add("z15100", New ImageProp("", ""))
        ImageProps.Add("z16010", New ImageProp("", ""))
        ImageProps.Add("z16060", New ImageProp("", ""))
        ImageProps.Add("z16080", New ImageProp("", ""))
        ImageProps.Add("z16090", New ImageProp("", ""))
        ImageProps.Add("z16100", New ImageProp("", ""))
        ImageProps.Add("z17080", New ImageProp("2,6", ""))
        ImageProps.Add("z17090", New ImageProp("2,6", ""))
        ImageProps.Add("z17100", New ImageProp("2,6", ""))
        ImageProps.Add("z17110", New ImageProp("2,6", ""))
        ImageProps.Add("z17120", New ImageProp("2,6", ""))
        ImageProps.Add("z17130", New ImageProp("2,6", ""))
        ImageProps.Add("z17160", New ImageProp("2,6", ""))
        ImageProps.Add("z17240", New ImageProp("", ""))
        ImageProps.Add("z18010", New ImageProp("", ""))
        ImageProps.Add("z19010", New ImageProp("", ""))
        ImageProps.Add("z19020", New ImageProp("", ""))
        ImageProps.Add("z19030", New ImageProp("", ""))
        ImageProps.Add("z19040", New ImageProp("", ""))
        ImageProps.Add("z20010", New ImageProp("", ""))
        ImageProps.Add("z20040", New ImageProp("", ""))
        ImageProps.Add("z20060", New ImageProp("", ""))
        ImageProps.Add("z20070", New ImageProp("", ""))
        ImageProps.Add("z20080", New ImageProp("", ""))
        ImageProps.Add("z20090", New ImageProp("", ""))
        ImageProps.Add("z2010", New ImageProp("1,2,3,4,5,6,7", ""))
        ImageProps.Add("z20100", New ImageProp("", ""))
        ImageProps.Add("z20110", New ImageProp("", ""))
        ImageProps.Add("z20120", New ImageProp("", ""))
        ImageProps.Add("z20210", New ImageProp("", ""))
        ImageProps.Add("z20220", New ImageProp("", ""))
        ImageProps.Add("z20230", New ImageProp("", ""))
        ImageProps.Add("z20240", New ImageProp("", ""))
        ImageProps.Add("z20250", New ImageProp("", ""))
        ImageProps.Add("z20260", New ImageProp("", ""))
        ImageProps.Add("z20270", New ImageProp("", ""))
        ImageProps.Add("z20280", New ImageProp("", ""))
        ImageProps.Add("z20290", New ImageProp("", ""))
        ImageProps.Add("z20300", New ImageProp("", ""))
        ImageProps.Add("z20310", New ImageProp("", ""))
        ImageProps.Add("z20340", New ImageProp("", ""))
        ImageProps.Add("z20350", New ImageProp("", ""))
        ImageProps.Add("z20360", New ImageProp("", ""))
        ImageProps.Add("z20370", New ImageProp("", ""))
        ImageProps.Add("z20380", New ImageProp("", ""))
        ImageProps.Add("z20410", New ImageProp("", ""))
        ImageProps.Add("z20440", New ImageProp("", ""))
        ImageProps.Add("z20460", New ImageProp("", ""))
        ImageProps.Add("z21010", New ImageProp("", ""))
        ImageProps.Add("z21040", New ImageProp("", ""))
        ImageProps.Add("z21050", New ImageProp("", ""))
        ImageProps.Add("z21060", New ImageProp("", ""))
        ImageProps.Add("z2110", New ImageProp("2,6", ""))
        ImageProps.Add("z2160", New ImageProp("2,6", ""))
        ImageProps.Add("z2180", New ImageProp("2,6", ""))
        ImageProps.Add("z2200", New ImageProp("2,6", ""))
        ImageProps.Add("z22010", New ImageProp("", ""))
        ImageProps.Add("z23010", New ImageProp("", ""))
        ImageProps.Add("z23020", New ImageProp("", ""))
        ImageProps.Add("z23030", New ImageProp("", ""))
        ImageProps.Add("z23040", New ImageProp("", ""))
        ImageProps.Add("z24010", New ImageProp("", ""))
        ImageProps.Add("z25010", New ImageProp("", ""))
        ImageProps.Add("z26010", New ImageProp("", ""))
        ImageProps.Add("z27010", New ImageProp("", ""))
        ImageProps.Add("z27110", New ImageProp("", ""))
        ImageProps.Add("z27120", New ImageProp("", ""))
        ImageProps.Add("z28010", New ImageProp("1,2,3,5,6,7", ""))
        ImageProps.Add("z28020", New ImageProp("1,2,3,5,6,7", ""))
        ImageProps.Add("z28030", New ImageProp("1,2,3,5,6,7", ""))
        ImageProps.Add("z28040", New ImageProp("1,2,3,5,6,7", ""))
        ImageProps.Add("z28050", New ImageProp("1,2,3,5,6,7", ""))
        ImageProps.Add("z28060", New ImageProp("1,2,3,5,6,7", ""))
        ImageProps.Add("z29010", New ImageProp("", ""))
        ImageProps.Add("z29020", New ImageProp("", ""))
        ImageProps.Add("z29030", New ImageProp("", ""))
        ImageProps.Add("z29040", New ImageProp("", ""))
        ImageProps.Add("z29050", New ImageProp("", ""))
        ImageProps.Add("z29060", New ImageProp("", ""))
        ImageProps.Add("z29070", New ImageProp("", ""))
        ' Entries with a non-empty second argument, like this one, are those whose Text GetImage
        ' can draw onto the bitmap; GetText returns the same Text, Point and Font to callers.
        ImageProps.Add("z3010", New ImageProp("4,5,6,7", "Q,13,16,NAME=Microsoft Sans Serif~SIZE=9.75~STYLE=1"))
        ImageProps.Add("z3020", New ImageProp("1,2,3,4,5,6,7", ""))
        ImageProps.Add("z3030", New ImageProp("0,1,2,3,4,5,6,7", ""))
        ImageProps.Add("z3040", New ImageProp("", "Q,8,16,NAME=Microsoft Sans Serif~SIZE=6~STYLE=0"))
        ImageProps.Add("z3050", New ImageProp("", "Q,8,16,NAME=Microsoft Sans Serif~SIZE=6~STYLE=0"))
        ImageProps.Add("z3060", New ImageProp("4,5,6,7", ""))
        ImageProps.Add("z3070", New ImageProp("", ""))
        ImageProps.Add("z3080", New ImageProp("", ""))
        ImageProps.Add("z3090", New ImageProp("", ""))
        ImageProps.Add("z3100", New ImageProp("", ""))
        ImageProps.Add("z3110", New ImageProp("2,3,4,5,6,7", ""))
        ImageProps.Add("z3120", New ImageProp("2,3,4,5,6,7", ""))
        ImageProps.Add("z3130", New ImageProp("2,3,4,5,6,7", ""))
        ImageProps.Add("z3140", New ImageProp("2,3,4,5,6,7", ""))
        ImageProps.Add("z4010", New ImageProp("", "P,16,16,NAME=Microsoft Sans Serif~SIZE=9.75~STYLE=1"))
        ImageProps.Add("z4020", New ImageProp("", "P,16,16,NAME=Microsoft Sans Serif~SIZE=8.25~STYLE=1"))
        ImageProps.Add("z4030", New ImageProp("", "P,16,16,NAME=Microsoft Sans Serif~SIZE=9.75~STYLE=1"))
        ImageProps.Add("z5010", New ImageProp("", ""))
        ImageProps.Add("z5060", New ImageProp("", ""))
        ImageProps.Add("z5080", New ImageProp("", ""))
        ImageProps.Add("z5110", New ImageProp("", ""))
        ImageProps.Add("z5120", New ImageProp("", ""))
        ImageProps.Add("z5130", New ImageProp("", ""))
        ImageProps.Add("z5140", New ImageProp("", ""))
        ImageProps.Add("z6010", New ImageProp("", ""))
        ImageProps.Add("z6040", New ImageProp("", ""))
        ImageProps.Add("z6060", New ImageProp("", ""))
        ImageProps.Add("z6120", New ImageProp("", ""))
        ImageProps.Add("z6210", New ImageProp("", ""))
        ImageProps.Add("z6220", New ImageProp("", ""))
        ImageProps.Add("z6230", New ImageProp("", ""))
        ImageProps.Add("z6240", New ImageProp("", ""))
        ImageProps.Add("z6250", New ImageProp("", ""))
        ImageProps.Add("z6260", New ImageProp("", ""))
        ImageProps.Add("z6270", New ImageProp("", ""))
        ImageProps.Add("z6280", New ImageProp("", ""))
        ImageProps.Add("z7010", New ImageProp("", ""))
        ImageProps.Add("z7040", New ImageProp("", ""))
        ImageProps.Add("z7060", New ImageProp("", ""))
        ImageProps.Add("z7100", New ImageProp("", ""))
        ImageProps.Add("z7110", New ImageProp("", ""))
        ImageProps.Add("z7120", New ImageProp("", ""))
        ImageProps.Add("z7130", New ImageProp("", ""))
        ImageProps.Add("z7140", New ImageProp("", ""))
        ImageProps.Add("z7150", New ImageProp("", ""))
        ImageProps.Add("z7160", New ImageProp("", ""))
        ImageProps.Add("z7170", New ImageProp("", ""))
        ImageProps.Add("z7180", New ImageProp("", ""))
        ImageProps.Add("z7190", New ImageProp("", ""))
        ImageProps.Add("z8010", New ImageProp("", ""))
        ImageProps.Add("z8110", New ImageProp("", ""))
        ImageProps.Add("z8120", New ImageProp("", ""))
        ImageProps.Add("z9010", New ImageProp("2,6", ""))
        ImageProps.Add("z9110", New ImageProp("1,2,3,5,6,7", "PRV,16,26,NAME=Microsoft Sans Serif~SIZE=6.75~STYLE=0"))
        ImageProps.Add("z9150", New ImageProp("1,2,3,5,6,7", "PSV,16,26,NAME=Microsoft Sans Serif~SIZE=6.75~STYLE=0"))
        ImageProps.Add("z9160", New ImageProp("1,2,3,5,6,7", "FCV,16,26,NAME=Microsoft Sans Serif~SIZE=6.75~STYLE=0"))
        ImageProps.Add("z9170", New ImageProp("1,2,3,5,6,7", "PDCV,16,26,NAME=Microsoft Sans Serif~SIZE=6.75~STYLE=0"))
        ' The embedded vbCrLf breaks make a multi-line overlay; DrawString centres all the lines
        ' as one block, because both of its StringFormat alignments are Center.
        ImageProps.Add("z9210", New ImageProp("1,3,5,7", "P" & vbCrLf & "R" & vbCrLf & "V,6,16,NAME=Microsoft Sans Serif~SIZE=6~STYLE=0"))
        ImageProps.Add("z9250", New ImageProp("1,3,5,7", "P" & vbCrLf & "S" & vbCrLf & "V,6,16,NAME=Microsoft Sans Serif~SIZE=6~STYLE=0"))
        ImageProps.Add("z9260", New ImageProp("1,3,5,7", "F" & vbCrLf & "C" & vbCrLf & "V,6,16,NAME=Microsoft Sans Serif~SIZE=6~STYLE=0"))
        ImageProps.Add("z9270", New ImageProp("1,3,5,7", "P" & vbCrLf & "D" & vbCrLf & "C" & vbCrLf & "V,6,16,NAME=Microsoft Sans Serif~SIZE=5.25~STYLE=0"))
        ImageProps.Add("z9280", New ImageProp("", ""))
        ImageProps.Add("z9290", New ImageProp("", ""))
        ImageProps.Add("z9300", New ImageProp("", ""))
        ImageProps.Add("z9310", New ImageProp("", ""))
        ImageProps.Add("z2510", New ImageProp("", ""))

        ' IconAutoRotations.Add also sits outside any Try, and SortedList.Add throws on a repeated
        ' key, so each new key must not already be present or construction fails.
        IconAutoRotations.Add("6:153:207", New IconAutoRotation(22, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("6:27:153", New IconAutoRotation(21, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("6:207:333", New IconAutoRotation(21, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("6:27:333", New IconAutoRotation(22, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("6:153:270", New IconAutoRotation(24, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("6:27:270", New IconAutoRotation(23, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("6:270:333", New IconAutoRotation(25, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("6:207:270", New IconAutoRotation(26, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("6:90:207", New IconAutoRotation(23, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("6:90:153", New IconAutoRotation(28, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("6:90:333", New IconAutoRotation(24, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("6:27:90", New IconAutoRotation(27, GlobalDeclarations.Orientation.West))


        IconAutoRotations.Add("7:90:153:207", New IconAutoRotation(16, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("7:27:90:153", New IconAutoRotation(19, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("7:90:207:333", New IconAutoRotation(18, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("7:27:90:333", New IconAutoRotation(17, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("7:153:207:270", New IconAutoRotation(17, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("7:27:153:270", New IconAutoRotation(18, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("7:207:270:333", New IconAutoRotation(19, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("7:27:270:333", New IconAutoRotation(16, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("7:90:153:270", New IconAutoRotation(10, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("7:27:90:270", New IconAutoRotation(11, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("7:90:207:270", New IconAutoRotation(11, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("7:90:270:333", New IconAutoRotation(10, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("7:153:270:333", New IconAutoRotation(12, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("7:90:153:333", New IconAutoRotation(12, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("7:153:207:333", New IconAutoRotation(15, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("7:27:153:333", New IconAutoRotation(15, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("7:27:207:270", New IconAutoRotation(13, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("7:27:90:207", New IconAutoRotation(13, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("7:27:207:333", New IconAutoRotation(14, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("7:27:153:207", New IconAutoRotation(14, GlobalDeclarations.Orientation.South))

        IconAutoRotations.Add("6:90:180", New IconAutoRotation(1, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("6:0:90", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthWest))
        IconAutoRotations.Add("6:180:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthEast))
        IconAutoRotations.Add("6:0:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.West))


        IconAutoRotations.Add("7:0:90:180", New IconAutoRotation(1, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("7:0:180:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("7:90:180:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthEast))
        IconAutoRotations.Add("7:0:90:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthWest))


        IconAutoRotations.Add("1:153:333", New IconAutoRotation(6, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("1:27:207", New IconAutoRotation(7, GlobalDeclarations.Orientation.South))

        IconAutoRotations.Add("3:27:207", New IconAutoRotation(14, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("3:153:333", New IconAutoRotation(13, GlobalDeclarations.Orientation.West))

        IconAutoRotations.Add("5:27:207", New IconAutoRotation(12, GlobalDeclarations.Orientation.South))
        ' The reversed pair is a separate key from "5:27:207" and carries a different index, so
        ' the order of numbers within a key is significant.
        IconAutoRotations.Add("5:207:27", New IconAutoRotation(13, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("5:153:333", New IconAutoRotation(14, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("5:333:153", New IconAutoRotation(11, GlobalDeclarations.Orientation.South))


        IconAutoRotations.Add("8:27:207", New IconAutoRotation(12, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("8:153:333", New IconAutoRotation(11, GlobalDeclarations.Orientation.South))

        IconAutoRotations.Add("9:27:207", New IconAutoRotation(28, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("9:153:333", New IconAutoRotation(29, GlobalDeclarations.Orientation.South))


        IconAutoRotations.Add("10:27:207", New IconAutoRotation(9, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("10:207:27", New IconAutoRotation(9, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("10:153:333", New IconAutoRotation(9, GlobalDeclarations.Orientation.East))
        IconAutoRotations.Add("10:333:153", New IconAutoRotation(9, GlobalDeclarations.Orientation.SouthWest))

        IconAutoRotations.Add("15:27:207", New IconAutoRotation(2, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("8:90:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthEast))

        IconAutoRotations.Add("12:27:207", New IconAutoRotation(6, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("12:153:333", New IconAutoRotation(5, GlobalDeclarations.Orientation.South))

        IconAutoRotations.Add("15:153:333", New IconAutoRotation(3, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("15:90:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthEast))

        IconAutoRotations.Add("13:27:207", New IconAutoRotation(5, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("13:153:333", New IconAutoRotation(6, GlobalDeclarations.Orientation.South))

        ' Keys led by 11 carry a single number after the leading one, unlike the two- and
        ' three-number keys of the other groups.
        IconAutoRotations.Add("11:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthEast))
        IconAutoRotations.Add("11:90", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthWest))

        IconAutoRotations.Add("12:90:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthEast))
        IconAutoRotations.Add("16:90:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthEast))
        IconAutoRotations.Add("16:27:207", New IconAutoRotation(10, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("16:153:333", New IconAutoRotation(9, GlobalDeclarations.Orientation.South))

        IconAutoRotations.Add("19:27:207", New IconAutoRotation(3, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("19:153:333", New IconAutoRotation(4, GlobalDeclarations.Orientation.South))

        IconAutoRotations.Add("20:27:207", New IconAutoRotation(7, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("20:153:333", New IconAutoRotation(8, GlobalDeclarations.Orientation.South))

        IconAutoRotations.Add("1:90:270", New IconAutoRotation(9, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("9:90:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthEast))
        IconAutoRotations.Add("13:90:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthEast))
        IconAutoRotations.Add("19:90:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthWest))

        IconAutoRotations.Add("10:90:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("10:270:90", New IconAutoRotation(1, GlobalDeclarations.Orientation.SouthEast))

        IconAutoRotations.Add("14:90:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthEast))
        IconAutoRotations.Add("20:90:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthEast))

        IconAutoRotations.Add("5:90:270", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthWest))
        IconAutoRotations.Add("5:270:90", New IconAutoRotation(1, GlobalDeclarations.Orientation.NorthEast))

        IconAutoRotations.Add("14:27:207", New IconAutoRotation(8, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("14:153:333", New IconAutoRotation(7, GlobalDeclarations.Orientation.South))

        IconAutoRotations.Add("11:207", New IconAutoRotation(19, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("11:27", New IconAutoRotation(19, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("11:333", New IconAutoRotation(20, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("11:153", New IconAutoRotation(20, GlobalDeclarations.Orientation.South))

        IconAutoRotations.Add("13:0:180", New IconAutoRotation(3, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("14:0:180", New IconAutoRotation(3, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("15:0:180", New IconAutoRotation(1, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("5:0:180", New IconAutoRotation(1, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("5:180:0", New IconAutoRotation(1, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("20:0:180", New IconAutoRotation(1, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("8:0:180", New IconAutoRotation(1, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("16:0:180", New IconAutoRotation(1, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("9:0:180", New IconAutoRotation(1, GlobalDeclarations.Orientation.East))
        IconAutoRotations.Add("12:0:180", New IconAutoRotation(3, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("10:0:180", New IconAutoRotation(1, GlobalDeclarations.Orientation.East))
        IconAutoRotations.Add("10:180:0", New IconAutoRotation(1, GlobalDeclarations.Orientation.South))
        IconAutoRotations.Add("19:0:180", New IconAutoRotation(1, GlobalDeclarations.Orientation.West))
        IconAutoRotations.Add("11:0", New IconAutoRotation(3, GlobalDeclarations.Orientation.West))
    End Sub

    ''' <summary>
    ''' Reloads the custom PNGs saved by AddCustomImage, using each file name without ".png" as its
    ''' key. Errors, whether for one file or around the folder scan, are reported through
    ''' ShowMessage; the tables built by the constructor stay usable.
    ''' </summary>
    Public Sub AddSavedCustomImages()
        Try
            ' Only CustomKeys is reset here. hImageTable keeps its earlier entries, so a file
            ' whose key is already there, built-in or loaded before, is skipped below and not
            ' listed as custom.
            CustomKeys.Clear()
            If Directory.Exists(My.Application.Info.DirectoryPath & "\Custom Junction Images") Then
                Directory.GetFiles(My.Application.Info.DirectoryPath & "\Custom Junction Images", "*.png")
                For Each fstr As String In Directory.GetFiles(My.Application.Info.DirectoryPath & "\Custom Junction Images", "*.png")
                    Try
                        Dim image As Bitmap
                        ' FileShare.ReadWrite allows opening a file that another handle has open.
                        ' LoadImage copies the pixels, so the stream can close at End Using
                        ' without affecting the bitmap.
                        Using fs As New FileStream(fstr, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                            image = LoadImage(fs)
                        End Using
                        Dim fstrinfo As New FileInfo(fstr)
                        ' Replace removes every ".png" occurrence in the name, not just the
                        ' extension. A file named after a built-in key such as "3010" never
                        ' replaces the resource image.
                        If hImageTable.ContainsKey(fstrinfo.Name.Replace(".png", "")) Then
                        Else
                            hImageTable.Add(fstrinfo.Name.Replace(".png", ""), image)
                            CustomKeys.Add(fstrinfo.Name.Replace(".png", ""))
                        End If

                    Catch ex As Exception
                        ' A bad file is reported and the loop moves on to the next one.
                        ' Undecodable image data does not reach here, because LoadImage returns a
                        ' substitute image instead of throwing.
                        ShowMessage(ex, MessageBoxButtons.OK, "")

                    End Try
                Next

            End If
        Catch ex As Exception
            ShowMessage(ex, MessageBoxButtons.OK, "")
        End Try
    End Sub

    ''' <summary>
    ''' Decodes a stream into a bitmap that no longer depends on the stream. A GDI+ Bitmap built
    ''' from a stream needs that stream kept open, so the temporary bitmap is copied and then
    ''' disposed. On any failure, a 32x32 scaled copy of the aft16_Delete resource is returned
    ''' instead of an exception.
    ''' </summary>
    Private Shared Function LoadImage(ByVal stream As Stream) As Bitmap
        Dim bitmap As Bitmap = Nothing
        Try
            Using bitmap2 As New Bitmap(stream)
                bitmap = New Bitmap(bitmap2)
            End Using
            Return bitmap
        Catch ex As Exception
            Return New Bitmap(My.Resources.aft16_Delete, 32, 32)
        End Try
    End Function


    ''' <summary>
    ''' Removes a custom image from disk, then from hImageTable and CustomKeys. If File.Delete
    ''' throws, the two removals are skipped and the exception is swallowed. File.Delete does not
    ''' throw for a missing file in an existing folder, so such a key is still removed from the
    ''' table.
    ''' </summary>
    Friend Sub DeleteCustomImage(ByVal key As String)
        Try
            File.Delete(My.Application.Info.DirectoryPath & "\Custom Junction Images\" & key & ".png")
            hImageTable.Remove(key)
            CustomKeys.Remove(key)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Imports an image file as the next free custom index of the given type. It loads the file,
    ''' letterboxes it into 32x32, stores it under a new key, lists it in CustomKeys and writes it
    ''' to the custom folder so that AddSavedCustomImages finds it on the next start.
    ''' </summary>
    Friend Sub AddCustomImage(ByVal imgStr As String, ByVal IconJctType As Integer)
        Dim fs As New FileStream(imgStr, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        Dim originalimage As Bitmap = LoadImage(fs)
        Dim resized As Bitmap = ResizeImage(originalimage, 32, 32)
        ' Exact white pixels become (255,255,254). The white-to-fill-colour remap in GetImage
        ' matches exact Color.White only, so custom artwork is left uncoloured.
        resized = ReplaceColor(resized, Color.FromArgb(255, 255, 254))

        Dim imgno As Integer = 0
        ' Scans indexes from 99 down to 10 for the highest one taken and uses the index after it;
        ' if none of these is taken, it uses 10. Example: type 3 with keys up to "3140" stops at i
        ' = 14, so imgno is 15 and the key becomes "3150". Indexes 1 to 9 are not examined.
        For i As Integer = 99 To 10 Step -1
            If hImageTable.ContainsKey(IconJctType & i & "0") Then
                imgno = i + 1
                Exit For
            End If
            If i = 10 Then
                imgno = 10
            End If
        Next

        ' imgno is at least 10 here, so the unpadded index has the same two-digit width as the
        ' built-in keys.
        Dim imgkey As String = IconJctType & imgno & "0"
        hImageTable.Add(imgkey, resized)
        CustomKeys.Add(imgkey)


        ' The folder is created on first use so that the Save below has somewhere to write.
        If Directory.Exists(My.Application.Info.DirectoryPath & "\Custom Junction Images") Then
        Else
            Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Custom Junction Images")

        End If
        ' The file name is the key itself, which AddSavedCustomImages turns back into the same key
        ' when it reloads the folder.
        resized.Save(My.Application.Info.DirectoryPath & "\Custom Junction Images\" & imgkey & ".png", ImageFormat.Png)
    End Sub

    ''' <summary>
    ''' Accepts any Image by copying it into a Bitmap and delegating to the Bitmap overload.
    ''' </summary>
    Public Shared Function ResizeImage(ByVal SourceImage As System.Drawing.Image, ByVal TargetWidth As Integer, ByVal TargetHeight As Integer) As Bitmap

        Return ResizeImage(New Bitmap(SourceImage), TargetWidth, TargetHeight)

    End Function

    ''' <summary>
    ''' Fits the source into a TargetWidth by TargetHeight ARGB canvas, keeping its aspect ratio and
    ''' centring it. The new canvas starts fully transparent, so the unused bands stay transparent.
    ''' </summary>
    Public Shared Function ResizeImage(ByVal bmSource As Bitmap, ByVal TargetWidth As Integer, ByVal TargetHeight As Integer) As Bitmap

        Dim bmDest As New Bitmap(TargetWidth, TargetHeight, PixelFormat.Format32bppArgb)

        ' In VB the / operator on Integers yields Double, so both ratios keep their fractions.
        Dim nSourceAspectRatio As Double = bmSource.Width / bmSource.Height
        Dim nDestAspectRatio As Double = bmDest.Width / bmDest.Height


        Dim NewX As Integer = 0
        Dim NewY As Integer = 0
        Dim NewWidth As Integer = bmDest.Width
        Dim NewHeight As Integer = bmDest.Height

        ' Equal ratios fill the whole canvas; a relatively taller source takes the ElseIf branch
        ' and narrows, and a relatively wider one takes the Else branch and gets shorter. Example
        ' with a 32x32 target: a 64x32 source has ratio 2, so NewHeight = floor(0.5 x 32) = 16 and
        ' NewY = floor((32 - 16) / 2) = 8. A 20x40 source gives NewWidth 16 and NewX 8.
        If nDestAspectRatio = nSourceAspectRatio Then
        ElseIf nDestAspectRatio > nSourceAspectRatio Then

            NewWidth = Convert.ToInt32(Math.Floor(nSourceAspectRatio * NewHeight))
            NewX = Convert.ToInt32(Math.Floor((bmDest.Width - NewWidth) / 2))
        Else

            NewHeight = Convert.ToInt32(Math.Floor((1 / nSourceAspectRatio) * NewWidth))
            NewY = Convert.ToInt32(Math.Floor((bmDest.Height - NewHeight) / 2))
        End If

        ' High-quality bicubic settings smooth the scaling, and SourceOver composites the source's
        ' own transparency onto the blank canvas.
        Using grDest As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmDest)
            With grDest
                .CompositingQuality = CompositingQuality.HighQuality
                .InterpolationMode = InterpolationMode.HighQualityBicubic
                .PixelOffsetMode = PixelOffsetMode.HighQuality
                .SmoothingMode = SmoothingMode.AntiAlias
                .CompositingMode = CompositingMode.SourceOver
                .DrawImage(bmSource, NewX, NewY, NewWidth, NewHeight)
            End With
        End Using

        Return bmDest
    End Function

    ''' <summary>
    ''' Splits a prefix-free key into type, index and rotation strings by its length. Four
    ''' characters mean a one-digit type; any other length means a two-digit type. "3140" gives
    ''' {"3","14","0"} and "20113" gives {"20","11","3"}. Keys shorter than four characters make
    ''' Substring throw.
    ''' </summary>
    Public Function SplitKey(ByVal key As String) As String()
        Dim kind As String
        Dim index As String
        Dim rot As String

        If key.Length = 4 Then
            kind = key.Substring(0, 1)
            index = key.Substring(1, 2)
            rot = key.Substring(3, 1)
        Else
            kind = key.Substring(0, 2)
            index = key.Substring(2, 2)
            rot = key.Substring(4, 1)
        End If
        Return New String() {kind, index, rot}
    End Function


    ''' <summary>
    ''' Returns a ready-to-draw copy of the image for key, whose last digit is a RotateFlipType
    ''' value. An unknown index falls back to the type's first image, unless getrealImage is True.
    ''' In that case Nothing is returned, so callers can tell that the image is absent.
    ''' </summary>
    Public Function GetImage(ByVal key As String,
                             fillcolor As Color,
                             getrealImage As Boolean) As Bitmap
        Dim image As Bitmap

        Dim arr As String() = SplitKey(key)
        ' The table holds only rotation-0 images, so the rotation digit is swapped for 0 before
        ' the lookup: "3142" looks up "3140".
        key = arr(0) & arr(1) & "0"
        If hImageTable.ContainsKey(key) Then
            ' Cloning keeps the stored bitmap unchanged by the RotateFlip, recolouring and text
            ' drawing that follow.
            image = CType(hImageTable(key), Bitmap).Clone
        Else
            ' image has not been assigned on this path, so Nothing is returned.
            If getrealImage = True Then
                Return image
            End If
            Try
                ' Falls back to the type's lowest-indexed image and also switches key to it, so
                ' the overlay text below comes from the fallback image's ImageProps entry.
                image = CType(hImageTable(listFirstImages(CInt(arr(0)))), Bitmap).Clone
                key = listFirstImages(CInt(arr(0)))

            Catch exception As Exception
                ' Failures here, such as a non-numeric type part, are reported through
                ' ShowMessage.
                ShowMessage(exception, Nothing, "")
            End Try
        End If
        ' The rotation digit converts directly to the enum: 0 is RotateNoneFlipNone, 1
        ' Rotate90FlipNone, 4 RotateNoneFlipX and 7 Rotate270FlipX.
        Dim Rot As RotateFlipType = CType(arr(2), RotateFlipType)
        If Rot = RotateFlipType.RotateNoneFlipNone Then
        Else
            ' A rotation the image refuses is replaced by the next allowed one. The corrected
            ' value also goes to DrawText, so the text follows the rotated artwork. Example: with
            ' refused rotations 2 and 6, a request for 2 becomes 3.
            Rot = GetValidRotation(arr(0), arr(1), Rot)
            image.RotateFlip(Rot)
        End If

        ' Color.Empty means no recolouring; any other colour replaces exact white pixels.
        If fillcolor.IsEmpty Then
        Else
            image = ReplaceColor(image, fillcolor)
        End If

        ' Text is looked up under the key actually used, after any fallback, with rotation 0.
        If ImageProps.ContainsKey("z" & key) Then
            If ImageProps("z" & key).Text = "" Then
            Else
                image = DrawText(image, Rot, ImageProps("z" & key))
            End If
        End If

        ' This runs after recolouring and text, so any pixel of this exact colour becomes
        ' transparent at that point, including white pixels if the fill colour equals it.
        image.MakeTransparent(Color.FromArgb(255, 174, 201))

        Return image
    End Function

    ''' <summary>
    ''' Draws props.Text onto b in place and returns the same bitmap; the rotation lets DrawString
    ''' move the text anchor to match the rotated image.
    ''' </summary>
    Friend Function DrawText(b As Bitmap, rot As RotateFlipType, props As ImageProp) As Bitmap
        Dim g As System.Drawing.Graphics
        g = System.Drawing.Graphics.FromImage(b)
        DrawString(g, b, props.Point, props.Text, props.Font, rot)
        g.Dispose()
        Return b
    End Function

    ''' <summary>
    ''' Chooses black or white text for a background by luma, using weights 0.299, 0.587 and 0.114.
    ''' Black is returned when 255 minus the luma is below 105, that is when the luma is above 150.
    ''' White (255,255,255) gives black, grey (128,128,128) gives 255 - 128 = 127 and so white, and
    ''' pure red has luma 76 and gets white.
    ''' </summary>
    Public Function IdealTextColor(ByVal bg As Color) As Color
        Dim nThreshold As Integer = 105
        Dim bgDelta As Integer = Convert.ToInt32((bg.R * 0.299) + (bg.G * 0.587) + (bg.B * 0.114))
        Dim foreColor As Color = If((255 - bgDelta) < nThreshold, Color.Black, Color.White)
        Return foreColor
    End Function

    ''' <summary>
    ''' Draws s centred on Center after mapping Center through rotation r, inside a square box, in a
    ''' colour picked for contrast with the pixel under the box centre.
    ''' </summary>
    Public Sub DrawString(ByVal g As System.Drawing.Graphics, ByVal b As Bitmap, ByVal Center As PointF, ByVal s As String, ByVal ft As Font, ByVal r As RotateFlipType)
        ' The measured box is squared on its larger side, so its size is the same at every
        ' rotation; that is also why the Rotate90FlipX case can use Height for the X offset.
        Dim textSize As SizeF = New SizeF(g.MeasureString(s, ft))
        Dim format As StringFormat = New StringFormat()
        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center

        If textSize.Width > textSize.Height Then
            textSize.Height = textSize.Width
        Else
            textSize.Width = textSize.Height
        End If

        ' Single-bit grid-fit rendering draws the glyphs without anti-aliased, blended edge
        ' pixels.
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit

        Dim rect As RectangleF = New RectangleF(Center.X, Center.Y, textSize.Width, textSize.Height)

        ' Maps the unrotated centre into the rotated image, using 32 as the image side, then
        ' subtracts half the box so the text is centred there. Rotate90FlipNone sends (x, y) to
        ' (32 - y, x), and Rotate180FlipNone sends it to (32 - x, 32 - y). Example: centre (10,
        ' 16) with a 16x16 box at 90 degrees gives X = 32 - 16 - 8 = 8 and Y = 10 - 8 = 2.
        Select Case r
            Case RotateFlipType.RotateNoneFlipNone
                rect.X = Center.X - textSize.Width / 2
                rect.Y = Center.Y - textSize.Height / 2
            Case RotateFlipType.Rotate90FlipNone
                rect.X = 32.0F - Center.Y - textSize.Width / 2
                rect.Y = Center.X - textSize.Height / 2
            Case RotateFlipType.Rotate180FlipNone
                rect.X = 32.0F - Center.X - textSize.Width / 2
                rect.Y = 32.0F - Center.Y - textSize.Height / 2
            Case RotateFlipType.Rotate270FlipNone
                rect.X = Center.Y - textSize.Width / 2
                rect.Y = 32.0F - Center.X - textSize.Height / 2
            Case RotateFlipType.RotateNoneFlipX
                rect.X = 32.0F - Center.X - textSize.Width / 2
                rect.Y = Center.Y - textSize.Height / 2
            Case RotateFlipType.Rotate90FlipX
                rect.X = Center.Y - textSize.Height / 2
                rect.Y = Center.X - textSize.Height / 2
            Case RotateFlipType.Rotate180FlipX
                rect.X = Center.X - textSize.Width / 2
                rect.Y = 32.0F - Center.Y - textSize.Height / 2
            Case RotateFlipType.Rotate270FlipX
                rect.X = 32.0F - Center.Y - textSize.Width / 2
                rect.Y = 32.0F - Center.X - textSize.Height / 2
        End Select


        ' Without a bitmap the text is black. Otherwise IdealTextColor picks the colour from the
        ' pixel at the box centre, sampled after any recolouring; GetPixel throws if that centre
        ' lies outside the bitmap.
        If b Is Nothing Then
            g.DrawString(s, ft, Brushes.Black, rect, format)
        Else

            g.DrawString(s, ft, New SolidBrush(Me.IdealTextColor(b.GetPixel(rect.X + textSize.Width / 2, rect.Y + textSize.Width / 2))), rect, format)
        End If


    End Sub

    ''' <summary>
    ''' Per-pixel counterpart of ReplaceColor: sets every exactly white pixel of b to c in place and
    ''' returns b itself.
    ''' </summary>
    Friend Shared Function ReplaceColorOld(b As Bitmap, c As Color) As Bitmap

        For x As Integer = 0 To b.Width - 1
            For y As Integer = 0 To b.Height - 1
                If b.GetPixel(x, y).ToArgb = Color.White.ToArgb Then
                    b.SetPixel(x, y, c)
                End If
            Next
        Next


        Return b
    End Function

    ''' <summary>
    ''' Recolours exact Color.White to c by drawing the bitmap onto itself through an
    ''' ImageAttributes remap table. It returns the same bitmap object, so the caller's input is
    ''' changed as well.
    ''' </summary>
    Friend Shared Function ReplaceColor(b As Bitmap, c As Color) As Bitmap

        Dim bmp As Bitmap = b
        Dim attributes As New ImageAttributes()
        Dim width As Integer = bmp.Width
        Dim height As Integer = bmp.Height
        Dim map As New ColorMap()
        Dim rect As New Rectangle(0, 0, width, height)
        ' OldColor must match a pixel exactly, alpha included, so near-white or semi-transparent
        ' white pixels keep their colour; that is why the (255,255,254) set by AddCustomImage is
        ' left alone.
        map.OldColor = Color.White
        map.NewColor = c
        Dim maps As ColorMap() = {map}
        attributes.SetRemapTable(maps, ColorAdjustType.Bitmap)
        Dim g As System.Drawing.Graphics
        g = System.Drawing.Graphics.FromImage(b)
        g.DrawImage(bmp, rect, 0, 0, width, height, GraphicsUnit.Pixel, attributes)
        g.Dispose()


        Return bmp
    End Function
    ''' <summary>
    ''' Icon-table counterpart of GetImage, with the same key format and first-image fallback. The
    ''' rotation digit is applied as given, with no GetValidRotation check, and there is no
    ''' recolouring, text or transparency step.
    ''' </summary>
    Public Function GetOldImage(ByVal key As String,
                            fillcolor As Color,
                            getrealImage As Boolean) As Bitmap
        Dim image As Bitmap
        Dim arr As String() = SplitKey(key)
        If hOldImageTable.ContainsKey(arr(0) & arr(1) & "0") Then
            image = CType(hOldImageTable(arr(0) & arr(1) & "0"), Bitmap).Clone
        Else
            ' As in GetImage, a True getrealImage returns Nothing for a missing index instead of
            ' substituting the type's first icon.
            If getrealImage = True Then
                Return image
            End If
            ' This lookup is not wrapped in Try, so a type with no icons makes the indexer or the
            ' Clone throw to the caller.
            image = CType(hOldImageTable(listOldFirstImages(CInt(arr(0)))), Bitmap).Clone
        End If

        Dim Rot As RotateFlipType = CType(arr(2), RotateFlipType)
        If Rot = 0 Then
        Else
            ' The digit string converts to RotateFlipType implicitly under Option Strict Off.
            image.RotateFlip(arr(2))
        End If
        Return image
    End Function

    ''' <summary>
    ''' Merges both tables into one SortedList, restoring the "z" and "x" prefixes so keys from the
    ''' two tables cannot collide. The values are the stored bitmaps themselves, not clones.
    ''' </summary>
    Public Function GetAllImages() As SortedList
        Dim AllImages As New SortedList
        For Each k As String In hImageTable.Keys
            AllImages.Add("z" & k, hImageTable(k))
        Next
        For Each k As String In hOldImageTable.Keys
            AllImages.Add("x" & k, hOldImageTable(k))
        Next
        Return AllImages
    End Function

    ''' <summary>
    ''' Returns the rotations refused for a prefixed key such as "z3140". An exact ImageProps match
    ''' wins, a custom PNG with that key has no restrictions, and otherwise the type's first image
    ''' decides. Every ImageProps entry is added under a "z" key, so "x" keys always end with an
    ''' empty list.
    ''' </summary>
    Public Function GetRotations(key As String) As List(Of Integer)
        ' The prefix is stripped before splitting, so arr(0) is the type number used by the
        ' fallback lookups.
        Dim arr As String() = SplitKey(key.Substring(1))
        If ImageProps.ContainsKey(key) Then
            Return ImageProps(key).BadRotations
        Else

            Try
                ' Replace strips the "z" to form the custom file name. This check runs before the
                ' fallback, so a custom image at any index can take every rotation.
                If File.Exists(My.Application.Info.DirectoryPath & "\Custom Junction Images\" & key.Replace("z", "") & ".png") Then
                    Return New List(Of Integer)
                Else
                    Dim ReplaceWith As String = ""
                    If key.StartsWith("x") Then
                        If ImageProps.ContainsKey("x" & listOldFirstImages(CInt(arr(0)))) Then
                            Return ImageProps("x" & listOldFirstImages(CInt(arr(0)))).BadRotations
                        Else
                            Return New List(Of Integer)
                        End If
                    Else
                        ' Hashtable returns Nothing for a type with no images, which makes the key
                        ' just "z"; that is not in ImageProps, so the result is an empty list.
                        If ImageProps.ContainsKey("z" & listFirstImages(CInt(arr(0)))) Then
                            Return ImageProps("z" & listFirstImages(CInt(arr(0)))).BadRotations
                        Else
                            Return New List(Of Integer)
                        End If
                    End If

                End If
            Catch exception As Exception
                ' Any failure, such as CInt on a non-numeric type, also yields an empty list,
                ' meaning no rotation is refused.
                Return New List(Of Integer)
            End Try
        End If

    End Function

    ''' <summary>
    ''' Returns the overlay text for a prefixed key and sets pt and fnt from the same ImageProps
    ''' entry. It uses the same exact-match-then-first-image lookup as GetRotations, without the
    ''' custom-file check. When no entry is found, "" is returned and pt and fnt keep the values the
    ''' caller passed in.
    ''' </summary>
    Public Function GetText(key As String,
                            ByRef pt As PointF,
                            ByRef fnt As Font) As String
        Dim arr As String() = SplitKey(key.Substring(1))
        If ImageProps.ContainsKey(key) Then
            pt = ImageProps(key).Point
            fnt = ImageProps(key).Font
            Return ImageProps(key).Text
        Else

            Try

                Dim ReplaceWith As String = ""
                ' "x" keys fall back through listOldFirstImages, and all others through
                ' listFirstImages.
                If key.StartsWith("x") Then
                    If ImageProps.ContainsKey("x" & listOldFirstImages(CInt(arr(0)))) Then
                        pt = ImageProps("x" & listOldFirstImages(CInt(arr(0)))).Point
                        fnt = ImageProps("x" & listOldFirstImages(CInt(arr(0)))).Font
                        Return ImageProps("x" & listOldFirstImages(CInt(arr(0)))).Text
                    Else
                        Return ""
                    End If
                Else
                    If ImageProps.ContainsKey("z" & listFirstImages(CInt(arr(0)))) Then
                        pt = ImageProps("z" & listFirstImages(CInt(arr(0)))).Point
                        fnt = ImageProps("z" & listFirstImages(CInt(arr(0)))).Font
                        Return ImageProps("z" & listFirstImages(CInt(arr(0)))).Text
                    Else
                        Return ""
                    End If
                End If


            Catch exception As Exception
                ' A failure such as CInt on a non-numeric type returns "" with pt and fnt
                ' unchanged.
                Return ""
            End Try

        End If

    End Function

    ''' <summary>
    ''' Returns CurrentRotation if the image allows it. Otherwise it walks forward through the cycle
    ''' 0, 1, 2, 3, 4, 7, 6, 5 of RotateFlipType values until an allowed one turns up. Example: with
    ''' 2 and 6 refused, a request for 2 is refused, becomes 3, and 3 is returned. After eight
    ''' refusals it returns RotateNoneFlipNone, so an image refusing every rotation still gets a
    ''' value.
    ''' </summary>
    Public Function GetValidRotation(jcttype As Integer, index As Integer, CurrentRotation As RotateFlipType) As RotateFlipType
        Dim ret As RotateFlipType
        Dim img As String = "z"
        ' The classic icon style checks "x" keys, for which GetRotations returns an empty list, so
        ' the requested rotation passes unchanged.
        If ComponentData.WorkspacePref.JctIconStyle = ComponentData.JctIconStyleEnum.jcticonstyleClassic Then
            img = "x"
        End If


        Dim brk As Boolean
        Dim ctr As Integer = 0
        Do Until brk = True
            ' The key is rebuilt with the type unpadded and the index padded to two digits, so (3,
            ' 14) gives "z3140" and (20, 1) gives "z20010"; GetRotations is reached through
            ' JunctionImages rather than Me.
            If JunctionImages.GetRotations(img & Format(jcttype, "0") & Format(index, "00") & "0").Contains(CurrentRotation) Then


                Select Case CurrentRotation
                    Case RotateFlipType.RotateNoneFlipNone
                        CurrentRotation = RotateFlipType.Rotate90FlipNone

                    Case RotateFlipType.Rotate90FlipNone
                        CurrentRotation = RotateFlipType.Rotate180FlipNone

                    Case RotateFlipType.Rotate180FlipNone
                        CurrentRotation = RotateFlipType.Rotate270FlipNone

                    Case RotateFlipType.Rotate270FlipNone
                        CurrentRotation = RotateFlipType.RotateNoneFlipX

                    Case RotateFlipType.RotateNoneFlipX
                        CurrentRotation = RotateFlipType.Rotate270FlipX

                    Case RotateFlipType.Rotate270FlipX
                        CurrentRotation = RotateFlipType.Rotate180FlipX

                    Case RotateFlipType.Rotate180FlipX
                        CurrentRotation = RotateFlipType.Rotate90FlipX

                    Case RotateFlipType.Rotate90FlipX
                        CurrentRotation = RotateFlipType.RotateNoneFlipNone
                    Case Else
                        CurrentRotation = RotateFlipType.RotateNoneFlipNone
                End Select
            Else

                ret = CurrentRotation
                Exit Do
            End If

            ' The counter caps the walk at eight candidates, one for each RotateFlipType value.
            ctr = ctr + 1
            If ctr > 7 Then


                ret = RotateFlipType.RotateNoneFlipNone
                Exit Do
            End If
        Loop
        Return ret
    End Function

    ''' <summary>
    ''' Steps to the next allowed rotation after CurrentRotation in the cycle 0, 1, 2, 3, 4, 7, 6, 5
    ''' and back to 0, skipping refused ones. It advances before its first check, so the current
    ''' rotation comes back only if every other one is refused. Example: for an image refusing 2 and
    ''' 6, from 1 it tries 2, which is refused, and returns 3. If all eight candidates are refused,
    ''' it returns RotateNoneFlipNone.
    ''' </summary>
    Public Function GetNextRotation(jcttype As Integer, index As Integer, CurrentRotation As RotateFlipType) As RotateFlipType
        Dim ret As RotateFlipType
        Dim img As String = "z"
        If ComponentData.WorkspacePref.JctIconStyle = ComponentData.JctIconStyleEnum.jcticonstyleClassic Then
            img = "x"
        End If

        Dim brk As Boolean
        Dim ctr As Integer = 0
        Do Until brk = True
            ' A value outside 0 to 7 restarts at RotateNoneFlipNone, which is then checked like
            ' any other candidate.
            Select Case CurrentRotation
                Case RotateFlipType.RotateNoneFlipNone
                    CurrentRotation = RotateFlipType.Rotate90FlipNone

                Case RotateFlipType.Rotate90FlipNone
                    CurrentRotation = RotateFlipType.Rotate180FlipNone

                Case RotateFlipType.Rotate180FlipNone
                    CurrentRotation = RotateFlipType.Rotate270FlipNone

                Case RotateFlipType.Rotate270FlipNone
                    CurrentRotation = RotateFlipType.RotateNoneFlipX

                Case RotateFlipType.RotateNoneFlipX
                    CurrentRotation = RotateFlipType.Rotate270FlipX

                Case RotateFlipType.Rotate270FlipX
                    CurrentRotation = RotateFlipType.Rotate180FlipX

                Case RotateFlipType.Rotate180FlipX
                    CurrentRotation = RotateFlipType.Rotate90FlipX

                Case RotateFlipType.Rotate90FlipX
                    CurrentRotation = RotateFlipType.RotateNoneFlipNone
                Case Else
                    CurrentRotation = RotateFlipType.RotateNoneFlipNone
            End Select

            If JunctionImages.GetRotations(img & Format(jcttype, "0") & Format(index, "00") & "0").Contains(CurrentRotation) Then
            Else
                ret = CurrentRotation
                Exit Do
            End If

            ctr = ctr + 1
            If ctr > 7 Then
                ret = RotateFlipType.RotateNoneFlipNone
                Exit Do
            End If
        Loop

        Return ret

    End Function

    ''' <summary>
    ''' Mirror of GetNextRotation that walks the cycle backwards: 0, 5, 6, 7, 4, 3, 2, 1 and back to
    ''' 0. Example: for an image refusing 2 and 6, from 3 it tries 2, which is refused, and returns
    ''' 1; from 0 it returns 5.
    ''' </summary>
    Public Function GetPrevRotation(jcttype As Integer, index As Integer, CurrentRotation As RotateFlipType) As RotateFlipType
        Dim ret As RotateFlipType
        Dim img As String = "z"
        If ComponentData.WorkspacePref.JctIconStyle = ComponentData.JctIconStyleEnum.jcticonstyleClassic Then
            img = "x"
        End If


        Dim brk As Boolean
        Dim ctr As Integer = 0
        Do Until brk = True

            Select Case CurrentRotation
                Case RotateFlipType.Rotate90FlipX
                    CurrentRotation = RotateFlipType.Rotate180FlipX

                Case RotateFlipType.Rotate180FlipX
                    CurrentRotation = RotateFlipType.Rotate270FlipX

                Case RotateFlipType.Rotate270FlipX
                    CurrentRotation = RotateFlipType.RotateNoneFlipX

                Case RotateFlipType.RotateNoneFlipX
                    CurrentRotation = RotateFlipType.Rotate270FlipNone

                Case RotateFlipType.Rotate270FlipNone
                    CurrentRotation = RotateFlipType.Rotate180FlipNone

                Case RotateFlipType.Rotate180FlipNone
                    CurrentRotation = RotateFlipType.Rotate90FlipNone

                Case RotateFlipType.Rotate90FlipNone
                    CurrentRotation = RotateFlipType.RotateNoneFlipNone

                Case RotateFlipType.RotateNoneFlipNone
                    CurrentRotation = RotateFlipType.Rotate90FlipX
                Case Else
                    CurrentRotation = RotateFlipType.RotateNoneFlipNone
            End Select


            ' Uses the same refusal check and eight-candidate limit as GetNextRotation.
            If JunctionImages.GetRotations(img & Format(jcttype, "0") & Format(index, "00") & "0").Contains(CurrentRotation) Then
            Else
                ret = CurrentRotation
                Exit Do
            End If

            ctr = ctr + 1
            If ctr > 7 Then
                ret = RotateFlipType.RotateNoneFlipNone
                Exit Do
            End If
        Loop
        Return ret
    End Function

End Class
