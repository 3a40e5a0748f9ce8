Imports DevExpress.XtraTab

''' <summary>
''' Exposes the standard TabControl member names (Alignment, Controls, ImageList, SelectedIndex,
''' SelectedTab, ShowTabs) on top of the matching XtraTabControl members.
''' </summary>
Public Class RENVEVIATab
	Inherits XtraTabControl
	Public Property Alignment As Windows.Forms.TabAlignment
		Get
			Select Case MyBase.HeaderLocation
				Case DevExpress.XtraTab.TabHeaderLocation.Top
					Return Windows.Forms.TabAlignment.Top
				Case DevExpress.XtraTab.TabHeaderLocation.Bottom
					Return Windows.Forms.TabAlignment.Bottom
				Case DevExpress.XtraTab.TabHeaderLocation.Left
					Return Windows.Forms.TabAlignment.Left
				Case DevExpress.XtraTab.TabHeaderLocation.Right
					Return Windows.Forms.TabAlignment.Right
			End Select
		End Get
		Set(value As Windows.Forms.TabAlignment)
			Select Case value
				Case Windows.Forms.TabAlignment.Top
					MyBase.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Top
				Case Windows.Forms.TabAlignment.Bottom
					MyBase.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
				Case Windows.Forms.TabAlignment.Left
					MyBase.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Left
				Case Windows.Forms.TabAlignment.Right
					MyBase.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Right
			End Select
		End Set
	End Property
	''' <summary>
	''' Shadowed, so code holding this control as RENVEVIATab gets the tab pages here, while code
	''' holding it as a base type still gets the child control collection.
	''' </summary>
	Public Shadows ReadOnly Property Controls As XtraTabPageCollection
		Get
			Return MyBase.TabPages
		End Get
	End Property
	Public Shadows Property ImageList As ImageList
		Get
			Return MyBase.Images
		End Get
		Set(value As ImageList)
			MyBase.Images = value
		End Set
	End Property
	Public Shadows Property SelectedIndex As Integer
		Get
			Return MyBase.SelectedTabPageIndex
		End Get
		Set(value As Integer)
			MyBase.SelectedTabPageIndex = value
		End Set
	End Property
	Public Shadows Property SelectedTab As CodeBase.RENVEVIATabPage
		Get
			' A selected page that is not an RENVEVIATabPage makes this cast throw. With no page
			' selected, this returns Nothing.
			Return CType(MyBase.SelectedTabPage, RENVEVIATabPage)
		End Get
		Set(value As CodeBase.RENVEVIATabPage)
			MyBase.SelectedTabPage = value
		End Set
	End Property
	Public Shadows Property ShowTabs As Boolean
		Get
			' Default counts as shown. Only an explicit False hides the headers.
			Return Not (Me.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False)
		End Get
		Set(value As Boolean)
			If value Then
				Me.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True
			Else
				Me.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
			End If
		End Set
	End Property
	Public Shadows Property TabsSpacing As Integer
		Get
		End Get
		Set(value As Integer)
		End Set
	End Property
	Public Function TabPageFromKey(s As String) As RENVEVIATabPage
		' The match on Name is case-sensitive and the first match wins. A page of another type
		' makes the loop cast throw.
		For Each page As RENVEVIATabPage In MyBase.TabPages
			If page.Name = s Then
				Return page
			End If
		Next
		Return Nothing
	End Function
End Class

Public Class RENVEVIATabPageCollection
	Inherits DevExpress.XtraTab.XtraTabPageCollection
	Public Sub New(tabControl As RENVEVIATab)
		MyBase.New(tabControl)
	End Sub
	''' <summary>
	''' Pages created by the collection are RENVEVIATabPage, so the casts in RENVEVIATab hold for
	''' them.
	''' </summary>
	Protected Overrides Function CreatePage() As DevExpress.XtraTab.XtraTabPage
		Return New RENVEVIATabPage
	End Function
End Class

Public Class RENVEVIATabPage
	Inherits DevExpress.XtraTab.XtraTabPage
	Public ReadOnly Property IsSelected As Boolean
		Get
			If MyBase.TabControl IsNot Nothing Then
				' A page not yet added to a tab control reports False.
				Return Me.Equals(MyBase.TabControl.SelectedTabPage)
			Else
				Return False
			End If
		End Get
	End Property
	Public Property TabVisible As Boolean
		Get
			Return MyBase.PageVisible
		End Get
		Set(value As Boolean)
			MyBase.PageVisible = value
		End Set
	End Property
	Public Property BorderStyle As BorderStyle
		Get
			Return Windows.Forms.BorderStyle.None
		End Get
		Set(value As BorderStyle)

		End Set
	End Property
	Public Property Enabled As Boolean
		Get
			Return MyBase.PageEnabled
		End Get
		Set(value As Boolean)
			MyBase.PageEnabled = value
		End Set
	End Property
	Protected Overrides Sub Dispose(disposing As Boolean)
		'Do not allow Dispose while the page is in its tab control, otherwise we lose the parent tabcontrol.
		'The tab control's own Dispose takes the page out first and then releases it here.
		If Parent Is Nothing Then MyBase.Dispose(disposing)
	End Sub
End Class
