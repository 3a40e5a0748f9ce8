' Reacts to clicks on the startup form's resource links and checks online for release information.
' OpenResourcesLink picks its action by the clicked control's Name, then opens a help entry, calls
' a main-window menu routine or starts a web address. The release check runs on a background
' worker: DoWork asks a web service for application info and stores it in the shared Notifications
' field, and RunWorkerCompleted later reads that field to choose a release status for
' Arrange_ResourcesPanel. The retry button restarts this cycle.
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports CodeBase.GarveTra


Partial Friend Class StartupControl_Form
    Inherits System.Windows.Forms.Form

#Region " Open Resources Window Links "


    Private Sub OpenResourcesLink(sender As Object, e As EventArgs)

        ' sender is read late-bound by Name. Each matched branch exits at once, and a name
        ' matching no label does nothing.
        If sender.Name = LLBL_NewFeatures.Name Then
            HelpSource.HelpLinks(HelpSource.HelpEnum.NewInThisVersion).OpenHelpFile()
            Exit Sub
        End If

        If sender.Name = LLBL_OutdatedVersion.Name Then
            FORMMDI.MNU_HelpWebLatestRelease()
            Exit Sub
        End If

        If sender.Name = LLBL_ReleaseNotes.Name Then

            ' Failures to start the browser are swallowed, so a click with no usable browser just
            ' does nothing.
            Try
                Process.Start("https://docs.vendor.example/arrow11/Release-Notes.html")
            Catch ex As Exception
            End Try

            Exit Sub
        End If

        If sender.Name = LLBL_QuickStartEnglish.Name Then
            FORMMDI.MNU_HelpQuickStartGuide(unitsystemEnum.unitsystemEnglish)
            Exit Sub
        End If

        If sender.Name = LLBL_QuickStartSI.Name Then
            FORMMDI.MNU_HelpQuickStartGuide(unitsystemEnum.unitsystemSI)
            Exit Sub
        End If

        If sender.Name = LLBL_QSVideo.Name Then
            LaunchWebVideos(unitsystemEnum.unitsystemBoth)
            Exit Sub
        End If

        If sender.Name = LLBL_ExamplesUS.Name Then
            HelpSource.HelpLinks(HelpSource.HelpEnum.Examples_Overview).OpenHelpFile()
            Exit Sub
        End If

        If sender.Name = LLBL_ExamplesMetric.Name Then
            ' The metric overview address is rewritten for app numbers 1, 6, 9 and 20 only. For
            ' any other number the entry keeps whatever address it already holds before being
            ' opened.
            If GetAppNumber("") = 1 Then
                HelpSource.HelpLinks(HelpSource.HelpEnum.Examples_Overview_Metric).URL = "https://docs.vendor.example/fathom14metric/Examples/Overview.html"
            ElseIf GetAppNumber("") = 6 Then
                HelpSource.HelpLinks(HelpSource.HelpEnum.Examples_Overview_Metric).URL = "https://docs.vendor.example/arrow11metric/Examples/Overview.html"
            ElseIf GetAppNumber("") = 9 Then
                HelpSource.HelpLinks(HelpSource.HelpEnum.Examples_Overview_Metric).URL = "https://docs.vendor.example/impulse11metric/Examples/Overview.html"
            ElseIf GetAppNumber("") = 20 Then
                HelpSource.HelpLinks(HelpSource.HelpEnum.Examples_Overview_Metric).URL = "https://docs.vendor.example/xstream4metric/Examples/Overview.html"
            End If
            HelpSource.HelpLinks(HelpSource.HelpEnum.Examples_Overview_Metric).OpenHelpFile()
            Exit Sub
        End If

        If sender.Name = LLBL_VideoTutorials.Name Then

            Try
                ' AppName is joined into the address as is, with no escaping.
                Process.Start("https://www.vendor.example/products/" + AppName + "/resources")
            Catch ex As Exception
            End Try
            Exit Sub
        End If

        If sender.Name = LLBL_CaseStudies.Name Then

            Try
                Process.Start("https://www.vendor.example/customer-stories#products=" + AppName)
            Catch ex As Exception
            End Try
            Exit Sub
        End If

        If sender.Name = LLBL_TipsAndTricks.Name Then

            Try
                Process.Start("https://www.vendor.example/resources#products=" + AppName + "&resourceTypes=Tips+and+Tricks")
            Catch ex As Exception
            End Try
            Exit Sub
        End If

        If sender.Name = LLBL_TrainingSeminars.Name Then

            Try
                ' This address uses a fixed product list and does not depend on AppName.
                Process.Start("https://www.vendor.example/events#products=Arrow%2CFathom%2CImpulse%2CxStream&eventTypes=Training+Seminar%2CUser+Meeting%2CWebinar")
            Catch ex As Exception
            End Try
            Exit Sub
        End If

        If sender.Name = LLBL_Webinars.Name Then

            Try
                ' As the last branch, it needs no Exit Sub.
                Process.Start("https://www.vendor.example/resources#products=" + AppName + "&resourceTypes=Webinar")
            Catch ex As Exception
            End Try
        End If
    End Sub

#End Region


#Region " Get Notifications  "

    Private Sub NotificationsBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        Dim client As QuaneVanClient = Nothing
        Try
            ' Uses basic HTTP binding with an SPN identity and no extra address headers.
            Dim endPointIdentity As EndpointIdentity = EndpointIdentity.CreateSpnIdentity("host/QuaneVan")
            Dim uri As New Uri("http://licenseweb.vendor.example/service.svc")
            Dim basic As New BasicHttpBinding()
            Dim endPointAddress As New EndpointAddress(uri, endPointIdentity, New AddressHeader() {})
            client = New QuaneVanClient(basic, endPointAddress)

            ' Sets the shared field that RunWorkerCompleted reads once this handler returns.
            Notifications = client.RENVEVIAGetApplicationInfo(GetAppNumber(""))

            client.Close()
        Catch ex As Exception
            ' Nothing in Notifications is the failure signal that RunWorkerCompleted turns into
            ' UpdateFailed.
            Notifications = Nothing
            ' Abort rather than Close, because closing a faulted WCF channel can itself throw.
            If client IsNot Nothing Then client.Abort()
        End Try
    End Sub

    Private Sub NotificationsBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)

        Dim CurrentRelease As ReleaseStatuses

        If Not (Notifications Is Nothing) Then

            ' A negative result means the service's version is older than the running one, and
            ' that is still treated as Latest. For example, a service release of 11.0.2 against a
            ' running 11.0.1 gives a positive value, which means NewerAvailable.
            Dim versionMatch As Integer = Notifications.ReleaseVersion.CompareTo(My.Application.Info.Version)
            If versionMatch < 0 Then
                CurrentRelease = ReleaseStatuses.Latest
            ElseIf versionMatch > 0 Then
                CurrentRelease = ReleaseStatuses.NewerAvailable
            ElseIf versionMatch = 0 Then
                CurrentRelease = ReleaseStatuses.Latest
            End If
        Else
            CurrentRelease = ReleaseStatuses.UpdateFailed

        End If

        Arrange_ResourcesPanel(CurrentRelease)
    End Sub

    Private Sub BTN_RetryNotifications_Click(sender As Object, e As EventArgs) Handles BTN_RetryNotifications.Click
        ' The panel switches to the contacting state before the worker starts, and
        ' RunWorkerCompleted replaces it when the check finishes.
        Arrange_ResourcesPanel(ReleaseStatuses.ContactingInternet)
        NotificationsBackgroundWorker.RunWorkerAsync()
    End Sub

#End Region

End Class
