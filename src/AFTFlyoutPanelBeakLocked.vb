' Supplies a FlyoutPanel whose beak form places its hot point in a custom way. The panel overrides
' form creation to return AFTFlyoutPanelBeakForm, which stores the panel's height at construction
' and swaps in its own view info. That view info picks a layout strategy by the real beak
' location, and each strategy's CalcHotPointOffsets decides the offset. Left and right share one
' strategy based on the stored height, bottom uses the form's current size, and top or any other
' location keeps the base offsets.
Imports DevExpress.Utils

Public Class AFTFlyoutPanelBeakLocked
    Inherits FlyoutPanel
    Protected Overrides Function CreateFlyoutPanelBeakFormInstance(owner As Control, content As FlyoutPanel, beakOptions As BeakFlyoutPanelOptions) As FlyoutPanelToolForm
        Return New AFTFlyoutPanelBeakForm(owner, content, beakOptions)
    End Function

    Public Class AFTFlyoutPanelBeakForm
        Inherits FlyoutPanelBeakForm

        ''' <summary>
        ''' Captured once in the constructor, so resizing the panel later does not change the
        ''' left/right offset.
        ''' </summary>
        Protected ReadOnly Property InitialHeight As Integer
        ''' <summary>
        ''' Returning False makes the base form skip activating the owner's form before it hides.
        ''' </summary>
        Protected Overrides ReadOnly Property ActivateOwnerFormBeforeHide As Boolean
            Get
                Return False
            End Get
        End Property

        Public Sub New(Owner As Control, FlyoutPanel As FlyoutPanel, Options As FlyoutPanelOptions)
            MyBase.New(Owner, FlyoutPanel, Options)
            InitialHeight = FlyoutPanel.Height

        End Sub

        Protected Overrides Function CreateViewInfo() As BeakFormViewInfo
            Return New AFTBeakFormViewInfo(Me)
        End Function

        Public Class AFTBeakFormViewInfo
            Inherits BeakFormViewInfo

            Public Sub New(BeakForm As FlyoutPanelBeakForm)
                MyBase.New(BeakForm)
            End Sub

            Protected Overrides Function CalcHotPointOffsets(pt As Point) As Point
                Return MyBase.CalcHotPointOffsets(pt)
            End Function
            Public Overrides Function GetLayoutStrategy() As BeakFormLayoutStrategyBase
                ' Left and Right both map to the strategy derived from the left layout, and
                ' unlisted locations fall back to the top strategy.
                Select Case GetRealBeakLocation()
                    Case BeakPanelBeakLocation.Left, BeakPanelBeakLocation.Right
                        Return New AFTBeakFormLeftRightLayoutStrategy(Me.BeakSize, Me.BeakForm)
                    Case BeakPanelBeakLocation.Top
                        Return New AFTBeakFormTopLayoutStrategy(Me.BeakSize, Me.BeakForm)
                    Case BeakPanelBeakLocation.Bottom
                        Return New AFTBeakFormBottomLayoutStrategy(Me.BeakSize, Me.BeakForm)
                    Case Else
                        Return New AFTBeakFormTopLayoutStrategy(Me.BeakSize, Me.BeakForm)
                End Select
            End Function
        End Class
        Public Class AFTBeakFormLeftRightLayoutStrategy
            Inherits BeakFormLeftLayoutStrategy
            Public Sub New(BeakSize As Size, BeakForm As FlyoutPanelBeakForm)
                MyBase.New(BeakSize, BeakForm)

            End Sub
            Public Overrides Function CalcHotPointOffsets(pt As Point) As Point
                ' CInt rounds half to even: an initial height of 200 gives (0, -100), and 151
                ' gives 75.5, which rounds to 76.
                Dim vert As Integer = CInt(DirectCast(BeakForm, AFTFlyoutPanelBeakForm).InitialHeight / 2)
                Return New Point(0, -vert)
            End Function
        End Class
        Public Class AFTBeakFormTopLayoutStrategy
            Inherits BeakFormTopLayoutStrategy

            Public Sub New(beakSize As Size, beakForm As FlyoutPanelBeakForm)
                MyBase.New(beakSize, beakForm)
            End Sub
            Public Overrides Function CalcHotPointOffsets(pt As Point) As Point
                Return MyBase.CalcHotPointOffsets(pt)
            End Function
        End Class
        Public Class AFTBeakFormBottomLayoutStrategy
            Inherits BeakFormBottomLayoutStrategy

            Public Sub New(beakSize As Size, beakForm As FlyoutPanelBeakForm)
                MyBase.New(beakSize, beakForm)
            End Sub
            Public Overrides Function CalcHotPointOffsets(pt As Point) As Point
                ' Offsets by half the current width and the full current height, so a 250 by 120
                ' form gives (-125, -120); with an odd width of 251, -125.5 rounds to -126.
                Return New Point(CInt((-BeakForm.Width) / 2), -BeakForm.Height)
            End Function
        End Class
    End Class
End Class
