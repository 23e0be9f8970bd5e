' Stand-in for TD.SandBar (a toolbar library that cannot be had here): a ToolStrip whose buttons
' raise Activate when clicked. A button shows its Icon as its image, with its Text and ToolTipText;
' Visible and Enabled are the ToolStrip item's own. The designer's Guid and Overflow are kept;
' FlipLastItem puts the last button at the right-hand end.

Namespace TD.SandBar

    ''' <summary>The designer writes the setting as a number. Whatever it is, buttons that do not fit
    ''' go to the strip's overflow menu.</summary>
    Public Enum ToolBarOverflow
        Menu = 2
    End Enum

    ''' <summary>An item a ToolBar holds.</summary>
    Public MustInherit Class ToolbarItemBase
        Inherits ToolStripButton
    End Class

    ''' <summary>A button: a click (by the user or PerformClick) on an enabled button raises Activate.</summary>
    Public Class ButtonItem
        Inherits ToolbarItemBase

        Private _icon As Icon

        Public Event Activate As EventHandler

        Public Property Icon As Icon
            Get
                Return _icon
            End Get
            Set(value As Icon)
                _icon = value
                If value Is Nothing Then
                    Image = Nothing
                Else
                    Image = value.ToBitmap()
                End If
            End Set
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            ' Mono's PerformClick clicks a disabled button too; a disabled button does nothing.
            If Not Enabled Then
                Return
            End If
            MyBase.OnClick(e)
            RaiseEvent Activate(Me, e)
        End Sub
    End Class

    Public Class ToolBar
        Inherits ToolStrip

        Private _flipLastItem As Boolean

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property Guid As Guid

        Public Property Overflow As ToolBarOverflow

        ''' <summary>When True, the last item sits at the right-hand end of the bar.</summary>
        Public Property FlipLastItem As Boolean
            Get
                Return _flipLastItem
            End Get
            Set(value As Boolean)
                _flipLastItem = value
                AlignItems()
            End Set
        End Property

        Protected Overrides Sub OnItemAdded(e As ToolStripItemEventArgs)
            MyBase.OnItemAdded(e)
            AlignItems()
        End Sub

        Protected Overrides Sub OnItemRemoved(e As ToolStripItemEventArgs)
            MyBase.OnItemRemoved(e)
            e.Item.Alignment = ToolStripItemAlignment.Left
            AlignItems()
        End Sub

        Private Sub AlignItems()
            Dim count As Integer = Items.Count
            For i As Integer = 0 To count - 1
                If _flipLastItem AndAlso i = count - 1 Then
                    Items(i).Alignment = ToolStripItemAlignment.Right
                Else
                    Items(i).Alignment = ToolStripItemAlignment.Left
                End If
            Next
        End Sub
    End Class

End Namespace
