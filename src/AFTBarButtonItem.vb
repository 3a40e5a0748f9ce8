' Puts a DevExpress bar button behind the AFTBarItem interface, so callers written against older
' toolbar-style items keep using Enabled, Visible, Checked, Pressed, Text, Image and UserData.
' Each property maps onto the bar item's own state: Caption, Visibility, Down and Tag. Visibility
' also covers the links that place the item in menus and toolbars. Checked and Pressed share the
' single Down value, so setting one changes what the other reads.
Imports DevExpress

Public Class AFTBarButtonItem
  Inherits XtraBars.BarButtonItem
  Implements AFTBarItem

  Friend Shadows Property Enabled As Boolean Implements AFTBarItem.Enabled
    Get
      Return MyBase.Enabled
    End Get
    Set(value As Boolean)
      MyBase.Enabled = value
    End Set
  End Property

  Friend Shadows Property Visible As Boolean Implements AFTBarItem.Visible
    Get
      ' Only Never reads as hidden; any other Visibility value falls through to the final Return
      ' True.
      Select Case MyBase.Visibility
        Case XtraBars.BarItemVisibility.Always
          Return True
        Case XtraBars.BarItemVisibility.Never
          Return False
      End Select
      Return True
    End Get
    Set(value As Boolean)
      If FORMMDI IsNot Nothing Then
        ' The item held in FORMMDI.ts_File stays at Always at item level, and only its links are
        ' shown or hidden.
        If Me Is FORMMDI.ts_File Then
          MyBase.Visibility = XtraBars.BarItemVisibility.Always
          Dim i As XtraBars.BarItemLink
          For Each i In MyBase.Links
            i.Visible = value
          Next
          Exit Property
        End If
      End If


      'Test on desktop  causes this item to become active in Menus and Toolbar
      If value Then
        MyBase.Visibility = XtraBars.BarItemVisibility.Always
      Else
        MyBase.Visibility = XtraBars.BarItemVisibility.Never
      End If

      Dim i2 As XtraBars.BarItemLink
      For Each i2 In MyBase.Links
        i2.Visible = value
      Next

      Exit Property
    End Set
  End Property

  Friend Property Checked As Boolean
    Get
      Return MyBase.Down
    End Get
    Set(value As Boolean)
      ' The style is forced to Check before Down is written, so the button keeps a pressed state
      ' instead of acting as a plain click button.
      If Not MyBase.ButtonStyle = XtraBars.BarButtonStyle.Check Then
        MyBase.ButtonStyle = XtraBars.BarButtonStyle.Check
      End If
      MyBase.Down = value
    End Set
  End Property

  ''' <summary>
  ''' Shares Down with Checked, so both properties report the same state.
  ''' </summary>
  Friend Property Pressed As Boolean 'Legacy it used to be a toolBarButton for both menu & toolbar
    Get
      Return MyBase.Down
    End Get
    Set(value As Boolean)
      If Not MyBase.ButtonStyle = XtraBars.BarButtonStyle.Check Then
        MyBase.ButtonStyle = XtraBars.BarButtonStyle.Check
      End If
      MyBase.Down = value
    End Set
  End Property

  Property Text As String Implements AFTBarItem.Text
    Get
      Return MyBase.Caption
    End Get
    Set(value As String)
      MyBase.Caption = value
    End Set
  End Property

  Property Image As Image
    Get
      Return MyBase.ImageOptions.Image
    End Get
    Set(value As Image)
      MyBase.ImageOptions.Image = value
    End Set
  End Property

  ''' <summary>
  ''' UserData is kept in Tag and is never read by this class itself.
  ''' </summary>
  Property UserData As Object Implements AFTBarItem.UserData
    Get
      Return MyBase.Tag
    End Get
    Set(value As Object)
      MyBase.Tag = value
    End Set
  End Property
  ''' <summary>
  ''' Reads and writes Caption, the same string as Text, so setting one replaces the other.
  ''' </summary>
  Friend Property ToolTipText As String
    Get
      Return MyBase.Caption
    End Get
    Set(value As String)
      MyBase.Caption = value
    End Set
  End Property

  Property Delimiter As Boolean Implements AFTBarItem.Delimiter
    Get

    End Get
    Set(value As Boolean)
      Dim i As XtraBars.BarItemLink
      ' BeginGroup is set on each link existing at this moment; links added afterwards keep their
      ' own setting.
      For Each i In MyBase.Links
        i.BeginGroup = value
      Next
    End Set
  End Property

  Public Sub New()

  End Sub

End Class
