Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class Bookmark
    '******************************************************************************************************
    '* Name: Bookmarks.cls (the bookmark class)
    '* Date: 11/4/04
    '* Purpose: The purpose of this class is to save pointers to
    '*          certain Worspace Objects (junctions and pipes) so that
    '*          we easliy view them by clicking the "next bookmark" or
    '*          "last bookmark" butons.
    '* HISTORY:
    '******************************************************************************************************
    Private mvarNumBookmarks As Integer
    Private mvarBookmarkTag() As Integer
    Private mvarBookmarkObjType() As Integer 'Type of Ojbect see: ObjTypeEnum - commondeclerations.mod
    Private mvarCurrentBookmarkIndex As Integer
    Friend Sub AddBookmark(ByRef NewTag As Integer, ByRef NewObjType As Integer)

        '******************************************************************************************************
        '* Name: AddBookmark
        '* Date: 11/4/04
        '* Purpose: Adds an object bookmark to the list (also eliminates duplicates)
        '* HISTORY:
        '******************************************************************************************************

        'Correcting a problem with bookmarks being added more than once if the user clicks the bookmark
        'buttons repeatedly without adding an object bookmark - to the list.
        'Corrected in .cls, .frm and .bas

        If EXE_Mode Then On Error Resume Next

        Dim I As Integer

        ' A bookmark counts as a duplicate only when both tag and object type match. A junction
        ' and a pipe with the same tag are kept as two bookmarks.
        For I = 1 To Me.mvarNumBookmarks
            If mvarBookmarkTag(I) = NewTag Then
                If mvarBookmarkObjType(I) = NewObjType Then Exit Sub
            End If
        Next I
        mvarNumBookmarks += 1
        ' The arrays are used from index 1. Element 0 is never filled, so the upper bound always
        ' equals the bookmark count.
        ReDim Preserve mvarBookmarkTag(mvarNumBookmarks), mvarBookmarkObjType(mvarNumBookmarks)
        mvarBookmarkTag(mvarNumBookmarks) = NewTag
        mvarBookmarkObjType(mvarNumBookmarks) = NewObjType
    End Sub

    Default Friend ReadOnly Property BookmarkTag(ByVal Index As Integer) As Integer
        Get

            '******************************************************************************************************
            '* Name: property BookmarkTag(Index)
            '* Date: 11/4/04
            '* Purpose: Returns Bookmark Tag at a given index
            '* HISTORY:
            '******************************************************************************************************

            If EXE_Mode Then On Error Resume Next

            ' Any index outside 1 to the count, including 0, returns 0 instead of raising an
            ' error.
            If Index > 0 And Index <= Me.mvarNumBookmarks Then
                BookmarkTag = mvarBookmarkTag(Index)
            Else
                BookmarkTag = 0
            End If
        End Get
    End Property
    Friend ReadOnly Property BookmarkObjType(ByVal Index As Integer) As Integer
        Get

            '******************************************************************************************************
            '* Name: property BookmarkObjType(Index)
            '* Date: 11/4/04
            '* Purpose: Returns Bookmark ObjType at a given index
            '* HISTORY:
            '******************************************************************************************************

            If EXE_Mode Then On Error Resume Next

            ' Any index outside 1 to the count returns 0, which matches neither object type tested
            ' in CycleBookmark.
            If Index > 0 And Index <= Me.mvarNumBookmarks Then
                BookmarkObjType = mvarBookmarkObjType(Index)
            Else
                BookmarkObjType = 0
            End If
        End Get
    End Property
    Friend ReadOnly Property NumBookmarks() As Integer
        Get

            '******************************************************************************************************
            '* Name:Property NumBookmarks
            '* Date: 11/4/04
            '* Purpose:Return the number of bookmarks
            '* HISTORY:
            '******************************************************************************************************

            NumBookmarks = mvarNumBookmarks
        End Get
    End Property
    Friend Sub ChangeBookmarkTag(ByRef OldTag As Integer, ByRef NewTag As Integer, ByRef ObjType As Integer)

        '******************************************************************************************************
        '* Name: ChangeBookmarkTag
        '* Date: 11/4/04
        '* Purpose: Changes an existing bookmark tag to a new tag
        '* HISTORY:
        '******************************************************************************************************

        Dim ModelIndex As Integer
        If EXE_Mode Then On Error Resume Next

        ModelIndex = GetBookmarkIndex(OldTag, ObjType)
        ' If the old tag and type are not bookmarked, nothing changes. Only the tag is replaced,
        ' and the position in the list stays the same.
        If ModelIndex <= 0 Or ModelIndex > Me.mvarNumBookmarks Then Exit Sub
        mvarBookmarkTag(ModelIndex) = NewTag
    End Sub
    Friend Sub ClearAllBookmarks()

        '******************************************************************************************************
        '* Name:Sub ClearAllBookmarks
        '* Date: 11/4/04
        '* Purpose: Clears all bookmarks
        '* HISTORY:
        '******************************************************************************************************

        If EXE_Mode Then On Error Resume Next

        ' The current cycle index is not reset here, only the list and its count.
        mvarBookmarkTag = Nothing
        mvarBookmarkObjType = Nothing
        mvarNumBookmarks = 0
    End Sub
    Friend Sub CycleBookmark(ByRef Direction As Integer)

        '******************************************************************************************************
        '* Name: Sub CycleBookmark(Direction)
        '* Date: 12/14/04
        '* Purpose: Cycles through the bookmarks (either forward or backward), selecting any bookmarked objects that are
        '*          currently at the correct pan/zoom.  This is the primary code to cycle bookmarks used by FormWorkspace.frm
        '*          when the cycle bookmark buttons are pressed.
        '* Arguments:  Direction (integr):  If less than or eqaul to zero - cycle bookmarks backwards
        '*                                  if greater than zero - cycle bookmarks forwards.
        '*
        '* HISTORY:
        '******************************************************************************************************


        Dim BookmarkIndex, StartIndex, ObjIndex As Integer
        Dim SavePanZoomFlag, FirstBookmarkObj As Boolean

        If EXE_Mode Then On Error Resume Next

        SavePanZoomFlag = False
        If mvarCurrentBookmarkIndex > mvarNumBookmarks Then mvarCurrentBookmarkIndex = 0
        StartIndex = mvarCurrentBookmarkIndex
        FirstBookmarkObj = False
        ' The loop always runs at least once because FirstBookmarkObj starts False. It ends when
        ' the index comes back round to StartIndex, so if every bookmarked object has been
        ' deleted, one full pass is made and nothing is selected.
        Do Until StartIndex = mvarCurrentBookmarkIndex And FirstBookmarkObj
            If Direction > 0 Then
                'Cycle forward throught list of bookmarks (routine knows when
                'to wrap back to begining if called repeatedly)
                BookmarkIndex = NextBookmark()
            Else
                'Cycle back through the list of bookmarks (routine knows when
                'to wrap to end of list if called repeatedly)
                BookmarkIndex = PreviousBookmark()
            End If

            If BookmarkIndex = 0 Then Exit Sub 'We found a bad bookmark - exit the sub
            ' When no bookmark had been visited yet, the current index was 0. The last index of
            ' the pass in this direction becomes the stopping point instead, otherwise the loop
            ' would never come back to 0 and would not end.
            If StartIndex = 0 Then
                StartIndex = If(Direction > 0, mvarNumBookmarks, 1)
            End If
            FirstBookmarkObj = True
            'The test object is a junction - get its jcnindex so we can zoom/pan to it
            'If it is zero, then the junction no longer exists in the model so cycle to the
            'next bookmark object.

            If mvarBookmarkObjType(BookmarkIndex) = ObjTypeEnum.JctTag Then 'We found a junction bookmark
                ObjIndex = JctIndexFromTag(mvarBookmarkTag(BookmarkIndex))
                ' An index of 0 means the tag was not found in the model, so this bookmark is
                ' skipped rather than selected.
                If ObjIndex = 0 Then GoTo NextBookmark 'Currently deleted

                SelectObjectGraphics((ObjIndex), SavePanZoomFlag)

            ElseIf mvarBookmarkObjType(BookmarkIndex) = ObjTypeEnum.PipeTag Then 'We found a pipe bookmark

                ObjIndex = PipeIndexFromTag(mvarBookmarkTag(BookmarkIndex))
                If ObjIndex = 0 Then GoTo NextBookmark 'Currently deleted

                ' Pipes are passed as a negative index and junctions as a positive one, so the
                ' sign tells SelectObjectGraphics which kind of object it gets.
                SelectObjectGraphics((-ObjIndex), SavePanZoomFlag)

            Else
                ' A bookmark of any other object type ends the cycle without selecting anything.
                Exit Sub
            End If


            'Finally - set the workspace view and select the currently referenced object
            FORMWorkspace.SaveLastWorkspaceView((False))
            FORMWorkspace.SaveLastViewFlag = False
            ChangeWorkspaceCenter(ObjSelectEnum.ObjSelectWorkspaceSelected)

            'Save the currently selected object so it can be recalled with the F8 key
            FORMWorkspace.SaveLastViewFlag = False
            ' SavePanZoomFlag starts False, so SetSelectedArrays runs only if it is True after the
            ' selection call.
            If SavePanZoomFlag Then SetSelectedArrays()

            ' Only the first bookmark with an existing object is shown per call.
            Exit Sub
' A bookmark whose object no longer exists jumps here to try the next one in the same direction.
NextBookmark:
        Loop

    End Sub
    Friend Sub FillBookmarkList(ByRef LocalList As RENVEVIAListBox)

        '******************************************************************************************************
        '* Name:Sub FillBookmarkList
        '* Date: 12/15/04
        '* Purpose: Fills the bookmark (summary) list in the bookmark screen (frmsetbookmark)
        '* HISTORY:
        '******************************************************************************************************

        Dim ObjIndex As Integer
        Dim Index As Integer

        If EXE_Mode Then On Error Resume Next
        With LocalList
            ' BindStart and BindEnd run before any items are added. Everything added afterwards
            ' comes from the loop below.
            .BindStart()
            .BindEnd()

            ' Each row reads as J or P, the tag, a tab, then the object name.
            For Index = 1 To mvarNumBookmarks
                Select Case mvarBookmarkObjType(Index)
                    Case ObjTypeEnum.JctTag

                        If JctTagRegister.IsTagInCurrentScenario(mvarBookmarkTag(Index)) Then
                            ObjIndex = JctIndexFromTag(mvarBookmarkTag(Index))
                            ' The item data is the bookmark's own index, not its row in the list.
                            ' Bookmarks whose objects are not in the current scenario are left
                            ' out, so rows and indexes can differ.
                            .RENVEVIAListAdd(("J" & CommonStrings.ToSTR(mvarBookmarkTag(Index)) & Chr(9) & JctObj(ObjIndex).Name), Index)
                        End If
                    Case ObjTypeEnum.PipeTag
                        If PipeTagRegister.IsTagInCurrentScenario(mvarBookmarkTag(Index)) Then
                            ObjIndex = PipeIndexFromTag(mvarBookmarkTag(Index))
                            .RENVEVIAListAdd(("P" & CommonStrings.ToSTR(mvarBookmarkTag(Index)) & Chr(9) & PipeObj(ObjIndex).Name), Index)
                        End If

                End Select
            Next Index
        End With

    End Sub
    Friend Function GetBookmarkIndex(ByRef FindTag As Integer, ByRef ObjType As Integer) As Integer

        '******************************************************************************************************
        '* Name:function GetBookmarkIndex
        '* Date: 12/15/04
        '* Purpose: Finds index of tag associated with bookmark (if exists)
        '* HISTORY:
        '******************************************************************************************************

        Dim Index As Integer

        If EXE_Mode Then On Error Resume Next

        GetBookmarkIndex = 0
        ' Returns the first match on both tag and type, or 0 when there is none.
        For Index = 1 To mvarNumBookmarks
            If mvarBookmarkTag(Index) = FindTag Then
                If ObjType = mvarBookmarkObjType(Index) Then
                    GetBookmarkIndex = Index
                    Exit Function
                End If
            End If
        Next Index

    End Function
    Private Function NextBookmark() As Integer
        '******************************************************************************************************
        '* Name: NextBookmark
        '* Date: 12/14/04
        '* Purpose: Changes the value of CurrentBookmarkIndex to the next bookmark index.
        '*          If it is currently at the last bookmark index, it wraps around to the first bookmark index.
        '*          Called by subs and functions that cycle through the bookmark list (ForwardBookmark,
        '*          CycleBookmarks, etc).
        '* HISTORY:
        '******************************************************************************************************
        '*
        '*

        If EXE_Mode Then On Error Resume Next

        ' An empty list forces the index to 0. CycleBookmark treats that as the signal to stop.
        If mvarNumBookmarks = 0 Then
            mvarCurrentBookmarkIndex = 0
        Else
            ' From index 0 this gives 1. With 3 bookmarks, stepping past 3 wraps to 1.
            mvarCurrentBookmarkIndex = mvarCurrentBookmarkIndex + 1
            If mvarCurrentBookmarkIndex > mvarNumBookmarks Then  'Wraps around at end
                mvarCurrentBookmarkIndex = 1
            End If
        End If
        NextBookmark = mvarCurrentBookmarkIndex
    End Function
    Private Function PreviousBookmark() As Integer
        '******************************************************************************************************
        '* Name: PreviousBookmark
        '* Date: 12/14/04
        '* Purpose: Changes the value of CurrentBookmarkIndex to the prvious bookmark index.
        '*          If it is currently at the first bookmark index, it wraps around to the last bookmark index.
        '*          Called by subs and functions that cycle through the bookmark list (ForwardBookmark,
        '*          CycleBookmarks, etc).
        '* HISTORY:
        '******************************************************************************************************

        If EXE_Mode Then On Error Resume Next

        If mvarNumBookmarks = 0 Then
            mvarCurrentBookmarkIndex = 0
        Else
            ' From index 0 this gives -1, which wraps to the last bookmark. With 3 bookmarks,
            ' stepping back from 1 gives 3.
            mvarCurrentBookmarkIndex = mvarCurrentBookmarkIndex - 1
            If mvarCurrentBookmarkIndex < 1 Then  'Wraps around at end
                mvarCurrentBookmarkIndex = mvarNumBookmarks
            End If
        End If
        PreviousBookmark = mvarCurrentBookmarkIndex
    End Function
    Friend Sub RemoveBookmark(ByRef RemoveTag As Integer, ByRef ObjType As Integer)

        '******************************************************************************************************
        '* Name: Sub RemoveBookmark
        '* Date: 11/4/04
        '* Purpose: Removes an object bookmark from the list
        '* HISTORY:
        '******************************************************************************************************

        Dim RemoveIndex, Index As Integer
        If EXE_Mode Then On Error Resume Next

        ' An ObjType of 0 means RemoveTag holds a list index, such as the item data set by
        ' FillBookmarkList, rather than an object tag.
        If ObjType = 0 Then
            RemoveIndex = RemoveTag
        Else
            RemoveIndex = GetBookmarkIndex(RemoveTag, ObjType)
        End If

        If RemoveIndex <= 0 Or RemoveIndex > Me.mvarNumBookmarks Then Exit Sub
        ' Later entries shift down one place to close the gap. With 4 bookmarks, removing index 2
        ' moves 3 to 2 and 4 to 3, leaving 3.
        For Index = RemoveIndex + 1 To mvarNumBookmarks
            mvarBookmarkTag(Index - 1) = mvarBookmarkTag(Index)
            mvarBookmarkObjType(Index - 1) = mvarBookmarkObjType(Index)
        Next Index
        mvarNumBookmarks -= 1
        ReDim Preserve mvarBookmarkTag(mvarNumBookmarks)
        ReDim Preserve mvarBookmarkObjType(mvarNumBookmarks)

    End Sub
    Friend Sub SaveAllBookmarks(ByRef StreamWriter As System.IO.StreamWriter)

        '******************************************************************************************************
        '* Name:Sub SaveScenario
        '* Date: 11/4/04
        '* Purpose: Saves all bookmars to save file
        '* HISTORY:
        '******************************************************************************************************


        Dim Index As Integer
        Dim StrLine As String
        If EXE_Mode Then On Error Resume Next


        ' With no bookmarks the whole section is left out. On reading, a missing count gives an
        ' empty list.
        If mvarNumBookmarks = 0 Then Exit Sub

        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[BOOKMARKS]")
        StreamWriter.WriteLine("NumberOfBookmarks =" & CommonStrings.ToSTR(mvarNumBookmarks))
        For Index = 1 To mvarNumBookmarks

            StrLine = "Bookmark " & CommonStrings.ToSTR(Index) & " =" & mvarBookmarkTag(Index) & "," & mvarBookmarkObjType(Index)
            ' Each line has the form "Bookmark 3 =<tag>,<type>", numbered from 1 in list order.
            StreamWriter.WriteLine("Bookmark " & CommonStrings.ToSTR(Index) & " =" & mvarBookmarkTag(Index) & "," & mvarBookmarkObjType(Index))

        Next Index

    End Sub
    Friend Sub ReadAllBookmarks(ByRef FileNum As Integer, ByRef ErrLocation As String)

        '******************************************************************************************************
        '* Name:Sub ReadAllBookmarks
        '* Date: 11/4/04
        '* Purpose: Reads all bookmars from save file
        '* HISTORY:
        '******************************************************************************************************

        Dim InTag, ObjTypeLocal As Integer
        Dim Index, Chars As Integer
        Dim InLine As String = ""

        If EXE_Mode Then On Error Resume Next

        Chars = 0
        ErrLocation = ""

        Dim NumTotal As Integer

        Dim Separator As Integer

        Dim SepType, NumRead As Integer

        NumTotal = 0

        ' Existing bookmarks are cleared before reading, so the file replaces the list rather than
        ' adding to it.
        ClearAllBookmarks()

        Dim Description As String

        'Get all bookmarks from input file
        Description = "NumberOfBookmarks"
        Call GetInputLine(Description, Chars, InLine, ErrLocation)
        ' If the count line is missing, nothing is read and the list stays empty.
        If Chars > 0 Then
            NumTotal = CommonNumbers.CInteger(InLine)
        End If

        For Index = 1 To NumTotal

            Description = "Bookmark " & CommonStrings.ToSTR(Index)

            Call GetInputLine(Description, Chars, InLine, ErrLocation)

            ' A missing Bookmark line is skipped, and the following entries are still read.
            If Chars > 0 Then
                ' The tag is read first and the type second, matching the order SaveAllBookmarks
                ' writes them.
                NumRead = 1
                Call GetIntegerData(InLine, NumRead, SepType, InTag, Separator)

                Call GetIntegerData(InLine, NumRead, SepType, ObjTypeLocal, Separator)
                ' Entries go through AddBookmark, so duplicate lines in the file are dropped. The
                ' final count can be lower than NumberOfBookmarks.
                AddBookmark(InTag, ObjTypeLocal)

            End If

        Next Index

    End Sub

    Private Sub Class_Initialize_Renamed()
        mvarNumBookmarks = 0
        mvarCurrentBookmarkIndex = 0
    End Sub
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()

        '******************************************************************************************************
        '* Name:Sub Class_Terminate
        '* Date: 11/4/04
        '* Purpose: none
        '* HISTORY:
        '******************************************************************************************************

        If EXE_Mode Then On Error Resume Next

        ' Releases the arrays when the object is finalized.
        mvarBookmarkTag = Nothing
        mvarBookmarkObjType = Nothing
        mvarNumBookmarks = 0
    End Sub
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
End Class
