''' <summary>
''' Counts minutes between auto-saves. The counter is reset only when a save is started or skipped
''' for an untitled project.
''' </summary>
Friend Class AutoSave
    Dim mvarNumMinutes As Integer
    Dim mvarNumMinuesToAutoSave As Integer
    Friend AutoSaveStarted As Boolean

    Private Sub Class_Initialize_Renamed()
        ' Caution: The Class_Initialize event is not raised automatically when a class is created
        ' in Visual Basic. If you need any code executed during creation of the class, it can be
        ' put in the Sub Main procedure (or in a procedure called by it).

        mvarNumMinutes = 0
        mvarNumMinuesToAutoSave = 10
    End Sub

    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Friend Sub Increment()
        mvarNumMinutes = mvarNumMinutes + 1
        ' While a save is already running, the counter keeps climbing, so the next tick after the
        ' worker finishes saves straight away.
        If mvarNumMinutes >= mvarNumMinuesToAutoSave And DemoType = 0 And Not ViewerVersion Then
            If Not AutoSaveStarted And Not FORMMDI.AutoSave_BackgroundWorker.IsBusy Then
                AutoSaveStarted = True

                ' An untitled project is never auto-saved, but the counter still resets.
                ' AutoSaveStarted is left True, so later ticks skip saving until it is cleared.
                If ToUpperAFT(ProjectName).Trim = "UNTITLED" Then GoTo ResetCounter
                FORMMDI.AutoSaveThreadInProgress = True
                CloseMSOutputFiles()
                TransOutFile.CloseFile(False)

                FORMMDI.displayStatus("Auto saving model...")

                FORMMDI.AutoSave_BackgroundWorker.RunWorkerAsync()
ResetCounter:
                mvarNumMinutes = 0
            End If
        End If
    End Sub

    Friend Sub StartAutoSave()
        If DemoType = 0 Then
            mvarNumMinutes = 0
            FORMMDI.TIM_AutoSave.Enabled = True
        Else
            mvarNumMinutes = 0
            FORMMDI.TIM_AutoSave.Enabled = False
        End If
    End Sub
    Friend Sub StopAutoSave()
        Try
            mvarNumMinutes = 0
            FORMMDI.TIM_AutoSave.Enabled = False
        Catch ex As Exception

        End Try

    End Sub

    Friend Property NumMinuesToAutoSave() As Integer
        Get
            NumMinuesToAutoSave = mvarNumMinuesToAutoSave
        End Get
        Set(ByVal Value As Integer)
            ' Only 1 to 59 is accepted. Any other value, such as 0 or 60, becomes 10, and 10 is
            ' written back to the preferences.
            If Value > 0 And Value < 60 Then
                mvarNumMinuesToAutoSave = Value
            Else
                mvarNumMinuesToAutoSave = 10
                GeneralPref.AutoSaveMinutes = mvarNumMinuesToAutoSave
            End If
        End Set
    End Property
End Class
