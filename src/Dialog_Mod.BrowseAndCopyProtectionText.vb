' Holds dialog helpers used while loading and saving models. They cover a prompt that resolves a
' saved ANS-plus-GSC configuration by turning GSC off, an open-file browser for model files, the
' wait text shown while a module license is searched for, and the demo and viewer checks that
' block saving. Each helper reports back to its caller through a return value, and the conflict
' prompt and the browser also report through ByRef arguments. After DisplayOpenFileDialog returns
' OK, the browser reads the chosen file from FORMMDI.CMDialogOpen.
#Region "Imports"

Imports PopBuilder
Imports VariableEditor
Imports VariableReporter
Imports VariableListViewer
Imports VariableGSC
Imports VariableRequirementsMatrix
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Xml.XPath
Imports VariableNodeProperties
Imports Northwoods.Go
Imports System.ComponentModel
Imports VariableXtraFan

#End Region

Partial Module Dialog_Mod

#Region "GSC Module Interaction"

  ''' <summary>
  ''' GSCNeeded is cleared whatever the user answers, so the caller drops GSC even when loading is
  ''' abandoned. XTSNeeded is left as passed in. The function returns True only for Yes.
  ''' </summary>
  Private Function CheckANSGSCSimultaneous(ByRef GSCNeeded As Boolean, ByRef XTSNeeded As Boolean) As Boolean
#Region "Tells the user that GSC will be deactivated and asks whether to continue loading."

    ' Used While Loading Saved Model

    Dim Msg As String
    Dim Response As DialogResult

    Msg = "This model was previously saved with ANS Module and GSC Module activated. This configuration is not allowed in " & AppName & "." & vbCrLf & vbCrLf
    Msg = Msg & "To continue loading the model and also retain the most data, GSC will be deactivated. Would you like to continue?"

    Response = ShowMessage(Msg, MessageBoxButtons.YesNo)
    GSCNeeded = False

    ' Proceed to load the model only if the user agrees
    Return Response = System.Windows.Forms.DialogResult.Yes

#End Region
  End Function

  Friend Sub WriteXMLModelFile()
  End Sub
#End Region

#Region "BrowseToFile"
  Friend Function BrowseToFile(ByRef DlgTitle As String, ByRef FullPath As String, ByRef FileName As String) As DialogResult

#Region "Browse to Window to find the file"

    Dim Msg As String
    Dim DlgResult As DialogResult
    ' Arrow is listed first in the filter, so *.aro is the initial filter, and .aro is passed as
    ' the default extension.
    DlgResult = DisplayOpenFileDialog(DlgTitle, "Arrow (*.aro)|*.aro|xStream (*.xtr)|*.xtr|All (*.*)|*.*", ".aro", "*.aro")
    If DlgResult = System.Windows.Forms.DialogResult.OK Then
      ' The recovery file is deleted only after the user has actually picked a file, so a
      ' cancelled browse leaves it in place.
      DeleteRecoveryFile()
      FullPath = FORMMDI.CMDialogOpen.FileName
      ' FullPath gets the whole path, while FileName gets only the name and extension, e.g. a path
      ' ending in \plant.aro gives plant.aro.
      FileName = FORMMDI.CMDialogOpen.SafeFileName
      Return DlgResult
    Else
      ' An error is reported only when VB's Err object holds an error and the dialog did not end
      ' in Cancel. The text from CMDialogErrorCheck is indented by six spaces under the heading.
      If Err.Number <> 0 And DlgResult <> System.Windows.Forms.DialogResult.Cancel Then
        Msg = "The following error occurred while opening the file:" & vbCrLf & vbCrLf
        Msg = Msg & "".PadLeft(6) & CMDialogErrorCheck(Err.Number)
        ShowMessage(Msg)
      End If
      Return System.Windows.Forms.DialogResult.Cancel ' Any other outcome is treated as a cancel.
    End If
#End Region
  End Function
#End Region

#Region "Get Module License"
  Friend Function GetCopyProtectionText(ByVal LocalModule As ModuleEnum) As String
#Region "Retrieve Copy Protection Text"
    ' Each of the six named modules gets a one-line message naming it. Any other value falls to
    ' Case Else, whose text is split over two lines.
    Select Case LocalModule
      Case ModuleEnum.ModuleGSC : GetCopyProtectionText = "Looking for GSC module license. This may take a minute or two. Please wait."
      Case ModuleEnum.ModuleSSL : GetCopyProtectionText = "Looking for SSL module license. This may take a minute or two. Please wait."
      Case ModuleEnum.ModulePFA : GetCopyProtectionText = "Looking for PFA module license. This may take a minute or two. Please wait."
      Case ModuleEnum.ModuleXTS : GetCopyProtectionText = "Looking for XTS module license. This may take a minute or two. Please wait."
      Case ModuleEnum.ModuleAPS : GetCopyProtectionText = "Looking for APS module license. This may take a minute or two. Please wait."
      Case ModuleEnum.ModuleANS : GetCopyProtectionText = "Looking for ANS module license. This may take a minute or two. Please wait."
      Case Else
        GetCopyProtectionText = "Looking for application and module licenses." + vbCrLf + "This may take a minute or two. Please wait."
    End Select
#End Region
  End Function
#End Region

#Region "DemoChecks"

  ''' <summary>
  ''' Returns False and explains why when saving is blocked, and True otherwise. The DemoType tests
  ''' come first, so the Viewer message appears only when DemoType is none of the three listed
  ''' values.
  ''' </summary>
  Private Function CheckDemoFileSave() As Boolean
    Dim Msg As String


    If DemoType = eDemoType.eDemo_Model Then
      ' Each blocking branch restores the default cursor before showing its message.
      Cursor.Current = Cursors.Default
      Msg = "Cannot save input files with Demo Option 1."
      ShowMessage(Msg)
      Return False

    ElseIf DemoType = eDemoType.eDemo_Sample Then
      Cursor.Current = Cursors.Default

      Msg = "Cannot save over the Sample input files with Demo Option 3."
      ShowMessage(Msg)
      Return False

    ElseIf DemoType = eDemoType.eDemo_None Then
      Cursor.Current = Cursors.Default

      Msg = "Cannot save model files with the Demo."
      ShowMessage(Msg)
      Return False

    ElseIf ViewerVersion = True Then

      Cursor.Current = Cursors.Default
      Msg = "Cannot save input files with the Viewer."
      ShowMessage(Msg)
      Return False
    Else
      Return True
    End If
  End Function


#End Region

End Module
