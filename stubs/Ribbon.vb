' Stand-in for the third-party ribbon control (System.Windows.Forms.Ribbon and its items), which
' no registry serves here. It holds only what mdiXmlToTxt and the forms that drive its buttons use:
' a strip of tabs docked at the top, each tab showing its titled panels of buttons, and an orb
' that drops down its menu items. Buttons and menu items are plain WinForms controls, so Click,
' Enabled, Text and Image behave as they do there.
Imports System.Drawing

Namespace System.Windows.Forms

    Public Enum RibbonOrbStyle
        Office_2010
    End Enum

    Public Enum RibbonTheme
        Blue
    End Enum

    Public Enum RibbonArrowDirection
        Left
    End Enum

    Public Class Ribbon
        Inherits Control

        Private ReadOnly header As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 28}
        Private ReadOnly orb As New Button With {.AutoSize = True, .Text = "Menú", .FlatStyle = FlatStyle.Flat}
        Private ReadOnly body As New Panel With {.Dock = DockStyle.Fill}

        Public ReadOnly Property OrbDropDown As New RibbonOrbDropDown
        ''' <summary>
        ''' Unlike the real ribbon, which collapses its panels when Minimized and paints the orb
        ''' with OrbImage and the chosen style, theme and tab font, these properties are only stored
        ''' and nothing here reads them.
        ''' </summary>
        Public Property CaptionBarVisible As Boolean
        Public Property Minimized As Boolean
        Public Property OrbStyle As RibbonOrbStyle
        Public Property ThemeColor As RibbonTheme
        Public Property TabsMargin As Padding
        Public Property OrbImage As Image
        Public Property RibbonTabFont As Font

        Public Sub New()
            Dock = DockStyle.Top
            Controls.Add(body)
            Controls.Add(header)
            header.Controls.Add(orb)
            AddHandler orb.Click, Sub() OrbDropDown.Show(orb, New Point(0, orb.Height))
            AddHandler body.ControlAdded, AddressOf TabAdded
        End Sub

        Public ReadOnly Property Tabs As ControlCollection
            Get
                Return body.Controls
            End Get
        End Property

        Private Sub TabAdded(sender As Object, e As ControlEventArgs)
            Dim tab As Control = e.Control
            Dim opener As New Button With {.AutoSize = True, .Text = tab.Text, .FlatStyle = FlatStyle.Flat}
            AddHandler tab.TextChanged, Sub() opener.Text = tab.Text
            AddHandler opener.Click, Sub() tab.BringToFront()
            header.Controls.Add(opener)
        End Sub
    End Class

    Public Class RibbonOrbDropDown
        Inherits ContextMenuStrip

        Public Property BorderRoundness As Integer

        Public ReadOnly Property MenuItems As ToolStripItemCollection
            Get
                Return Items
            End Get
        End Property
    End Class

    Public Class RibbonOrbMenuItem
        Inherits ToolStripMenuItem

        Public Property SmallImage As Image
        Public Property DropDownArrowDirection As RibbonArrowDirection
    End Class

    Public Class RibbonTab
        Inherits FlowLayoutPanel

        Public Sub New()
            Dock = DockStyle.Fill
            WrapContents = False
        End Sub

        Public ReadOnly Property Panels As ControlCollection
            Get
                Return Controls
            End Get
        End Property
    End Class

    Public Class RibbonPanel
        Inherits GroupBox

        Private ReadOnly flow As New FlowLayoutPanel With {.Location = New Point(3, 16), .AutoSize = True, .WrapContents = False}

        Public Sub New()
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink
            Controls.Add(flow)
        End Sub

        Public ReadOnly Property Items As ControlCollection
            Get
                Return flow.Controls
            End Get
        End Property
    End Class

    Public Class RibbonButton
        Inherits Button

        Public Sub New()
            AutoSize = True
            TextImageRelation = TextImageRelation.ImageAboveText
            FlatStyle = FlatStyle.Flat
            FlatAppearance.BorderSize = 0
        End Sub

        Public Property SmallImage As Image
        Public Property Value As String
        ''' <summary>
        ''' Buttons added here are never shown, unlike the ribbon's own, which opens them as a
        ''' drop-down list.
        ''' </summary>
        Public ReadOnly Property DropDownItems As New List(Of RibbonButton)
    End Class

End Namespace
