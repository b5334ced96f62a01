' Stand-in for ComponentOne C1.Win.C1Command (the docking tab control only): a plain WinForms
' tab control whose pages are the C1DockingTabPage controls the designers add through Controls.Add.

Namespace C1.Win.C1Command

    ''' <summary>Look of the tabs. Only the names and the numbers the designers write are kept.</summary>
    Public Enum TabStyleEnum
        Classic = 0
        Rounded = 1
        Sloping = 2
        Office2003 = 6
        Office2007 = 7
    End Enum

    ''' <summary>Colour scheme. Only the names and the numbers the designers write are kept.</summary>
    Public Enum VisualStyle
        Custom = 0
        System = 1
        Office2007Black = 4
        Office2007Green = 5
    End Enum

    ''' <summary>A tab control; each page added to Controls shows as one tab.</summary>
    Public Class C1DockingTab
        Inherits TabControl
        Implements System.ComponentModel.ISupportInitialize

        Private _tabStyle As TabStyleEnum
        Private _visualStyle As VisualStyle
        Private _visualStyleBase As VisualStyle

        Public Property TabStyle As TabStyleEnum
            Get
                Return _tabStyle
            End Get
            Set(value As TabStyleEnum)
                _tabStyle = value
            End Set
        End Property

        ''' <summary>Gap between tabs in pixels; widens each tab by this much.</summary>
        Public Property TabsSpacing As Integer
            Get
                Return Padding.X
            End Get
            Set(value As Integer)
                Padding = New Point(Math.Max(0, value), Padding.Y)
            End Set
        End Property

        Public Property VisualStyle As VisualStyle
            Get
                Return _visualStyle
            End Get
            Set(value As VisualStyle)
                _visualStyle = value
            End Set
        End Property

        Public Property VisualStyleBase As VisualStyle
            Get
                Return _visualStyleBase
            End Get
            Set(value As VisualStyle)
                _visualStyleBase = value
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>One page of a C1DockingTab; its Text is the tab caption.</summary>
    Public Class C1DockingTabPage
        Inherits TabPage

        ''' <summary>A page set not visible shows no tab: it leaves its tab control.</summary>
        Public Shadows Property Visible As Boolean
            Get
                Return MyBase.Visible
            End Get
            Set(value As Boolean)
                MyBase.Visible = value
                If Not value AndAlso Parent IsNot Nothing Then Parent.Controls.Remove(Me)
            End Set
        End Property
    End Class

End Namespace
