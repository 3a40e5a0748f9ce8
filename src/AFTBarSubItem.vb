' Wraps a DevExpress sub-menu item behind the AFTBarItem interface. Text, Image and UserData map
' onto Caption, image options and Tag, and Visible drives both the item and its links. Unlike the
' button wrapper, Checked and Pressed here hold no state: they always read False and ignore
' writes. CommandLinks exposes the child ItemLinks collection.
Imports DevExpress

Public Class AFTBarSubItem
  Inherits XtraBars.BarSubItem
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
      ' Only Never reads as hidden; other Visibility values fall through to True.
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
        ' For the FORMMDI.ts_File item, only the links change visibility, while the item stays
        ' Always.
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
      ' A sub-menu cannot be checked, so this always reports False and the setter does nothing.
      Return False
    End Get
    Set(value As Boolean)

    End Set
  End Property

  Friend Property Pressed As Boolean 'Legacy it used to be a toolBarButton for both menu & toolbar
    Get
      Return False
    End Get
    Set(value As Boolean)

    End Set
  End Property

  Friend Property CommandLinks As XtraBars.BarItemLinkCollection
    Get
      ' Returns the live child collection; assigning to CommandLinks has no effect, so callers
      ' change children through the returned collection.
      Return Me.ItemLinks
    End Get
    Set(value As XtraBars.BarItemLinkCollection)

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

  Property UserData As Object Implements AFTBarItem.UserData
    Get
      Return MyBase.Tag
    End Get
    Set(value As Object)
      MyBase.Tag = value
    End Set
  End Property
  ''' <summary>
  ''' Shares Caption with Text, so a tooltip write also renames the item.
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
      ' Sets BeginGroup only on the links that exist when this runs.
      For Each i In MyBase.Links
        i.BeginGroup = value
      Next
    End Set
  End Property

  Public Sub New()

  End Sub

End Class
